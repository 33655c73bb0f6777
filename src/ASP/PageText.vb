' The build task of PageText.targets (not part of the page): joins the page's literal text from
' View/*.html and writes it as the .res file whose resource (type 101) ReadStringResource() reads.
Public Class PageText
    Inherits Task

    <Required> Public Property Dir As String
    <Required> Public Property Sizes As String
    <Required> Public Property Res As String

    Public Overrides Function Execute() As Boolean
        ' Each slice loses one final line break and is padded with spaces after its last line
        ' break (at its start when it has none), so padding never lands inside a script's string.
        Dim text As New List(Of Byte)
        For Each s In Sizes.Split(";"c)
            Dim size = Integer.Parse(s)
            Dim name = Path.Combine(Dir, text.Count.ToString("000000") & ".html")
            Dim b As New List(Of Byte)(File.ReadAllBytes(name))
            If b.Count > 0 AndAlso b(b.Count - 1) = 10 Then b.RemoveAt(b.Count - 1)
            If b.Count > size Then
                Log.LogError("{0} is {1} bytes, longer than its slice of {2} bytes.", name, b.Count, size)
                Return False
            End If
            b.InsertRange(b.LastIndexOf(10) + 1, Enumerable.Repeat(CByte(32), size - b.Count))
            text.AddRange(b)
        Next
        ' An empty 32-byte entry, then type 101 and name 101 with MemoryFlags &H30; data padded to 4 bytes.
        Using w As New BinaryWriter(File.Create(Res))
            For Each id In {0, 101}
                For Each v In {If(id = 0, 0, text.Count), 32, &HFFFF Or id << 16, &HFFFF Or id << 16, 0, If(id = 0, 0, &H30), 0, 0}
                    w.Write(v)
                Next
            Next
            w.Write(text.ToArray())
            w.Write(New Byte((4 - text.Count Mod 4) Mod 4 - 1) {})
        End Using
        Return True
    End Function
End Class
