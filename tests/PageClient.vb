Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Drives the running page as a browser does: keeps the session cookie, reads the form's fields
''' from the last answer and posts them back with a server button as the event target.
''' </summary>
Public Class PageClient
    Public Shared ReadOnly Root As String = If(Environment.GetEnvironmentVariable("PAGE_URL"), "http://127.0.0.1:18080")
    Public Const PagePath As String = "/Billing/LabBillRefund.aspx"
    Private ReadOnly _http As HttpClient
    Public Html As String = ""
    Public LastUrl As String = ""

    Public Sub New()
        _http = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri(Root)}
    End Sub

    ''' <summary>Signs in through the sign-in stand-in with the seeded user.</summary>
    Public Shared Function SignedIn() As PageClient
        Dim client As New PageClient()
        client.Get("/SignIn.aspx")
        client.Post("/SignIn.aspx", client.FormFields())
        Return client
    End Function

    Public Function [Get](ByVal url As String) As String
        Return Answer(_http.GetAsync(url).Result)
    End Function

    Public Function Post(ByVal url As String, ByVal fields As Dictionary(Of String, String)) As String
        Return Answer(_http.PostAsync(url, New FormUrlEncodedContent(fields)).Result)
    End Function

    ''' <summary>Posts the form back with the given server control as __EVENTTARGET.</summary>
    Public Function PostBack(ByVal eventTarget As String, Optional ByVal changes As Dictionary(Of String, String) = Nothing) As String
        Dim fields = FormFields()
        fields("__EVENTTARGET") = eventTarget
        fields("__EVENTARGUMENT") = ""
        If changes IsNot Nothing Then
            For Each pair In changes
                fields(pair.Key) = pair.Value
            Next
        End If
        Return Post(LastUrl, fields)
    End Function

    ''' <summary>Calls a page method as the browser's script does and gives the JSON answer.</summary>
    Public Function PageMethod(ByVal name As String, ByVal json As String) As String
        Return Answer(_http.PostAsync(PagePath & "/" & name, New StringContent(json, Text.Encoding.UTF8, "application/json")).Result)
    End Function

    Private Function Answer(ByVal response As HttpResponseMessage) As String
        LastUrl = response.RequestMessage.RequestUri.PathAndQuery
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>The named fields of the last answer's form, as the browser would post them.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Attr(input.Value, "name")
            Dim type = Attr(input.Value, "type").ToLower()
            If name = "" OrElse type = "submit" OrElse type = "button" OrElse type = "image" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not input.Value.Contains("checked") Then Continue For
            If input.Value.Contains("disabled=""disabled""") Then Continue For
            fields(name) = WebUtility.HtmlDecode(Attr(input.Value, "value"))
        Next
        For Each sel As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If sel.Groups(1).Value.Contains("disabled") Then Continue For
            Dim chosen = Regex.Match(sel.Groups(2).Value, "<option[^>]*selected[^>]*>")
            If Not chosen.Success Then chosen = Regex.Match(sel.Groups(2).Value, "<option[^>]*>")
            If chosen.Success Then fields(Attr("<x " & sel.Groups(1).Value & ">", "name")) = WebUtility.HtmlDecode(Attr(chosen.Value, "value"))
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            fields(Attr("<x " & area.Groups(1).Value & ">", "name")) = WebUtility.HtmlDecode(area.Groups(2).Value.TrimStart(ChrW(13), ChrW(10)))
        Next
        Return fields
    End Function

    ''' <summary>The tag of the element with this id in the last answer, or "" when there is none.</summary>
    Public Function Element(ByVal id As String) As String
        Return Regex.Match(Html, "<[a-z]+\b[^>]*\bid=""" & id & """[^>]*>(?:[^<]*</(?:span|label|td|div|textarea)>)?", RegexOptions.IgnoreCase).Value
    End Function

    Public Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        Return Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value
    End Function

    ''' <summary>Runs SQL against the page's database (the tests seed bills and read refunds here).</summary>
    Public Shared Function Query(ByVal sql As String, ParamArray values() As Object) As DataTable
        Using connection As New SqliteConnection("Data Source=" & Environment.GetEnvironmentVariable("DB_PATH"))
            connection.Open()
            Using command As New SqliteCommand(sql, connection)
                For i = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Dim table As New DataTable()
                table.Load(command.ExecuteReader())
                Return table
            End Using
        End Using
    End Function
End Class
