' Stand-in for the system's log server, which is not in this repository: it listens on 127.0.0.1 at
' Server.sreg's PortNo (default 49300), takes the records that fccWatcher sends and stores each as a
' row of AccessInfo, then answers OK. It creates the database from the shipped schema when missing.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module fccLogServer

    Public Sub Main()
        ServerData.DBPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\FileCreateChecker"
        ServerData.DBFullPath = ServerData.DBPath & "\fccDatabase.fcc"
        ServerData.DBName = "fccDatabase"
        ServerData.PortNo = RegAccess7.GetReg(ServerData.RegKey, ServerData.RegPort)
        RetrieverData.Port = If(IsNumeric(ServerData.PortNo), CInt(ServerData.PortNo), 49300)

        If Not File.Exists(ServerData.DBFullPath) Then
            Directory.CreateDirectory(ServerData.DBPath)
            File.Create(ServerData.DBFullPath).Close()
            If DBOpen(cn1, DBName, DBPath, "create") = False Then End
            cmd1.Connection = cn1
            cmd1.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "fccDatabase.sql"))
            cmd1.ExecuteNonQuery()
            DBClose(cn1, "create")
        End If

        Dim Listener As New TcpListener(IPAddress.Loopback, RetrieverData.Port)
        Listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & RetrieverData.Port)
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient()
                Try
                    Dim Stream As NetworkStream = Client.GetStream()
                    Dim Records As String = New StreamReader(Stream, Encoding.UTF8).ReadToEnd()
                    Dim Answer() As Byte = Encoding.ASCII.GetBytes(If(Store(Records), "OK", "NG") & vbLf)
                    Stream.Write(Answer, 0, Answer.Length)
                Catch ex As Exception
                    Console.Error.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    ' Each line one record, inserted with parameters; Rno is numbered by the database.
    Private Function Store(ByVal Records As String) As Boolean
        If DBOpen(cn1, DBName, DBPath, "store") = False Then Return False
        Try
            For Each Record As String In Records.Split(New Char() {vbLf}, StringSplitOptions.RemoveEmptyEntries)
                LogFmt = LogRecordGet(Record)
                cmd1.Connection = cn1
                cmd1.CommandText = "INSERT INTO AccessInfo (Kind, CreateDate, UpdateDate, DeleteDate, DriveName, VolLabel, FileSystem, SerialNo, " & _
                    "FileName, FileSize, UserName, MachineName, IR, DR, BR, SR1, SR2, OparationDate) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                cmd1.Parameters.Clear()
                With LogFmt
                    For Each Value As Object In New Object() {.Kind, .CreateDate, .UpdateDate, .DeleteDate, .DriveName, .VolLabel, .FileSystem, .SerialNo, _
                                                              .FileName, .FileSize, .UserName, .MachineName, .IR, .DR, .BR, .SR1, .SR2, .OparationDate}
                        cmd1.Parameters.AddWithValue("?", Value)
                    Next
                End With
                cmd1.ExecuteNonQuery()
                Console.WriteLine(LogFmt.Kind & " " & LogFmt.FileName)
            Next
            Return True
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return False
        Finally
            cmd1.Parameters.Clear()
            DBClose(cn1, "store")
        End Try
    End Function

End Module
