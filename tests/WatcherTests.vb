Imports System.IO

''' <summary>
''' fccWatcher started as the README starts it, watching one folder, with the log server stand-in
''' storing what it sends.
''' </summary>
Public Class WatcherTests
    Implements IDisposable

    ''' <summary>
    ''' Settings deletes and recreates Folder before each test, so files left by an earlier test
    ''' cannot produce rows in this one.
    ''' </summary>
    Private Const Folder As String = "/tmp/fcc-test-watch"
    Private Server As Process
    ''' <summary>
    ''' Both processes are kept in fields so Dispose can stop whichever ones were started;
    ''' EventsWaitForTheServer replaces Server partway through a test.
    ''' </summary>
    Private Watcher As Process

    ' Client.sreg watching Folder; Changes ("Key=Value") replace the shipped values.
    Private Sub Settings(ByVal ParamArray Changes() As String)
        ' The full shipped set is written first, and then each Change overwrites one key.
        WriteSreg("Client", "IP=127.0.0.1", "Port=49300", "ZeroFileSend=Y", "FDDTreat=Y", "FDDCount=1", "FDDDriveName1=" & Folder,
                  "HDDTreat=N", "NetDTreat=N", "RamDTreat=N", "ChangeWatch=Y", "Deletewatch=Y", "RenameWatch=Y", "EndRequest=0")
        For Each Change As String In Changes
            ' Only the text between the first and second "=" becomes the value.
            SetSreg("Client", Change.Split("="c)(0), Change.Split("="c)(1))
        Next
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        ResetDb()
    End Sub

    ' Starts the server and the watcher, and waits until a file made in Folder reaches the database.
    Private Sub StartBoth()
        Server = Start(LogServerExe)
        Watcher = Start(WatcherExe)
        ' On polls 1, 6, 11 and so on, a new probe file (probe1, probe6, and so on) is written, so
        ' a watcher that was not yet watching when one probe was made still gets a later one.
        Dim Probe As Integer = 0
        Assert.True(WaitFor(Function()
                                Probe = Probe + 1
                                If Probe Mod 5 = 1 Then File.WriteAllText(Path.Combine(Folder, "probe" & Probe), "p")
                                Return Count("FileName LIKE '%/probe%'") > 0
                            End Function, 40), "the watcher did not start")
    End Sub

    Private Function Rows(ByVal Name As String) As List(Of String)
        ' Each row reads "Kind FileSize UserName MachineName", for example "C 5 user host";
        ' ordering by OparationDate and then Rno keeps rows in the order they were stored.
        Return Column("SELECT Kind || ' ' || FileSize || ' ' || UserName || ' ' || MachineName FROM AccessInfo WHERE FileName = ? ORDER BY OparationDate, Rno",
                      Path.Combine(Folder, Name))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Watcher IsNot Nothing Then StopProcess(Watcher)
        If Server IsNot Nothing Then StopProcess(Server)
    End Sub

    <Fact>
    Public Sub FileEventsBecomeRows()
        Settings()
        StartBoth()
        ' Who begins with a space so it can follow the size directly, as in "D 0" & Who.
        Dim Who As String = " " & Environment.UserName & " " & Environment.MachineName
        File.WriteAllText(Path.Combine(Folder, "f.txt"), "hello")
        ' The pause keeps the append apart from the create, so the append gives the M row checked
        ' below.
        Threading.Thread.Sleep(2500)
        File.AppendAllText(Path.Combine(Folder, "f.txt"), " world")
        Threading.Thread.Sleep(500)
        ' mv renames; Mono's File.Move links and unlinks, which a watcher sees as create and delete
        Process.Start("mv", Path.Combine(Folder, "f.txt") & " " & Path.Combine(Folder, "g.txt")).WaitForExit()
        Threading.Thread.Sleep(500)
        File.Delete(Path.Combine(Folder, "g.txt"))
        ' the R and D records of one send tick are stored one by one: wait for both
        Assert.True(WaitFor(Function()
                                Dim Stored As List(Of String) = Rows("g.txt")
                                Return Stored.Contains("D 0" & Who) AndAlso Stored.Exists(Function(r) r.StartsWith("R "))
                            End Function, 15), String.Join(",", Rows("g.txt")))
        ' "hello" is 5 bytes, so the create row for f.txt carries size 5.
        Assert.Contains("C 5" & Who, Rows("f.txt"))
        Assert.Contains(Rows("f.txt"), Function(r) r.StartsWith("M "))
        ' The exact sequence R then D shows the rename did not also arrive as a create under
        ' g.txt.
        Assert.Equal({"R", "D"}, Rows("g.txt").Select(Function(r) r.Split(" "c)(0)).ToArray())
    End Sub

    <Fact>
    Public Sub EventsSwitchedOffAreNotSent()
        Settings("ChangeWatch=N", "Deletewatch=N", "RenameWatch=N", "ZeroFileSend=N")
        StartBoth()
        File.WriteAllText(Path.Combine(Folder, "zero.txt"), "")
        File.WriteAllText(Path.Combine(Folder, "data.txt"), "data")
        Threading.Thread.Sleep(2500)
        File.AppendAllText(Path.Combine(Folder, "data.txt"), "more")
        Process.Start("mv", Path.Combine(Folder, "data.txt") & " " & Path.Combine(Folder, "moved.txt")).WaitForExit()
        File.Delete(Path.Combine(Folder, "moved.txt"))
        File.WriteAllText(Path.Combine(Folder, "last.txt"), "last")
        ' last.txt is written after everything else, so its row arriving means the earlier events
        ' have been handled; the sleep that follows leaves time for any stragglers.
        Assert.True(WaitFor(Function() Rows("last.txt").Count > 0, 15))
        Threading.Thread.Sleep(2500)
        ' Only the create of data.txt may be stored, because its change, rename and delete are all
        ' switched off.
        Assert.Equal(1, Count("FileName = ?", Path.Combine(Folder, "data.txt")))
        Assert.Empty(Rows("zero.txt"))
        ' Probe files are creates too, so no row of any other kind may exist.
        Assert.Equal(0, Count("Kind <> 'C'"))
    End Sub

    <Fact>
    Public Sub EventsWaitForTheServer()
        Settings()
        StartBoth()
        StopProcess(Server)
        File.WriteAllText(Path.Combine(Folder, "while-down.txt"), "x")
        ' The file is made while the server is stopped, so no row can be stored until the server
        ' starts again.
        Threading.Thread.Sleep(5000)
        Assert.Empty(Rows("while-down.txt"))
        Server = Start(LogServerExe)
        Assert.True(WaitFor(Function() Rows("while-down.txt").Count > 0, 15))
        ' "x" is one byte, so the create row that was held back must carry size 1.
        Assert.Contains(Rows("while-down.txt"), Function(r) r.StartsWith("C 1 "))
    End Sub

    <Fact>
    Public Sub EndingTheWatcherSendsItsEnd()
        Settings()
        StartBoth()
        ' Setting EndRequest to 1 asks the running watcher to end, and the watcher writes it back
        ' to 0, as checked last.
        SetSreg("Client", "EndRequest", "1")
        Assert.True(Watcher.WaitForExit(20000), "the watcher did not end")
        ' Exactly one X row must exist, carrying this user and machine.
        Assert.Equal({"X " & Environment.UserName & " " & Environment.MachineName},
                     Column("SELECT Kind || ' ' || UserName || ' ' || MachineName FROM AccessInfo WHERE Kind = 'X'"))
        Assert.Equal("0", ReadSreg("Client", "EndRequest"))
    End Sub

End Class
