Imports System.Data.OleDb

''' <summary>
''' The database functions of fccDatabase.fcc, shared by fccOldDataCleanUp and fccConsole. Each
''' returns False on failure; Sno names the call site in the message written to standard error.
''' The open connection decides the database, so DBName or DBPath may come as the fourth argument.
''' </summary>
Module DBFunctionFccR

    Public cn1 As New OleDbConnection
    Public cmd1 As New OleDbCommand
    Public cmd2 As New OleDbCommand
    Public dr1 As OleDbDataReader
    Public dr2 As OleDbDataReader

    ' The query and pointer that each open reader stands at, so that RecordGet reads on.
    Private ReadOnly ReaderAt As New Dictionary(Of OleDbCommand, KeyValuePair(Of String, Integer))

    Private Function Failed(ByVal Sno As Object, ByVal ex As Exception) As Boolean
        Console.Error.WriteLine("DB error at " & Sno.ToString & ": " & ex.Message)
        Return False
    End Function

    Private Sub ReaderClose(ByVal cmd As OleDbCommand, ByRef dr As OleDbDataReader)
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        ReaderAt.Remove(cmd)
    End Sub

    Private Function Run(ByVal cn As OleDbConnection, ByVal cmd As OleDbCommand, ByVal SQL As String) As OleDbCommand
        cmd.Connection = cn
        cmd.CommandText = SQL
        Return cmd
    End Function

    Private Function WhereOf(ByVal Where As String) As String
        If Where = "" Then Return ""
        Return " WHERE " & Where
    End Function

    Public Function DBOpen(ByRef cn As OleDbConnection, ByVal DBName As String, ByVal DBPath As String, ByVal Sno As Object) As Boolean
        Try
            cn.Close()
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password='YOUR_DB_PASSWORD';Data Source=" & DBPath & "\" & DBName & "." & ServerData.Ext
            cn.Open()
            Return True
        Catch ex As Exception
            Return Failed(Sno, ex)
        End Try
    End Function

    Public Function DBClose(ByRef cn As OleDbConnection, ByVal Sno As Object) As Boolean
        Try
            ReaderClose(cmd1, dr1)
            ReaderClose(cmd2, dr2)
            cn.Close()
            Return True
        Catch ex As Exception
            Return Failed(Sno, ex)
        End Try
    End Function

    Public Function RecordCountGet(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, ByRef dr As OleDbDataReader, ByVal DBName As String, _
                                   ByVal Table As String, ByVal Where As String, ByRef Count As Integer, ByVal Sno As Object) As Boolean
        Try
            ReaderClose(cmd, dr)
            Count = CInt(Run(cn, cmd, "SELECT COUNT(*) FROM " & Table & WhereOf(Where)).ExecuteScalar())
            Return True
        Catch ex As Exception
            Return Failed(Sno, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads row Ptr + 1 of the query into dr and moves Ptr on. A reader that stands at that row of
    ''' the same query reads on; otherwise the query runs again and skips the rows before it.
    ''' </summary>
    Public Function RecordGet(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, ByRef dr As OleDbDataReader, ByVal DBName As String, _
                              ByVal Table As String, ByVal Where As String, ByRef Ptr As Integer, ByVal Sno As Object) As Boolean
        Try
            Dim SQL As String = "SELECT * FROM " & Table & WhereOf(Where)
            Dim at As KeyValuePair(Of String, Integer)
            If dr Is Nothing OrElse dr.IsClosed OrElse Not ReaderAt.TryGetValue(cmd, at) OrElse at.Key <> SQL OrElse at.Value <> Ptr Then
                ReaderClose(cmd, dr)
                dr = Run(cn, cmd, SQL).ExecuteReader()
                For i As Integer = 1 To Ptr
                    If Not dr.Read() Then Exit For
                Next
            End If
            If Not dr.Read() Then Throw New InvalidOperationException("No row " & (Ptr + 1))
            Ptr = Ptr + 1
            ReaderAt(cmd) = New KeyValuePair(Of String, Integer)(SQL, Ptr)
            Return True
        Catch ex As Exception
            Return Failed(Sno, ex)
        End Try
    End Function

    Public Function RecordDelete(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, ByRef dr As OleDbDataReader, ByVal DBName As String, _
                                 ByVal Table As String, ByVal Where As String, ByVal Sno As Object) As Boolean
        Try
            ReaderClose(cmd, dr)
            Run(cn, cmd, "DELETE FROM " & Table & WhereOf(Where)).ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return Failed(Sno, ex)
        End Try
    End Function

    Public Function RecordUpdate(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, ByRef dr As OleDbDataReader, ByVal DBName As String, _
                                 ByVal Table As String, ByVal Where As String, ByVal SetText As String, ByVal Extra As String, ByVal Sno As Object) As Boolean
        Try
            ReaderClose(cmd, dr)
            Run(cn, cmd, "UPDATE " & Table & " SET " & SetText & WhereOf(Where) & Extra).ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return Failed(Sno, ex)
        End Try
    End Function

End Module
