Imports System.Windows.Forms
Imports fccConsole

''' <summary>The user and machine assignment dialogs, and tabs 2, 3, 5 and 6 that list by them.</summary>
Public Class AssignTests

    ''' <summary>
    ''' First day of the current month at midnight; each row Fill adds is a few hours after it, so
    ''' all four rows fall in the month the window opens with.
    ''' </summary>
    Private ReadOnly ThisMonth As Date = DateSerial(Now.Year, Now.Month, 1)

    ' alice (PC1) is in Sales, bob (PC2) in East below Sales, carol (PC3) in Dev.
    Private Sub Fill()
        ' Starts from an empty database, so the counts below depend only on these four rows; bob
        ' has two rows, a delete of /w/b1.txt and a create of /w/b2.txt.
        ResetDb()
        AddRow("C", "/w/a1.txt", 1, "alice", "PC1", ThisMonth.AddHours(1))
        AddRow("D", "/w/b1.txt", 0, "bob", "PC2", ThisMonth.AddHours(2))
        AddRow("C", "/w/c1.txt", 1, "carol", "PC3", ThisMonth.AddHours(3))
        AddRow("C", "/w/b2.txt", 1, "bob", "PC2", ThisMonth.AddHours(4))
        ' East's parent is Sales, so choosing Sales with those below it takes in bob and PC2 as
        ' well; Dev has no parent and is not reached from Sales.
        Exec("INSERT INTO SectionInfo (SectionName, ParentSection) VALUES ('Sales', ''), ('East', 'Sales'), ('Dev', '')")
        Exec("INSERT INTO UserSection (UserName, SectionName) VALUES ('alice', 'Sales'), ('bob', 'East'), ('carol', 'Dev')")
        Exec("INSERT INTO MachineSection (MachineName, SectionName) VALUES ('PC1', 'Sales'), ('PC2', 'East'), ('PC3', 'Dev')")
    End Sub

    ''' <summary>When the dialog opens: picks the names, or the department (with those below it), then OK.</summary>
    Private Shared Function Choose(ByVal Names() As String, Optional ByVal Section As String = Nothing, Optional ByVal Below As Boolean = False) As List(Of Form)
        ' WhenShown polls the open forms for a visible one whose type name holds "Assign" and acts
        ' on the first it finds, so Choose must be called before the click that opens the dialog;
        ' the returned list shows how many dialogs were met.
        Return WhenShown("Assign",
            Sub(f)
                Dim d As frmAssign = CType(f, frmAssign)
                If Section Is Nothing Then
                    For Each Name As String In Names
                        ' Items.IndexOf gives -1 for a name the dialog does not list, which
                        ' SetSelected rejects, so every name passed must be one the dialog shows.
                        d.lstName.SetSelected(d.lstName.Items.IndexOf(Name), True)
                    Next
                Else
                    ' The two radio buttons choose between the department alone and the department
                    ' with all those below it.
                    d.rbSection.Checked = Not Below
                    d.rbSectionAll.Checked = Below
                    d.cmbSection.SelectedItem = Section
                End If
                d.btnOK.PerformClick()
            End Sub)
    End Function

    <Fact>
    Public Sub UserAssignListsOnlyTheChosenUsers()
        Fill()
        WithConsole(
            Sub(f)
                f.Tab.SelectedIndex = 1
                Dim Shown As List(Of Form) = Choose({"alice", "carol"})
                f.ButtonUserAssign.PerformClick()
                ' Exactly one dialog was met for the one click.
                Assert.Single(Shown)
                ' The label names only alice, the first user chosen, though carol is listed too.
                Assert.Equal("指定種別<指定先>：ユーザ指定<alice>", f.lblUserAssign.Text)
                f.btnReRead.PerformClick()
                ' Headers keeps every fourth line, so two headers mean two records: alice's row
                ' and carol's row, with bob's rows left out.
                Dim h As List(Of String) = Headers(f.lbUIchiran)
                Assert.Equal(2, h.Count)
                Assert.Contains("ユーザ名〔alice〕", h(0))
                Assert.Contains("ユーザ名〔carol〕", h(1))
                ' A user choice puts no department in the header, unlike the department choice
                ' below.
                Assert.DoesNotContain("部署名", h(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub DepartmentAssignListsItsMembersWithTheirDepartment()
        Fill()
        WithConsole(
            Sub(f)
                f.Tab.SelectedIndex = 1
                Choose(Nothing, "Sales")
                f.ButtonUserAssign.PerformClick()
                Assert.Equal("指定種別<指定先>：部署指定<Sales>のみ", f.lblUserAssign.Text)
                f.btnReRead.PerformClick()
                ' Sales alone lists only alice; bob is in East, below Sales, and is left out.
                Assert.Equal(1, Headers(f.lbUIchiran).Count)
                Assert.Contains("<部署名:Sales>マシン名〔PC1〕    ユーザ名〔alice〕", Headers(f.lbUIchiran)(0))

                Choose(Nothing, "Sales", Below:=True)
                f.ButtonUserAssign.PerformClick()
                Assert.Equal("指定種別<指定先>：部署指定<Sales>以下全て", f.lblUserAssign.Text)
                ' After the choice with those below, SectionInfoTbl holds Sales at index 1 and
                ' East at index 2.
                Assert.Equal({"Sales", "East"}, {SectionInfoTbl(1).SectionName, SectionInfoTbl(2).SectionName})
                f.btnReRead.PerformClick()
                Dim h As List(Of String) = Headers(f.lbUIchiran)
                ' Three records: alice's one row in Sales plus bob's two rows, the delete and the
                ' create, in East.
                Assert.Equal(3, h.Count)
                Assert.Equal(1, h.Where(Function(l) l.Contains("<部署名:Sales>") And l.Contains("〔alice〕")).Count)
                Assert.Equal(2, h.Where(Function(l) l.Contains("<部署名:East>") And l.Contains("〔bob〕")).Count)
                Assert.Equal("", SelectSection)
            End Sub)
    End Sub

    <Fact>
    Public Sub MachineAssignListsOnlyTheChosenMachines()
        Fill()
        WithConsole(
            Sub(f)
                f.Tab.SelectedIndex = 2
                Choose({"PC3"})
                f.ButtonMachineAssign.PerformClick()
                Assert.Equal("指定種別<指定先>：マシン指定<PC3>", f.lblMachineAssign.Text)
                f.btnReRead.PerformClick()
                ' Four lines are one record: carol's single row on PC3, header first.
                Assert.Equal(4, f.lbMIchiran.Items.Count)
                Assert.Contains("マシン名〔PC3〕", f.lbMIchiran.Items(0).ToString)
            End Sub)
    End Sub

    <Fact>
    Public Sub OperationTabsTakeTheirOwnChoiceAndTheOperation()
        Fill()
        WithConsole(
            Sub(f)
                ' A user choice on tab 2 first, so that the check further down can show the
                ' operation tab's own choice leaves it alone.
                f.Tab.SelectedIndex = 1
                Choose({"alice"})
                f.ButtonUserAssign.PerformClick()

                ' Index 4 is the tab listing by user and operation; it has its own button, dialog
                ' choice and label.
                f.Tab.SelectedIndex = 4
                Choose({"bob"})
                f.ButtonOPUserAssign.PerformClick()
                Assert.Equal("指定種別<指定先>：ユーザ指定<bob>", f.lblOPUserAssign.Text)
                f.CBOPU.Text = "ファイル削除"
                f.btnReRead.PerformClick()
                ' Filtering bob's rows by the delete operation leaves one record, the delete of
                ' /w/b1.txt, with its operation line second.
                Assert.Equal(4, f.lbOPUIchiran.Items.Count)
                Assert.Equal("        ファイル削除    ファイル名：/w/b1.txt", f.lbOPUIchiran.Items(1))
                ' Tab 2's label still names alice, so each tab keeps its own choice.
                Assert.Equal("指定種別<指定先>：ユーザ指定<alice>", f.lblUserAssign.Text)

                f.Tab.SelectedIndex = 5
                Choose(Nothing, "Sales", Below:=True)
                f.ButtonOPMachineAssign.PerformClick()
                f.CBOPM.Text = "ファイル作成"
                f.btnReRead.PerformClick()
                Dim h As List(Of String) = Headers(f.lbOPMIchiran)
                ' Sales and those below, filtered to file creation: alice's create on PC1 and
                ' bob's create of /w/b2.txt on PC2; bob's delete is dropped.
                Assert.Equal(2, h.Count)
                Assert.Contains("<部署名:Sales>マシン名〔PC1〕", h(0))
                Assert.Contains("<部署名:East>マシン名〔PC2〕", h(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheDialogWithoutAChoiceKeepsTheLabelAndList()
        Fill()
        WithConsole(
            Sub(f)
                f.Tab.SelectedIndex = 1
                Choose({"carol"})
                f.ButtonUserAssign.PerformClick()
                f.btnReRead.PerformClick()
                ' carol's listing, kept to compare after the dialog is cancelled and then
                ' confirmed with nothing picked.
                Dim Before As List(Of String) = Lines(f.lbUIchiran)

                ' Cancel first, then OK with no name selected; neither is expected to change the
                ' label or the list.
                WhenShown("Assign", Sub(d) CType(d, frmAssign).btnCancel.PerformClick())
                f.ButtonUserAssign.PerformClick()
                WhenShown("Assign", Sub(d) CType(d, frmAssign).btnOK.PerformClick())
                f.ButtonUserAssign.PerformClick()
                Assert.Equal("指定種別<指定先>：ユーザ指定<carol>", f.lblUserAssign.Text)
                f.btnReRead.PerformClick()
                Assert.Equal(Before, Lines(f.lbUIchiran))
                ' Four lines show Before held carol's record, so the comparison above is not
                ' between two empty lists.
                Assert.Equal(4, Before.Count)
            End Sub)
    End Sub

End Class
