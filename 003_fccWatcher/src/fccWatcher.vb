' Startup module for a file-watching client. main lets only one copy run, then loads settings from
' the application config and the registry, falling back to defaults whenever a value is missing or
' does not parse. It then sizes the event buffers and makes sure the fccStab.exe stub is running
' before it hands control to the watcher form. The public fields keep the buffers and counters
' that main sets up before the form starts. ProcessFork uses ProcessAliveCheck to start or kill a
' process by name, then polls until the process reaches the requested state.
Imports System.Configuration
Imports System.IO

Module fccWatcher

    ''' <summary>
    ''' Defaults to MaxSSS (1000) and is replaced by the "BufPage" setting only when that value
    ''' parses.
    ''' </summary>
    Public BufPage As Integer
    Public SendSaveData() As String
    Public SendSaveCnt As Integer
    Public SendSaveData2() As String
    Public SendSaveSize As Integer
    Public Const MaxSSS As Integer = 1000
    ''' <summary>
    ''' SaveE and SaveETime are parallel arrays that main sizes to 0..2000, with SendSaveCnt
    ''' starting at 0.
    ''' </summary>
    Public SaveE() As FileSystemEventArgs
    Public SaveEWk() As FileSystemEventArgs
    Public SaveEWkX() As FileSystemEventArgs
    Public SaveETime() As DateTime
    Public SaveETimeWk() As DateTime
    Public SaveETimeWkX() As DateTime
    Public RSendSaveData() As String
    Public RSendSaveCnt As Integer
    Public RSendSaveData2() As String
    Public RSendSaveSize As Integer
    Public Const RMaxSSS As Integer = 100
    ''' <summary>
    ''' Rename-event counterparts of SaveE/SaveETime, sized 0..200 by main.
    ''' </summary>
    Public RSaveE() As RenamedEventArgs
    Public RSaveEWk() As RenamedEventArgs
    Public RSaveETime() As DateTime
    Public RSaveETimeWk() As DateTime
    Public Const ThreadFlag As Boolean = True

    '***************************************************************
    '* Windowsエントリ・ポイント
    '***************************************************************
    <STAThread()>
    Public Sub main()
        Dim i As Integer
        Dim AppSettings As New AppSettingsReader

        ' GetProcessesByName also returns this process, so UBound is 0 only when it is alone; any
        ' second copy ends at once.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) <> 0 Then
            End
        End If

        '******************************************************
        '*  環境データのセット
        '******************************************************
        '    ユーザ名のセット
        UserName = System.Environment.UserName
        MachineName = System.Environment.MachineName
        'コンピュータ名のセット
        '  実行プログラムのパスのセット
        ApPath = System.Windows.Forms.Application.StartupPath
        '  ワークパスのセット
        WkPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\FileCreateChecker\Client\Work_SendData_of_Fcc_" & UserName

        '******************************************************
        '*  環境ファイルの読み込み
        '******************************************************
        ' 監視間隔
        Intvl = 1                                               ' 初期値
        ' A missing key is swallowed and Intvl stays 1; a numeric but non-integer value such as
        ' "1.5" passes IsNumeric, fails Integer.Parse and also keeps 1.
        Try
            ConfigWk = AppSettings.GetValue("Intvl", GetType(String)).ToString()
            If IsNumeric(ConfigWk) Then
                Intvl = Integer.Parse(ConfigWk)                 ' 監視間隔
            End If
        Catch ex As Exception

        End Try

        ' 送信バッファページ数 
        BufPage = MaxSSS                                        ' 初期値
        Try
            ConfigWk = AppSettings.GetValue("BufPage", GetType(String)).ToString()
            If IsNumeric(ConfigWk) Then
                BufPage = Integer.Parse(ConfigWk)               ' 送信バッファページ数
            End If
        Catch ex As Exception

        End Try

        '  IPデータのセット
        ' 初期値
        IP = "127.0.0.1"
        PortNo = 49300
        ' IP and Port are read in one Try, so a readable IP with an unparsable Port keeps the new
        ' IP while PortNo stays 49300.
        Try
            RegWk = GetReg(ClientRegKey, "IP")
            If RegWk <> "" Then
                IP = RegWk
            End If
            RegWk = GetReg(ClientRegKey, "Port")
            If RegWk <> "" Then
                PortNo = Integer.Parse(RegWk)
            End If
        Catch ex As Exception

        End Try
        '    ゼロファイル作成のデータセット
        ZeroFileSend = True            ' 初期値
        ' Only a present value other than "Y" turns the option off; an empty value keeps the
        ' default True. The same rule applies to ChangeWatch, DeleteWatch and RenameWatch.
        RegWk = GetReg(ClientRegKey, "ZeroFileSend")
        If (RegWk <> "Y") And (RegWk <> "") Then
            ZeroFileSend = False
        End If
        '    FDD監視従属キーの値をセット
        FDDTreat = GetReg(ClientRegKey, "FDDTreat")

        '    FDD監視パス数をセット
        Try
            ' A missing or non-integer count becomes 0, which skips the drive list.
            FDDCount = Integer.Parse(GetReg(ClientRegKey, "FDDCount"))
        Catch ex As Exception
            FDDCount = 0
        End Try
        If FDDCount > 0 Then
            '    FDDパスをセット  
            ReDim FDDDriveName(FDDCount)
            Try
                For i = 1 To FDDCount
                    FDDDriveName(i) = GetReg(ClientRegKey, "FDDDriveName" & i.ToString)
                    ' The first empty name cuts the list short: with FDDCount 3 and FDDDriveName2
                    ' empty, FDDCount becomes 1 and the array shrinks to 0..1.
                    If FDDDriveName(i) = "" Then
                        FDDCount = i - 1
                        ReDim Preserve FDDDriveName(FDDCount)
                        Exit For
                    End If
                Next
            Catch ex As Exception
                ' Keeps only the names read before the entry that threw.
                FDDCount = i - 1
            End Try

        End If
        '    HDD監視従属キーの値をセット
        HDDTreat = GetReg(ClientRegKey, "HDDTreat")

        '    ネットワークドライブ監視従属キーの値をセット
        NetDTreat = GetReg(ClientRegKey, "NetDTreat")

        '    ラムディスク監視従属キーの値をセット
        RamDTreat = GetReg(ClientRegKey, "RamDTreat")

        '    変更監視属性のデータをセット
        ChangeWatch = True
        RegWk = GetReg(ClientRegKey, "ChangeWatch")
        If (RegWk <> "Y") And (RegWk <> "") Then
            ChangeWatch = False
        End If
        '    削除監視属性のデータをセット
        DeleteWatch = True
        RegWk = GetReg(ClientRegKey, "Deletewatch")
        If (RegWk <> "Y") And (RegWk <> "") Then
            DeleteWatch = False
        End If
        '    リネーム監視属性のデータをセット
        RenameWatch = True
        RegWk = GetReg(ClientRegKey, "RenameWatch")
        If (RegWk <> "Y") And (RegWk <> "") Then
            RenameWatch = False
        End If
        '    ファイル送信の間隔（msec)
        TimerIntvl = 2000                        ' 初期値
        ' Has no IsNumeric check, so any parse failure keeps 2000 ms.
        Try
            ConfigWk = AppSettings.GetValue("TMINTVL", GetType(String)).ToString()
            TimerIntvl = Integer.Parse(ConfigWk) ' タイマインターバル（ミリ秒）
        Catch ex As Exception

        End Try
        '   強制終了までの秒数
        EndIntvl = 3                              ' 初期値
        KickLoop = 10                             ' 初期値
        ' If EndIntvl parses but KickLoop fails, the new EndIntvl stays with KickLoop 10; the
        ' range check below still applies to that pair.
        Try
            ConfigWk = AppSettings.GetValue("EndIntvl", GetType(String)).ToString()
            EndIntvl = Integer.Parse(ConfigWk)   ' EndIntvlの値をセット
            ConfigWk = AppSettings.GetValue("KickLoop", GetType(String)).ToString()
            KickLoop = Integer.Parse(ConfigWk)   ' KickLoopの値をセット
        Catch ex As Exception

        End Try
        'EndIntvl x KickLoopは１５秒以上１分以内でなければならない
        i = EndIntvl * KickLoop
        ' For example, 3 x 10 = 30 is accepted, while 10 x 10 = 100 resets both values to 3 and
        ' 10.
        If (i < 15) Or (i > 60) Then
            EndIntvl = 3                          ' 初期値
            KickLoop = 10                         ' 初期値
        End If
        EndFlag = False                           ' 強制終了の状態
        ProceedFlag = False                       ' 処理中
        FCSEndFlag = False                        ' 監視停止中
        FCSLoopCnt = 0
        '   変数の初期化 
        '       送信用イベント配列の初期化
        SendSaveCnt = 0
        ' SendSaveSize records the 2000 capacity set here, not MaxSSS or BufPage.
        ReDim SaveE(2000)
        ReDim SaveETime(2000)
        SendSaveSize = 2000
        '       送信用イベント配列の初期化
        RSendSaveCnt = 0
        ReDim RSaveE(200)
        ReDim RSaveETime(200)
        RSendSaveSize = 200

        '******************************************************
        '*  スタブの再始動
        '******************************************************
        StabPath = ApPath & "\fccStab.exe"
        ' Starts the stub from the program folder only if no process named fccStab is found.
        ProcessFork(True, StabPath, "fccStab.exe")

        '******************************************************
        '*  スレッド処理のフォーム起動
        '******************************************************
        Dim fw As New frmWatcher
        ' Blocks until the form closes; End then terminates the program.
        Application.Run(fw)
        End
    End Sub

    ''' <summary>
    ''' Matches the name without its last four characters, so "fccStab.exe" (length 11) is compared
    ''' as "fccStab". The first match's Id is returned through ProcessID.
    ''' </summary>
    Public Function ProcessAliveCheck(ByRef myName As String, _
        ByVal ExeLength As Integer, ByRef ProcessID As Integer) As Boolean

        Dim lp As System.Diagnostics.Process
        Dim lps As System.Diagnostics.Process()
        '全てのプロセスを取得
        lps = System.Diagnostics.Process.GetProcesses()

        ProcessAliveCheck = False
        For Each lp In lps
            'プロセスの名前を表示
            Try
                If lp.ProcessName = Mid(myName, 1, ExeLength - 4) Then
                    ProcessID = lp.Id
                    ProcessAliveCheck = True
                    Exit For
                End If
            Catch ex As InvalidOperationException
                '名前を読む前に終了したプロセスは対象外
            End Try
        Next
    End Function

    Public Sub ProcessFork(ByVal Fork As Boolean, ByVal ExePath As String, ByVal ExeName As String)
        Dim i As Integer
        Dim ProcessID As Integer

        ' Returns at once when the process is already in the requested state. For a kill, this
        ' call also supplies the ProcessID used below.
        If ProcessAliveCheck(ExeName, ExeName.Length, ProcessID) = Fork Then
            Exit Sub                                    ' 指定されたステータスまたっている
        End If
        If Fork Then
            System.Diagnostics.Process.Start(ExePath)   ' スタートしてみる
        Else
            ' If Kill fails, for example because the process has already exited, control goes
            ' straight to the polling loop.
            On Error GoTo TheEnd                        ' GO STOP
            System.Diagnostics.Process.GetProcessById(ProcessID).Kill()
        End If
TheEnd:
        ' Polls at most 10 times, 500 ms apart (about 5 seconds), and returns without error even
        ' if the state is never reached.
        For i = 1 To 10
            If ProcessAliveCheck(ExeName, ExeName.Length, ProcessID) = Fork Then
                Exit For
            End If
            System.Threading.Thread.Sleep(500)
        Next
    End Sub

End Module
