Imports System.Configuration
Imports System.Web.Hosting
Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>
    ''' The SQLite database named by the DbPath setting, made from App_Data's schema.sql and data.sql
    ''' when missing. SQL values go as parameters @1, @2, ... in the order given. While an instance
    ''' made with transaction:=True is open, the shared methods on its thread run inside it.
    ''' </summary>
    Public Class DataAccess
        Implements IDisposable

        ''' <summary>
        ''' ThreadStatic gives each thread its own transaction instance. Only the constructor with
        ''' transaction:=True sets it, and Dispose clears it, so shared calls on other threads never
        ''' join this transaction.
        ''' </summary>
        <ThreadStatic> Private Shared _current As DataAccess
        ''' <summary>
        ''' Serializes the exists-check and creation of the database file, so concurrent first
        ''' requests in this process build it once.
        ''' </summary>
        Private Shared ReadOnly _createLock As New Object
        Private ReadOnly _cn As SqliteConnection
        Private _tr As SqliteTransaction

        ''' <summary>
        ''' The connection opens here and stays open until Dispose. With a transaction, this
        ''' instance becomes the thread's current one and replaces any earlier current instance.
        ''' </summary>
        Public Sub New(Optional transaction As Boolean = False)
            _cn = New SqliteConnection("Data Source=" & DbFile())
            _cn.Open()
            If transaction Then
                _tr = _cn.BeginTransaction()
                _current = Me
            End If
        End Sub

        ''' <summary>Maps "~/" to the web root, or to the program's folder outside a web host.</summary>
        Public Shared Function MapPath(path As String) As String
            ' Paths without "~/" are returned unchanged, such as an absolute DbPath.
            If Not path.StartsWith("~/") Then Return path
            If HostingEnvironment.IsHosted Then Return HostingEnvironment.MapPath(path)
            ' Outside a web host, "~/App_Data/lab.db" becomes BaseDirectory combined with
            ' "App_Data/lab.db".
            Return System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, path.Substring(2))
        End Function

        Public Shared Function DbFile() As String
            ' When the DbPath setting is absent, AppSettings returns Nothing and the default
            ' "~/App_Data/lab.db" is used.
            Dim file As String = MapPath(If(ConfigurationManager.AppSettings("DbPath"), "~/App_Data/lab.db"))
            SyncLock _createLock
                If Not System.IO.File.Exists(file) Then
                    ' The file is built under a ".new" name and moved into place only after both
                    ' scripts ran. A failure therefore leaves no half-built file under the real
                    ' name, and the next call retries. File.Delete does not throw when the temp
                    ' file is missing.
                    Dim temp As String = file & ".new"
                    System.IO.File.Delete(temp)
                    Using cn As New SqliteConnection("Data Source=" & temp), cmd As SqliteCommand = cn.CreateCommand()
                        cn.Open()
                        ' Each script is read whole into one command text, with schema.sql before
                        ' data.sql.
                        For Each name As String In {"schema.sql", "data.sql"}
                            cmd.CommandText = System.IO.File.ReadAllText(MapPath("~/App_Data/" & name))
                            cmd.ExecuteNonQuery()
                        Next
                    End Using
                    ' The Using block has already closed the connection, so the file is released
                    ' before it is moved.
                    System.IO.File.Move(temp, file)
                End If
            End SyncLock
            Return file
        End Function

        Private Function Command(sql As String, args() As Object) As SqliteCommand
            Dim cmd As SqliteCommand = _cn.CreateCommand()
            cmd.CommandText = sql
            ' _tr is Nothing outside a transaction or after Commit, and then the command runs on
            ' its own.
            cmd.Transaction = _tr
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.Add(New SqliteParameter("@" & (i + 1), If(args(i), DBNull.Value)))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The reader is disposed only after Load has copied all rows into the DataTable.
        ''' </summary>
        Public Function Table(sql As String, ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            Using cmd As SqliteCommand = Command(sql, args), reader As SqliteDataReader = cmd.ExecuteReader()
                dt.Load(reader)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' ExecuteScalar gives the first column of the first row, or Nothing when there is no row.
        ''' Db.Value turns that into "".
        ''' </summary>
        Public Function Scalar(sql As String, ParamArray args() As Object) As Object
            Using cmd As SqliteCommand = Command(sql, args)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Returns the count of rows affected. InsertBlockForEditing treats a count above 0 as
        ''' success.
        ''' </summary>
        Public Function Execute(sql As String, ParamArray args() As Object) As Integer
            Using cmd As SqliteCommand = Command(sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Needs an open transaction. Clearing _tr means a later Dispose has nothing to roll back.
        ''' The instance stays the thread's current one until Dispose, so later shared calls use its
        ''' connection outside any transaction.
        ''' </summary>
        Public Sub Commit()
            _tr.Commit()
            _tr = Nothing
        End Sub

        ''' <summary>Rolls back what was not committed and closes the connection.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The current slot is cleared only when it holds this instance, so disposing a plain
            ' instance leaves a transaction registered by another instance in place.
            If _current Is Me Then _current = Nothing
            ' An uncommitted transaction is rolled back here, so leaving the Using block without
            ' Commit undoes every shared call made inside it.
            If _tr IsNot Nothing Then _tr.Rollback()
            _cn.Dispose()
        End Sub

        ''' <summary>
        ''' Inside a transaction the work reuses that connection. Otherwise each call opens and
        ''' disposes its own connection, and DbFile runs each time.
        ''' </summary>
        Private Shared Function Run(Of T)(work As Func(Of DataAccess, T)) As T
            If _current IsNot Nothing Then Return work(_current)
            Using db As New DataAccess
                Return work(db)
            End Using
        End Function

        Public Shared Function GetTable(sql As String, ParamArray args() As Object) As DataTable
            Return Run(Function(db) db.Table(sql, args))
        End Function

        Public Shared Function GetScalar(sql As String, ParamArray args() As Object) As Object
            Return Run(Function(db) db.Scalar(sql, args))
        End Function

        Public Shared Function ExecuteSql(sql As String, ParamArray args() As Object) As Integer
            Return Run(Function(db) db.Execute(sql, args))
        End Function

    End Class

End Namespace
