Imports System.Windows.Forms
Imports fccConsole

''' <summary>fccConsole's window: period, the listing tabs 1, 4 and 7, the warning count.</summary>
Public Class ConsoleTests

    ''' <summary>
    ''' First day of the current month at midnight, so rows placed a few hours after it fall in the
    ''' period the window opens with.
    ''' </summary>
    Private ReadOnly ThisMonth As Date = DateSerial(Now.Year, Now.Month, 1)

    <Fact>
    Public Sub WindowOpensWithTheCurrentMonth()
        ResetDb()
        WithConsole(
            Sub(f)
                ' Both ends of the period start at the current month.
                Assert.Equal(Now.Year.ToString, f.lbToY.Text)
                Assert.Equal(Now.Month.ToString, f.lbToM.Text)
                Assert.Equal(Now.Year.ToString, f.lbFromY.Text)
                Assert.Equal(Now.Month.ToString, f.lbFromM.Text)
                ' The From fields are shown while the period is bounded; the "all" choice further
                ' down hides them.
                Assert.True(f.lbFromY.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Tab1ListsTheMonthsRecordsWithoutDuplicatesInOrder()
        ResetDb()
        ' The create and the modify of /w/a.txt share file date, user and machine, so only the
        ' first, the create, is listed.
        Dim FileDate As Date = ThisMonth.AddHours(1)
        AddRow("C", "/w/a.txt", 1234, "alice", "PC2", ThisMonth.AddHours(2), FileDate)
        AddRow("M", "/w/a.txt", 1234, "alice", "PC2", ThisMonth.AddHours(3), FileDate)
        AddRow("D", "/w/b.txt", 0, "bob", "PC1", ThisMonth.AddHours(4))
        AddRow("C", "/w/c.txt", 10, "carol", "PC3", ThisMonth.AddHours(5))
        ' Three days before the month starts, outside the default period.
        AddRow("C", "/w/old.txt", 10, "bob", "PC1", ThisMonth.AddDays(-3))
        WithConsole(
            Sub(f)
                f.btnReRead.PerformClick()
                Dim Shown As List(Of String) = Lines(f.lbIchiran)
                ' Twelve lines are three records of four: /w/a.txt once, /w/b.txt and /w/c.txt;
                ' the modify and last month's row are not listed.
                Assert.Equal(12, Shown.Count)
                ' The operation time is written yyyy/MM/dd/ HH:mm:ss, with a slash before the
                ' space, then machine and user four spaces apart, with trailing spaces.
                Assert.Equal("操作日時：" & ThisMonth.AddHours(2).ToString("yyyy/MM/dd/ HH:mm:ss") & "    マシン名〔PC2〕    ユーザ名〔alice〕    ", Shown(0))
                ' The size is grouped by thousands: 1234 is shown as 1,234.
                Assert.Equal("        ファイル作成    ファイル名：/w/a.txt    ファイルサイズ：1,234Byte", Shown(1))
                Assert.Contains("ユーザ名〔bob〕", Shown(4))
                ' A delete line carries no size.
                Assert.Equal("        ファイル削除    ファイル名：/w/b.txt", Shown(5))
                Assert.Contains("ユーザ名〔carol〕", Shown(8))
                ' DispDataS is expected to be 1 after listing on the first tab.
                Assert.Equal(1, DispDataS)

                ' マシン別ソート: PC1, PC2, PC3
                f.chkIMS.Checked = True
                f.btnReRead.PerformClick()
                ' Split on the brackets, index 1 is the first bracketed value, the machine name.
                Assert.Equal({"PC1", "PC2", "PC3"}, Headers(f.lbIchiran).Select(Function(h) h.Split("〔"c, "〕"c)(1)).ToArray())
                ' ユーザ別ソート alone: alice, bob, carol
                f.chkIMS.Checked = False
                f.chkIUS.Checked = True
                f.btnReRead.PerformClick()
                ' Index 3 is the second bracketed value, the user name.
                Assert.Equal({"alice", "bob", "carol"}, Headers(f.lbIchiran).Select(Function(h) h.Split("〔"c, "〕"c)(3)).ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub PeriodControlsChangeWhatIsListed()
        ResetDb()
        AddRow("C", "/w/now.txt", 1, "u", "m", ThisMonth.AddHours(1))
        AddRow("C", "/w/last.txt", 1, "u", "m", ThisMonth.AddMonths(-1).AddHours(1))
        AddRow("C", "/w/older.txt", 1, "u", "m", ThisMonth.AddMonths(-5).AddHours(1))
        WithConsole(
            Sub(f)
                ' Listed takes from each line holding /w/ the path up to the first space after it.
                Dim Listed = Function() Lines(f.lbIchiran).Where(Function(l) l.Contains("/w/")).Select(Function(l) l.Substring(l.IndexOf("/w/")).Split(" "c)(0)).ToArray()
                f.btnReRead.PerformClick()
                Assert.Equal({"/w/now.txt"}, Listed())

                ' Index 2 spans three months counting this one, so From moves back two months.
                f.CB1.SelectedIndex = 2                                    ' ３ヶ月分
                Assert.Equal(ThisMonth.AddMonths(-2).Month.ToString, f.lbFromM.Text)
                f.btnReRead.PerformClick()
                ' Last month's row now shows; the five-month-old row is still outside.
                Assert.Equal({"/w/last.txt", "/w/now.txt"}, Listed())

                ' With To moved back to last month, this month's row falls after the period.
                f.BtnMDwn.PerformClick()                                   ' 先月まで
                Assert.Equal(ThisMonth.AddMonths(-1).Month.ToString, f.lbToM.Text)
                f.btnReRead.PerformClick()
                Assert.Equal({"/w/last.txt"}, Listed())

                ' Index 13 lists every month, and the From fields are hidden.
                f.CB1.SelectedIndex = 13                                   ' すべて
                Assert.False(f.lbFromY.Visible)
                ' To goes back up to this month, so all three rows show, oldest first.
                f.btnMUp.PerformClick()
                f.btnReRead.PerformClick()
                Assert.Equal({"/w/older.txt", "/w/last.txt", "/w/now.txt"}, Listed())
            End Sub)
    End Sub

    <Fact>
    Public Sub PeriodButtonsCrossTheYearAndSpansCountInclusive()
        ResetDb()
        WithConsole(
            Sub(f)
                ' The To month is set straight to January 2026 to test stepping across a year end.
                DispToY = 2026
                DispToM = 1
                f.BtnMDwn.PerformClick()
                ' One month down from January 2026 gives December 2025.
                Assert.Equal({"2025", "12"}, {f.lbToY.Text, f.lbToM.Text})
                f.btnMUp.PerformClick()
                ' Up again to January 2026, then a year down to January 2025.
                f.btnYDwn.PerformClick()
                Assert.Equal({"2025", "1"}, {f.lbToY.Text, f.lbToM.Text})
                f.CB1.SelectedIndex = 12                                   ' ２年分
                ' Two years counted inclusively from January 2025 back: February 2023 to January
                ' 2025 is 24 months.
                Assert.Equal({"2023", "2"}, {f.lbFromY.Text, f.lbFromM.Text})
                f.btnYUp.PerformClick()
                f.CB1.SelectedIndex = 11                                   ' １年分
                ' A year up puts To at January 2026; one year inclusive starts at February 2025.
                Assert.Equal({"2025", "2"}, {f.lbFromY.Text, f.lbFromM.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub OperationAndFileNameTabsListOnlyTheirRows()
        ResetDb()
        AddRow("C", "/w/a.txt", 5, "u", "m", ThisMonth.AddHours(1))
        AddRow("D", "/w/b.txt", 0, "u", "m", ThisMonth.AddHours(2))
        ' Kind X with an empty file name is the row the watcher-end filter is expected to list.
        AddRow("X", "", 0, "u", "m", ThisMonth.AddHours(3))
        AddRow("R", "/w/report.doc", 7, "u", "m", ThisMonth.AddHours(4))
        WithConsole(
            Sub(f)
                f.Tab.SelectedIndex = 3
                f.CBOP.Text = "ファイル削除"
                f.btnReRead.PerformClick()
                ' One record, four lines.
                Assert.Equal(4, f.lbOP.Items.Count)
                Assert.Equal("        ファイル削除    ファイル名：/w/b.txt", f.lbOP.Items(1))
                f.CBOP.Text = "fccWatcher終了"
                f.btnReRead.PerformClick()
                ' The watcher-end line shows no file name.
                Assert.Equal("        fccWatcher終了", f.lbOP.Items(1))
                f.CBOP.Text = "全て"
                f.btnReRead.PerformClick()
                ' All four rows, four lines each.
                Assert.Equal(16, f.lbOP.Items.Count)

                f.Tab.SelectedIndex = 6
                ' Part of the name is enough: "repo" matches /w/report.doc only.
                f.txtFName.Text = "repo"
                f.btnReRead.PerformClick()
                Assert.Equal(4, f.lbFile.Items.Count)
                Assert.Contains("/w/report.doc", f.lbFile.Items(1).ToString)
                ' Expected to be 7 after listing on the seventh tab, as it was 1 after the first.
                Assert.Equal(7, DispDataS)
            End Sub)
    End Sub

    <Fact>
    Public Sub MoreRowsThanTheWarningCountAskFirst()
        ResetDb()
        For i As Integer = 1 To 3
            AddRow("C", "/w/" & i & ".txt", i, "u", "m", ThisMonth.AddHours(i))
        Next
        WithConsole(
            Sub(f)
                Dim Texts As New List(Of String)
                ' Two is below the three rows added, so the listing asks before going further.
                WarningCount = 2
                ' No: the first WarningCount rows, then DataDisp's stop message
                Dim Asked As List(Of Form) = AnswerMessageBox(Texts, "No", "OK")
                f.btnReRead.PerformClick()
                ' Two boxes were met: the question, then the stop message.
                Assert.Equal(2, Asked.Count)
                Assert.Contains(Texts, Function(t) t IsNot Nothing AndAlso t.Contains("継続しますか？"))
                Assert.Contains(Texts, Function(t) t IsNot Nothing AndAlso t.Contains("処理をそこで中止しました"))
                ' Eight lines: the first two records only.
                Assert.Equal(8, f.lbIchiran.Items.Count)

                ' Yes: all of them, with no stop message
                Texts.Clear()
                AnswerMessageBox(Texts, "Yes")
                f.btnReRead.PerformClick()
                ' Twelve lines: all three records.
                Assert.Equal(12, f.lbIchiran.Items.Count)
                Assert.DoesNotContain(Texts, Function(t) t IsNot Nothing AndAlso t.Contains("中止"))
            End Sub)
    End Sub

End Class
