Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' 監視フォーム (hidden). From Load on it watches the drives that the settings choose, keeps each
''' event with its time in the module's buffers and every TimerIntvl milliseconds sends them to the
''' log server; what can't be sent stays for the next tick. On closing it sends a Kind 'X' record.
''' </summary>
Public Class frmWatcher
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents SendTimer As System.Windows.Forms.Timer
    Private Watchers As New List(Of FileSystemWatcher)
    Private Drives() As DriveInfo

    Public Sub New()
        components = New System.ComponentModel.Container
        SendTimer = New System.Windows.Forms.Timer(components)
        Me.ShowInTaskbar = False
        Me.WindowState = FormWindowState.Minimized
        Me.Text = "fccWatcher"
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Y または空のとき監視する
    Private Function Treat(ByVal Value As String) As Boolean
        Return Value = "Y" Or Value = ""
    End Function

    '******************************************************
    '*  監視の開始
    '******************************************************
    Private Sub frmWatcher_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Paths As New List(Of String)
        Dim i As Integer

        Drives = DriveInfo.GetDrives()
        If Treat(FDDTreat) Then
            For i = 1 To FDDCount
                Paths.Add(FDDDriveName(i))
            Next
        End If
        For Each Drive As DriveInfo In Drives
            If (Drive.DriveType = DriveType.Fixed And Treat(HDDTreat)) Or _
               (Drive.DriveType = DriveType.Network And Treat(NetDTreat)) Or _
               (Drive.DriveType = DriveType.Ram And Treat(RamDTreat)) Then
                Paths.Add(Drive.RootDirectory.FullName)
            End If
        Next

        For Each WatchPath As String In Paths
            Try
                Dim fsw As New FileSystemWatcher(WatchPath)
                fsw.IncludeSubdirectories = True
                fsw.SynchronizingObject = Me
                AddHandler fsw.Created, AddressOf Watcher_Event
                AddHandler fsw.Changed, AddressOf Watcher_Event
                AddHandler fsw.Deleted, AddressOf Watcher_Event
                AddHandler fsw.Renamed, AddressOf Watcher_Renamed
                fsw.EnableRaisingEvents = True
                Watchers.Add(fsw)
            Catch ex As Exception
                ' 監視できないパスは飛ばす
            End Try
        Next

        SendTimer.Interval = TimerIntvl
        SendTimer.Start()
    End Sub

    Private Sub frmWatcher_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Hide()
    End Sub

    '******************************************************
    '*  イベントの保存
    '******************************************************
    Private Sub Watcher_Event(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        If (e.ChangeType = WatcherChangeTypes.Changed And Not ChangeWatch) Or _
           (e.ChangeType = WatcherChangeTypes.Deleted And Not DeleteWatch) Then
            Exit Sub
        End If
        If SendSaveCnt > SendSaveSize Then
            SendSaveSize = SendSaveSize + BufPage
            ReDim Preserve SaveE(SendSaveSize)
            ReDim Preserve SaveETime(SendSaveSize)
        End If
        SaveE(SendSaveCnt) = e
        SaveETime(SendSaveCnt) = Now
        SendSaveCnt = SendSaveCnt + 1
    End Sub

    Private Sub Watcher_Renamed(ByVal sender As Object, ByVal e As RenamedEventArgs)
        If Not RenameWatch Then Exit Sub
        If RSendSaveCnt > RSendSaveSize Then
            RSendSaveSize = RSendSaveSize + BufPage
            ReDim Preserve RSaveE(RSendSaveSize)
            ReDim Preserve RSaveETime(RSendSaveSize)
        End If
        RSaveE(RSendSaveCnt) = e
        RSaveETime(RSendSaveCnt) = Now
        RSendSaveCnt = RSendSaveCnt + 1
    End Sub

    '******************************************************
    '*  定期送信
    '******************************************************
    Private Sub SendTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SendTimer.Tick
        If ProceedFlag Then Exit Sub
        ProceedFlag = True
        ' 終了要求
        If GetReg(ClientRegKey, Endrequest) = "1" Then
            SetReg(ClientRegKey, Endrequest, "0")
            ProceedFlag = False
            Me.Close()
            Exit Sub
        End If
        DataSend()
        ProceedFlag = False
    End Sub

    ' 保存したイベントを送り、送れたら空にする
    Private Function DataSend() As Boolean
        Dim Records As New StringBuilder
        Dim i As Integer
        Dim Kind As String

        For i = 0 To SendSaveCnt - 1
            Select Case SaveE(i).ChangeType
                Case WatcherChangeTypes.Created : Kind = "C"
                Case WatcherChangeTypes.Deleted : Kind = "D"
                Case Else : Kind = "M"
            End Select
            Records.Append(RecordEdit(Kind, SaveE(i).FullPath, SaveETime(i)))
        Next
        For i = 0 To RSendSaveCnt - 1
            Records.Append(RecordEdit("R", RSaveE(i).FullPath, RSaveETime(i)))
        Next
        If Records.Length > 0 Then
            If Send(Records.ToString) = False Then Return False
        End If
        SendSaveCnt = 0
        RSendSaveCnt = 0
        Return True
    End Function

    ' 1イベントの送信レコード（送らないものは""）
    Private Function RecordEdit(ByVal Kind As String, ByVal FullPath As String, ByVal Time As DateTime) As String
        Dim Log As New RetrieverData.LogFmt_STR
        Dim Root As String = ""

        With Log
            .Kind = Kind
            .FileName = FullPath
            .CreateDate = Time
            .UpdateDate = Time
            .DeleteDate = Time
            .OparationDate = Time
            .UserName = UserName
            .MachineName = MachineName
            .DriveName = ""
            .VolLabel = ""
            .FileSystem = ""
            .SerialNo = ""
            If Kind <> "D" Then
                If File.Exists(FullPath) Then
                    Dim fi As New FileInfo(FullPath)
                    .FileSize = CInt(Math.Min(fi.Length, Integer.MaxValue))
                    .CreateDate = fi.CreationTime
                    .UpdateDate = fi.LastWriteTime
                ElseIf Directory.Exists(FullPath) Then
                    .CreateDate = Directory.GetCreationTime(FullPath)
                    .UpdateDate = Directory.GetLastWriteTime(FullPath)
                End If
                ' ゼロバイトのファイル作成は ZeroFileSend のときだけ
                If Kind = "C" And .FileSize = 0 And Not ZeroFileSend And Not Directory.Exists(FullPath) Then
                    Return ""
                End If
            End If
            ' パスを含む一番長いドライブ
            For Each Drive As DriveInfo In Drives
                If FullPath.StartsWith(Drive.Name) And Drive.Name.Length > Root.Length Then
                    Root = Drive.Name
                    Try
                        .DriveName = Drive.Name
                        .VolLabel = Drive.VolumeLabel
                        .FileSystem = Drive.DriveFormat
                    Catch ex As Exception

                    End Try
                End If
            Next
        End With
        Return LogRecordEdit(Log)
    End Function

    ' ログサーバーへ送る。受け取りの返事があれば成功
    Private Function Send(ByVal Records As String) As Boolean
        Dim Data() As Byte = Encoding.UTF8.GetBytes(Records)

        Try
            Using Client As New TcpClient()
                Client.Connect(IP, PortNo)
                Client.ReceiveTimeout = 10000
                Using Stream As NetworkStream = Client.GetStream()
                    Stream.Write(Data, 0, Data.Length)
                    Client.Client.Shutdown(SocketShutdown.Send)
                    Using Reader As New StreamReader(Stream)
                        Return Reader.ReadLine() = "OK"
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    '******************************************************
    '*  終了: 残りと終了レコードを送る
    '******************************************************
    Private Sub frmWatcher_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer

        SendTimer.Stop()
        For Each fsw As FileSystemWatcher In Watchers
            fsw.EnableRaisingEvents = False
        Next
        ' ファイル名のない終了レコード
        Dim EndRecord As String = RecordEdit("X", "", Now)
        ' 送れなければ EndIntvl 秒おきに KickLoop 回まで
        For i = 1 To KickLoop
            If DataSend() AndAlso Send(EndRecord) Then Exit For
            System.Threading.Thread.Sleep(EndIntvl * 1000)
        Next
        EndFlag = True
    End Sub

End Class
