Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' fccOldDataCleanUp started as the README starts it, its clock set by faketime: at the start of a
''' fixed day and hour, and with x300 five minutes' sleep last a second (the 13th wake ~12 s).
''' </summary>
Public Class CleanUpTests
    Implements IDisposable

    ''' <summary>
    ''' Ten o'clock today; with the timer hour set to 10, starting the program at Base puts it
    ''' inside its purge hour from the start.
    ''' </summary>
    Private ReadOnly Base As Date = Today.AddHours(10)
    Private Program As Process

    Private Sub Settings(ByVal TimerTime As String, ByVal TimerDay As String, ByVal TimerMonth As String)
        ' The settings file is written anew in each test, so a stop request or working flag left
        ' by an earlier run is cleared to 0.
        WriteSreg("Server", "PortNo=49300", "RegTimerTime=" & TimerTime, "RegTimerDay=" & TimerDay, "RegTimerMonth=" & TimerMonth,
                  "CleanUpEndRequerst=0", "CleanUpworking=0")
    End Sub

    Private Sub Run(ByVal StartAt As Date, Optional ByVal Speed As String = " x300")
        ' The leading @ makes faketime start the clock at StartAt and let it run on; " x300"
        ' speeds it three hundred times, and an empty Speed leaves it at the normal rate.
        Program = Start(CleanUpExe, "@" & StartAt.ToString("yyyy-MM-dd HH:mm:ss") & Speed)
    End Sub

    ' The stop request, seen at the next wake.
    Private Sub StopRequest()
        ' The program only reads the flag when it wakes, so the wait allows fifteen seconds, many
        ' sped-up sleeps.
        SetSreg("Server", "CleanUpEndRequerst", "1")
        Assert.True(Program.WaitForExit(15000), "the program did not stop")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' StopProcess also kills faketime's mono child, so the program does not outlive a test
        ' whose assertion failed before StopRequest.
        If Program IsNot Nothing Then StopProcess(Program)
    End Sub

    Private Function Names() As List(Of String)
        ' Ordering by Rno keeps rows in insertion order, so the expected arrays list the survivors
        ' as they were added.
        Return Column("SELECT Kind || ' ' || FileName FROM AccessInfo ORDER BY Rno")
    End Function

    <Fact>
    Public Sub PurgeInTheSetHourDeletesOlderRowsAndCompacts()
        ResetDb()
        Settings("10", "0", "6")
        For i As Integer = 1 To 100
            ' A hundred rows of 2000 characters each make the file large enough that only deleting
            ' and compacting them brings it under a quarter of its size.
            AddRow("C", "/w/old" & i, 1, "u", "m", Base.AddMonths(-7), SR1:=New String("x"c, 2000))
        Next
        ' With RegTimerMonth 6, the seven- and thirteen-month-old rows are past the cutoff; the
        ' five-month and one-day-old rows are kept.
        AddRow("C", "/w/old-year", 1, "u", "m", Base.AddMonths(-13))
        AddRow("C", "/w/kept", 1, "u", "m", Base.AddMonths(-5))
        AddRow("C", "/w/new", 1, "u", "m", Base.AddDays(-1))
        Dim Before As Long = New FileInfo(DbFile).Length

        Run(Base)
        Assert.True(WaitFor(Function() New FileInfo(DbFile).Length < Before / 4, 20), "not purged and compacted")
        StopRequest()
        Assert.Equal({"C /w/kept", "C /w/new"}, Names())
        Assert.Equal("0", ReadSreg("Server", "CleanUpworking"))
        ' The compacted copy made beside the database must not be left behind.
        Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(DbFile), "Compact_fccDatabase.fcc")))
    End Sub

    <Fact>
    Public Sub PurgeCutoffIsReadAlikeOnADayFirstMachine()
        ' en-GB writes 5 September 2025 as 05/09/2025, which Jet reads as 9 May.
        ResetDb()
        Settings("10", "0", "6")
        ' The cutoff six months before 5 March 2026 is 5 September 2025: July 2025 falls before it
        ' and is purged, October 2025 after it and is kept.
        AddRow("C", "/w/old", 1, "u", "m", New Date(2025, 7, 1))
        AddRow("C", "/w/kept", 1, "u", "m", New Date(2025, 10, 1))
        Dim Saved As String = Environment.GetEnvironmentVariable("LC_ALL")
        ' Set before Run so the started process inherits the day-first locale, and restored
        ' straight after so later tests run without it.
        Environment.SetEnvironmentVariable("LC_ALL", "en_GB.UTF-8")
        Try
            Run(New Date(2026, 3, 5, 10, 0, 0))
        Finally
            Environment.SetEnvironmentVariable("LC_ALL", Saved)
        End Try
        Assert.True(WaitFor(Function() Count("FileName = '/w/old'") = 0, 20), "not purged")
        StopRequest()
        Assert.Equal({"C /w/kept"}, Names())
    End Sub

    <Fact>
    Public Sub EmptyTimerSettingsKeepTheDefaults()
        ' Defaults: 3 o'clock on Mondays, rows older than 12 months.
        Dim Monday As Date = Today.AddDays((8 - Today.DayOfWeek) Mod 7).AddHours(3)
        ' Monday is the coming Monday at three, or today if today is Monday: from a Wednesday (3),
        ' (8 - 3) Mod 7 = 5 days on.
        ResetDb()
        Settings("", "", "")
        ' Thirteen and eleven months old fall on either side of the default twelve-month cutoff.
        AddRow("C", "/w/old", 1, "u", "m", Monday.AddMonths(-13))
        AddRow("C", "/w/kept", 1, "u", "m", Monday.AddMonths(-11))

        Run(Monday)
        Assert.True(WaitFor(Function() Count("FileName = '/w/old'") = 0, 20), "not purged")
        StopRequest()
        Assert.Equal({"C /w/kept"}, Names())

        ' Another hour of the same Monday: no purge.
        AddRow("C", "/w/old", 1, "u", "m", Monday.AddMonths(-13))
        ' A new run after StopRequest ended the first; Program now refers to this process.
        Run(Monday.AddHours(1))
        ' Three real seconds are many sped-up wakes, enough for a purge to have run had the hour
        ' matched.
        Threading.Thread.Sleep(3000)
        StopRequest()
        Assert.Equal({"C /w/kept", "C /w/old"}, Names())
    End Sub

    <Fact>
    Public Sub DuplicatesGoAtTheThirteenthWake()
        ResetDb()
        ' Timer hour 3 is not Base's hour 10, so no age purge runs and only duplicate removal can
        ' change rows.
        Settings("3", "0", "12")
        ' The three /w/x rows differ in kind, and one of them by 300 ms in its file date; only the
        ' first, the create, is expected to remain.
        Dim F As Date = Base.AddDays(-2).AddMilliseconds(400)
        Dim G As Date = Base.AddDays(-3)
        AddRow("C", "/w/x", 10, "u", "m", Base.AddDays(-1), F)
        AddRow("M", "/w/x", 10, "u", "m", Base.AddDays(-1), F.AddMilliseconds(300))
        AddRow("M", "/w/x", 10, "u", "m", Base.AddDays(-1), F)
        For i As Integer = 1 To 60
            AddRow("M", "/w/y", 20, "u", "m", Base.AddDays(-1), G, SR1:=New String("y"c, 2000))
        Next
        AddRow("M", "/w/y", 20, "u", "other", Base.AddDays(-1), G)
        AddRow("M", "/w/z", 30, "u", "m", Base.AddDays(-1), G)
        AddRow("C", "/w/w", 40, "u", "m", Base.AddDays(-1), G)
        Dim Before As Long = New FileInfo(DbFile).Length

        Run(Base)
        Threading.Thread.Sleep(5000)
        ' Five seconds is fewer than thirteen wakes, so all 66 rows are still there: 3 /w/x rows,
        ' 61 /w/y rows, /w/z and /w/w.
        Assert.Equal(66, Count("1 = 1"))
        ' The sixty copies of 2000 characters keep the file large until they are removed and the
        ' database compacted.
        Assert.True(WaitFor(Function() New FileInfo(DbFile).Length < Before / 4, 60), "duplicates not removed and compacted")
        StopRequest()
        Assert.Equal({"C /w/x", "M /w/y", "M /w/y", "M /w/z", "C /w/w"}, Names())
        ' The /w/y row from machine "other" is kept beside the one left from machine m.
        Assert.Equal(1, Count("FileName = '/w/y' AND MachineName = 'other'"))
    End Sub

    <Fact>
    Public Sub StopRequestEndsTheProgramAtItsNextWake()
        ResetDb()
        Settings("3", "0", "12")
        Run(Base)
        Threading.Thread.Sleep(3000)
        ' Three seconds without a request: the program keeps running between wakes.
        Assert.False(Program.HasExited)
        StopRequest()
        ' The program sets the request back to 0 as it stops, so the next start is not stopped at
        ' once.
        Assert.Equal("0", ReadSreg("Server", "CleanUpEndRequerst"))
    End Sub

    <Fact>
    Public Sub DeleteRegXOfAMissingKeyReturns()
        ' The program's assembly is loaded by reflection so its RegAccess7 type can be called
        ' without starting the program.
        Dim RegAccess As Type = Reflection.Assembly.LoadFrom(CleanUpExe).GetType("fccOldDataCleanUp.RegAccess7")
        ' DeleteRegX on a key that does not exist still returns True.
        Assert.True(CBool(RegAccess.GetMethod("DeleteRegX").Invoke(Nothing, New Object() {"Software\FileCreateChecker\NoSuchKey", "x"})))
    End Sub

    <Fact>
    Public Sub WorkingFlagIsSetWhileThePurgeHasTheDatabase()
        ResetDb()
        Settings("10", "0", "12")
        ' SetReg adds the entry that the file lacks.
        File.WriteAllLines(SregFile("Server"), File.ReadAllLines(SregFile("Server")).Where(Function(l) Not l.StartsWith("CleanUpworking")))
        ' A row thirteen months old, past the twelve-month cutoff, so a purge has something to
        ' delete once it gets the database.
        AddRow("C", "/w/old", 1, "u", "m", Base.AddMonths(-13))
        ' The test holds the database, so the purge waits with it open.
        Using Holder As New OleDbConnection("Data Source=" & DbFile)
            Holder.Open()
            ' An exclusive transaction on the test's open connection keeps the program's
            ' connection out until the rollback.
            Call New OleDbCommand("BEGIN EXCLUSIVE", Holder).ExecuteNonQuery()
            ' An empty Speed runs the faked clock at the normal rate, so it does not race past the
            ' purge hour while the lock is held.
            Run(Base, "")
            Assert.True(WaitFor(Function() ReadSreg("Server", "CleanUpworking") = "1", 10), "CleanUpworking not 1")
            Threading.Thread.Sleep(1000)
            ' Still 1 a second later: the flag stays set for as long as the purge is held up.
            Assert.Equal("1", ReadSreg("Server", "CleanUpworking"))
            ' Rolling back releases the lock, and the waiting purge goes ahead.
            Call New OleDbCommand("ROLLBACK", Holder).ExecuteNonQuery()
        End Using
        Assert.True(WaitFor(Function() ReadSreg("Server", "CleanUpworking") = "0", 20), "CleanUpworking not back to 0")
        ' The old row is gone, and the program keeps running afterwards.
        Assert.Equal(0, Count("1 = 1"))
        Assert.False(Program.HasExited)
    End Sub

End Class
