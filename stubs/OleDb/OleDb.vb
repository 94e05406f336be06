' Stand-in for the Jet OLE DB provider, which can't be had here: the System.Data.OleDb members that
' DBFunctionFccR and the programs call, handing the work to SQLite through Mono.Data.Sqlite.
' It reads the part of Jet's dialect that the programs write: #date# literals (month first, as Jet
' reads them whatever the machine's culture, or yyyy/m/d) and positional ? parameters. Dates are
' stored as yyyy-MM-dd HH:mm:ss.fff.
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String
        Friend Inner As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>The Data Source of a Jet connection string, with the path turned to this system's form.</summary>
        Public Shared Function DataSourceOf(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return kv(1).Trim().Trim("'"c).Replace("\"c, IO.Path.DirectorySeparatorChar)
                End If
            Next
            Throw New ArgumentException("No Data Source in the connection string")
        End Function

        Public Sub Open()
            Dim path As String = DataSourceOf(ConnectionString)
            ' Jet opens an existing file only.
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Database not found", path)
            Inner = New SqliteConnection("Data Source=" & path & ";Version=3;Default Timeout=30")
            Inner.Open()
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then
                Inner.Close()
                Inner.Dispose()
                Inner = Nothing
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>Rewrites Jet's #date# literals and ? markers into SQLite parameters, bound in order.</summary>
        Private Function Translate() As SqliteCommand
            If Connection Is Nothing OrElse Connection.Inner Is Nothing Then Throw New InvalidOperationException("The connection is not open")
            Dim cmd As SqliteCommand = Connection.Inner.CreateCommand()
            Dim sql As New StringBuilder
            Dim text As String = CommandText
            Dim inQuote As Boolean = False
            Dim marker As Integer = 0
            Dim i As Integer = 0
            Do While i < text.Length
                Dim c As Char = text(i)
                If c = "'"c Then
                    inQuote = Not inQuote
                    sql.Append(c)
                ElseIf Not inQuote AndAlso c = "#"c Then
                    Dim close As Integer = text.IndexOf("#"c, i + 1)
                    If close < 0 Then Throw New FormatException("Unterminated date literal")
                    Dim name As String = "@jet" & cmd.Parameters.Count
                    cmd.Parameters.AddWithValue(name, ToStored(DateTime.Parse(text.Substring(i + 1, close - i - 1), CultureInfo.InvariantCulture)))
                    sql.Append(name)
                    i = close
                ElseIf Not inQuote AndAlso c = "?"c Then
                    If marker >= Parameters.Count Then Throw New InvalidOperationException("No value given for parameter " & (marker + 1))
                    Dim name As String = "@jet" & cmd.Parameters.Count
                    cmd.Parameters.AddWithValue(name, ToStored(Parameters(marker).Value))
                    marker += 1
                    sql.Append(name)
                Else
                    sql.Append(c)
                End If
                i += 1
            Loop
            cmd.CommandText = sql.ToString()
            Return cmd
        End Function

        Friend Shared Function ToStored(ByVal value As Object) As Object
            If TypeOf value Is DateTime Then Return CType(value, DateTime).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
            If value Is Nothing Then Return DBNull.Value
            Return value
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim cmd As SqliteCommand = Translate()
            Return New OleDbDataReader(cmd.ExecuteReader(), cmd)
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = Translate()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Translate()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly inner As SqliteDataReader
        Private ReadOnly command As SqliteCommand

        Friend Sub New(ByVal reader As SqliteDataReader, ByVal cmd As SqliteCommand)
            inner = reader
            command = cmd
        End Sub

        Public Function Read() As Boolean
            Return inner.Read()
        End Function

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return inner.IsClosed
            End Get
        End Property

        Public Function IsDBNull(ByVal i As Integer) As Boolean
            Return inner.IsDBNull(i)
        End Function

        Public Function GetString(ByVal i As Integer) As String
            Return CStr(inner.GetValue(i))
        End Function

        Public Function GetInt32(ByVal i As Integer) As Integer
            Return Convert.ToInt32(inner.GetValue(i), CultureInfo.InvariantCulture)
        End Function

        Public Function GetBoolean(ByVal i As Integer) As Boolean
            Return Convert.ToBoolean(inner.GetValue(i), CultureInfo.InvariantCulture)
        End Function

        Public Function GetDateTime(ByVal i As Integer) As DateTime
            Dim v As Object = inner.GetValue(i)
            If TypeOf v Is DateTime Then Return CType(v, DateTime)
            Return DateTime.Parse(CStr(v), CultureInfo.InvariantCulture)
        End Function

        Public Sub Close()
            If Not inner.IsClosed Then inner.Close()
            command.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

End Namespace

Namespace JRO

    ''' <summary>Stand-in for JRO's JetEngine: compacts the database of the source connection string into a new file.</summary>
    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Dim dest As String = System.Data.OleDb.OleDbConnection.DataSourceOf(DestConnection)
            Using cn As New System.Data.OleDb.OleDbConnection(SourceConnection)
                cn.Open()
                Using cmd As New System.Data.OleDb.OleDbCommand("VACUUM INTO '" & dest.Replace("'", "''") & "'", cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class

    Public Class JetEngineClass
        Inherits JetEngine
    End Class

End Namespace
