' Turns the access-log table AccessInfoTbl into indented display lines, sorts that table, and
' refreshes the screen when a tab or the reread button is clicked. It also shows the assignment
' dialogs and writes the chosen target into the four assignment labels. Printing starts from the
' preview menu. PrintEdit copies the list box of the current tab (DispDataS) into PrintData, and
' PrintFinalEdit splits that text into PrintLines. The PrintDocument1 events then draw PrintLines
' page by page, using PrintLineNo as the shared cursor.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System

Partial Public Class frmConsole
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SelectedIndex of this control sets DispDataS in Tab_Click, and its Font sets the printed
    ''' typeface and line height.
    ''' </summary>
    Friend WithEvents Tab As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Each of these four labels is written only by its matching button handler below. A label
    ''' keeps its old text when the dialog leaves a kind outside 1–3 or an empty table.
    ''' </summary>
    Friend WithEvents lblUserAssign As System.Windows.Forms.Label
    Friend WithEvents lblMachineAssign As System.Windows.Forms.Label
    Friend WithEvents lblOPUserAssign As System.Windows.Forms.Label
    Friend WithEvents lblOPMachineAssign As System.Windows.Forms.Label

#Region "表示編集"
    '=========================================================================
    '   機能：表示編集する
    ' 引数　：AccessInfo_Str
    '　戻値: なし
    '=========================================================================
    Private Sub DispEdit(ByVal i As Integer, ByRef DispData As String, ByRef DispData2 As String, ByRef DispData22 As String, ByRef DispData3 As String, ByVal SortSw As Integer)
        ' Builds four strings for entry i. DispData is the header with the operation time, an
        ' optional section, the machine and the user. DispData2 is the operation and name,
        ' DispData22 holds the dates, and DispData3 holds the drive details.
        With AccessInfoTbl(i)
            ' Each part is zero-padded into year/month/day/ hour:minute:second, so month 4 becomes
            ' "04" and minute 7 becomes "07". The four trailing spaces separate the header fields.
            DispData = "操作日時：" & Format(.OparationDate.Year, "0000") & "/" & _
                            Format(.OparationDate.Month, "00") & "/" & _
                            Format(.OparationDate.Day, "00") & "/ " & _
                            Format(.OparationDate.Hour, "00") & ":" & _
                            Format(.OparationDate.Minute, "00") & ":" & _
                            Format(.OparationDate.Second, "00") & "    "
            ' The section name is added only while a section filter (SelectSection) is active.
            If SelectSection <> "" Then
                DispData = DispData & "<部署名:" & .TargetSection & ">"
            End If
            DispData = DispData & "マシン名〔" & .MachineName & "〕    "
            DispData = DispData & "ユーザ名〔" & .UserName & "〕    "

            ' All three detail lines start with eight spaces so they sit indented under the
            ' header. For kinds X, Y, U and any unknown kind, DispData22 and DispData3 stay as
            ' only this indent.
            DispData2 = "        "
            DispData22 = "        "
            DispData3 = "        "
            ' Kind selects the layout. C, M and R share one layout and D has its own. X, Y and U
            ' print a fixed message, and anything else is treated as an error entry.
            Select Case .Kind
                Case "C"
                    DispData2 = DispData2 & "ファイル作成    "
                    ' A nonzero FileSize marks the entry as a file, and zero is labeled as a
                    ' folder, so a zero-length file also shows the folder label.
                    If .FileSize <> 0 Then
                        DispData2 = DispData2 & "ファイル名：" & .FileName
                    Else
                        DispData2 = DispData2 & "フォルダ名：" & .FileName
                    End If

                    If .FileSize <> 0 Then
                        ' The size is shown only for nonzero values, with thousands separators, so
                        ' 1234567 prints as "1,234,567Byte".
                        DispData2 = DispData2 & "    ファイルサイズ：" & Format(.FileSize, "###,###,###,##0") & "Byte"
                    End If
                    ' Create and update times use the same padded layout as the header and go on
                    ' the second detail line.
                    DispData22 = DispData22 & "作成日時：" & Format(.CreateDate.Year, "0000") & "/" & _
                        Format(.CreateDate.Month, "00") & "/" & _
                        Format(.CreateDate.Day, "00") & "/ " & _
                        Format(.CreateDate.Hour, "00") & ":" & _
                        Format(.CreateDate.Minute, "00") & ":" & _
                        Format(.CreateDate.Second, "00")
                    DispData22 = DispData22 & "    更新日時：" & Format(.UpdateDate.Year, "0000") & "/" & _
                        Format(.UpdateDate.Month, "00") & "/" & _
                        Format(.UpdateDate.Day, "00") & "/ " & _
                        Format(.UpdateDate.Hour, "00") & ":" & _
                        Format(.UpdateDate.Minute, "00") & ":" & _
                        Format(.UpdateDate.Second, "00")
                    ' Each drive field is added only when non-empty. Only the first field has no
                    ' leading spaces, so with an empty DriveName the line goes straight from the
                    ' indent to four spaces and the volume label.
                    If .DriveName <> "" Then
                        DispData3 = DispData3 & "ドライブ名：" & .DriveName
                    End If
                    If .VolLabel <> "" Then
                        DispData3 = DispData3 & "    ボリュームラベル：" & .VolLabel
                    End If
                    If .FileSystem <> "" Then
                        DispData3 = DispData3 & "    ファイルシステム：" & .FileSystem
                    End If
                    If .SerialNo <> "" Then
                        DispData3 = DispData3 & "    シリアルNo.：" & .SerialNo
                    End If

                ' Same layout as kind C, with only the operation label different.
                Case "M"
                    DispData2 = DispData2 & "ファイル更新、上書き"
                    If .FileSize <> 0 Then
                        DispData2 = DispData2 & "ファイル名：" & .FileName
                    Else
                        DispData2 = DispData2 & "フォルダ名：" & .FileName
                    End If

                    If .FileSize <> 0 Then
                        DispData2 = DispData2 & "    ファイルサイズ：" & Format(.FileSize, "###,###,###,##0") & "Byte"
                    End If
                    DispData22 = DispData22 & "作成日時：" & Format(.CreateDate.Year, "0000") & "/" & _
                        Format(.CreateDate.Month, "00") & "/" & _
                        Format(.CreateDate.Day, "00") & "/ " & _
                        Format(.CreateDate.Hour, "00") & ":" & _
                        Format(.CreateDate.Minute, "00") & ":" & _
                        Format(.CreateDate.Second, "00")
                    DispData22 = DispData22 & "    更新日時：" & Format(.UpdateDate.Year, "0000") & "/" & _
                        Format(.UpdateDate.Month, "00") & "/" & _
                        Format(.UpdateDate.Day, "00") & "/ " & _
                        Format(.UpdateDate.Hour, "00") & ":" & _
                        Format(.UpdateDate.Minute, "00") & ":" & _
                        Format(.UpdateDate.Second, "00")
                    If .DriveName <> "" Then
                        DispData3 = DispData3 & "ドライブ名：" & .DriveName
                    End If
                    If .VolLabel <> "" Then
                        DispData3 = DispData3 & "    ボリュームラベル：" & .VolLabel
                    End If
                    If .FileSystem <> "" Then
                        DispData3 = DispData3 & "    ファイルシステム：" & .FileSystem
                    End If
                    If .SerialNo <> "" Then
                        DispData3 = DispData3 & "    シリアルNo.：" & .SerialNo
                    End If

                ' A deletion shows the file name whenever it is non-empty, whatever its size, and
                ' shows a single deletion time instead of the create and update times.
                Case "D"
                    DispData2 = DispData2 & "ファイル削除    "
                    If .FileName <> "" Then
                        DispData2 = DispData2 & "ファイル名：" & .FileName
                    End If
                    DispData22 = DispData22 & "削除日時：" & Format(.DeleteDate.Year, "0000") & "/" & _
                        Format(.DeleteDate.Month, "00") & "/" & _
                        Format(.DeleteDate.Day, "00") & "/ " & _
                        Format(.DeleteDate.Hour, "00") & ":" & _
                        Format(.DeleteDate.Minute, "00") & ":" & _
                        Format(.DeleteDate.Second, "00")

                    If .DriveName <> "" Then
                        DispData3 = DispData3 & "   ドライブ名：" & .DriveName
                    End If
                    If .VolLabel <> "" Then
                        DispData3 = DispData3 & "    ボリュームラベル：" & .VolLabel
                    End If
                    If .FileSystem <> "" Then
                        DispData3 = DispData3 & "    ファイルシステム：" & .FileSystem
                    End If
                    If .SerialNo <> "" Then
                        DispData3 = DispData3 & "    シリアルNo.：" & .SerialNo
                    End If

                ' A rename uses the same fields and layout as kind C.
                Case "R"
                    DispData2 = DispData2 & "ファイル名変更 "
                    If .FileSize <> 0 Then
                        DispData2 = DispData2 & "ファイル名：" & .FileName
                    Else
                        DispData2 = DispData2 & "フォルダ名：" & .FileName
                    End If

                    If .FileSize <> 0 Then
                        DispData2 = DispData2 & "    ファイルサイズ：" & Format(.FileSize, "###,###,###,##0") & "Byte"
                    End If
                    DispData22 = DispData22 & "作成日時：" & Format(.CreateDate.Year, "0000") & "/" & _
                        Format(.CreateDate.Month, "00") & "/" & _
                        Format(.CreateDate.Day, "00") & "/ " & _
                        Format(.CreateDate.Hour, "00") & ":" & _
                        Format(.CreateDate.Minute, "00") & ":" & _
                        Format(.CreateDate.Second, "00")
                    DispData22 = DispData22 & "    更新日時：" & Format(.UpdateDate.Year, "0000") & "/" & _
                        Format(.UpdateDate.Month, "00") & "/" & _
                        Format(.UpdateDate.Day, "00") & "/ " & _
                        Format(.UpdateDate.Hour, "00") & ":" & _
                        Format(.UpdateDate.Minute, "00") & ":" & _
                        Format(.UpdateDate.Second, "00")
                    If .DriveName <> "" Then
                        DispData3 = DispData3 & "ドライブ名：" & .DriveName
                    End If
                    If .VolLabel <> "" Then
                        DispData3 = DispData3 & "    ボリュームラベル：" & .VolLabel
                    End If
                    If .FileSystem <> "" Then
                        DispData3 = DispData3 & "    ファイルシステム：" & .FileSystem
                    End If
                    If .SerialNo <> "" Then
                        DispData3 = DispData3 & "    シリアルNo.：" & .SerialNo
                    End If
                ' Service-stop and uninstall events carry no file data, so only the message line
                ' is filled.
                Case "X"
                    DispData2 = DispData2 & "fccWatcher終了"
                Case "Y"
                    DispData2 = DispData2 & "fccWatcher作動監視プログラム終了"
                Case "U"
                    DispData2 = DispData2 & "fccWatcher Uninstall"

                ' Any other Kind value, including an empty one, is reported as a server
                ' communication error.
                Case Else
                    DispData2 = DispData2 & "サーバー通信エラー発生"

            End Select

        End With

    End Sub

    '=========================================================================
    '   機能：アクセスログテーブルソート
    '   　アクセスログテーブルソート
    ' 引数　：SortSW ソート順
    '                  0 = 操作日時 マシン名 ユーザ名 作成日時　更新日時
    '                  1 = マシン名 ユーザ名 操作日時　作成日時　更新日時
    '                  2 = ユーザ名 マシン名 操作日時 作成日時　更新日時
    '　戻値: なし
    '=========================================================================
    Private Sub TBLSort(ByVal SortSW As Integer)
        ' Sorts AccessInfoTbl in place, ascending, over indices 1 to AccessInfoTblCount. The keys
        ' come from the IMSort and IUSort flags.
        Dim I As Integer
        Dim SwiSort As Boolean
        ' Each pass of this loop scans for the first adjacent pair that is out of order, swaps it,
        ' and starts again from index 1. The loop ends after a full pass with no swap.
        Do
            SwiSort = False
            For I = 1 To AccessInfoTblCount - 1
                With AccessInfoTbl(I)
                    ' With both flags set, the key order is machine, user, operation time, create
                    ' time, then update time. Each later key is checked only when all earlier keys
                    ' are equal.
                    If IMSort And IUSort Then
                        If .MachineName > AccessInfoTbl(I + 1).MachineName Then
                            SwiSort = True
                        ElseIf .MachineName = AccessInfoTbl(I + 1).MachineName Then
                            If .UserName > AccessInfoTbl(I + 1).UserName Then
                                SwiSort = True
                            ElseIf .UserName = AccessInfoTbl(I + 1).UserName Then
                                ' Dates are compared as Date values, so this order is
                                ' chronological, not textual.
                                If .OparationDate > AccessInfoTbl(I + 1).OparationDate Then
                                    SwiSort = True
                                ElseIf .OparationDate = AccessInfoTbl(I + 1).OparationDate Then
                                    If .CreateDate > AccessInfoTbl(I + 1).CreateDate Then
                                        SwiSort = True
                                    ElseIf .CreateDate = AccessInfoTbl(I + 1).CreateDate Then
                                        If .UpdateDate > AccessInfoTbl(I + 1).UpdateDate Then
                                            SwiSort = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf IMSort Then
                        ' With only IMSort set, the user name is skipped and machine name leads
                        ' the order.
                        If .MachineName > AccessInfoTbl(I + 1).MachineName Then
                            SwiSort = True
                        ElseIf .MachineName = AccessInfoTbl(I + 1).MachineName Then
                            If .OparationDate > AccessInfoTbl(I + 1).OparationDate Then
                                SwiSort = True
                            ElseIf .OparationDate = AccessInfoTbl(I + 1).OparationDate Then
                                If .CreateDate > AccessInfoTbl(I + 1).CreateDate Then
                                    SwiSort = True
                                ElseIf .CreateDate = AccessInfoTbl(I + 1).CreateDate Then
                                    If .UpdateDate > AccessInfoTbl(I + 1).UpdateDate Then
                                        SwiSort = True
                                    End If
                                End If
                            End If
                        End If
                    ElseIf IUSort Then
                        ' With only IUSort set, the user name leads and the machine name is not
                        ' compared.
                        If .UserName > AccessInfoTbl(I + 1).UserName Then
                            SwiSort = True
                        ElseIf .UserName = AccessInfoTbl(I + 1).UserName Then
                            If .OparationDate > AccessInfoTbl(I + 1).OparationDate Then
                                SwiSort = True
                            ElseIf .OparationDate = AccessInfoTbl(I + 1).OparationDate Then
                                If .CreateDate > AccessInfoTbl(I + 1).CreateDate Then
                                    SwiSort = True
                                ElseIf .CreateDate = AccessInfoTbl(I + 1).CreateDate Then
                                    If .UpdateDate > AccessInfoTbl(I + 1).UpdateDate Then
                                        SwiSort = True
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' With neither flag set, entries are ordered purely by time: operation,
                        ' then create, then update.
                        If .OparationDate > AccessInfoTbl(I + 1).OparationDate Then
                            SwiSort = True
                        ElseIf .OparationDate = AccessInfoTbl(I + 1).OparationDate Then
                            If .CreateDate > AccessInfoTbl(I + 1).CreateDate Then
                                SwiSort = True
                            ElseIf .CreateDate = AccessInfoTbl(I + 1).CreateDate Then
                                If .UpdateDate > AccessInfoTbl(I + 1).UpdateDate Then
                                    SwiSort = True
                                End If
                            End If
                        End If
                    End If
                    ' Equal neighbours are never swapped, so tied entries keep their order and the
                    ' sort always reaches a pass with no swap. For example, keys 3,1,2 swap at I=1
                    ' to give 1,3,2, then swap at I=2 to give 1,2,3, then a clean pass ends the
                    ' loop.
                    If SwiSort = True Then
                        ' AccessInfoWk is the temporary slot for the swap. Exit For makes the next
                        ' scan restart from the top of the table.
                        AccessInfoWk = AccessInfoTbl(I)
                        AccessInfoTbl(I) = AccessInfoTbl(I + 1)
                        AccessInfoTbl(I + 1) = AccessInfoWk
                        Exit For
                    End If
                End With
            Next

        Loop Until SwiSort = False

    End Sub

#End Region

#Region "タブ"
    ''' <summary>
    ''' This handler serves both the tab click and the reread button. ReDraw runs before DispDataS
    ''' is updated.
    ''' </summary>
    Private Sub Tab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab.Click, btnReRead.Click
        ReDraw()
        ' DispDataS holds the 1-based tab number, so PrintEdit subtracts 1 to index TabListBox. A
        ' value of 0 is what the preview check treats as nothing shown.
        DispDataS = Tab.SelectedIndex + 1
    End Sub

#End Region

#Region "指定種別 設定"
    Private Sub ButtonUserAssign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonUserAssign.Click
        ' The same user dialog serves both the normal and the OP assignments. This handler sets
        ' OPFlag to False and afterwards reads the non-OP kind, count and table globals.
        OPFlag = False
        frmUserAssign.ShowDialog()
        frmUserAssign.Close()
        ' Kind 1 means a single user is named. Kind 2 means the section alone, and kind 3 means
        ' the section and everything below it.
        Select Case UserAssignKind
            Case 1
                If UserInfoCnt > 0 Then
                    ' Only the first table entry (index 1) is named, even when the count is above
                    ' one. A zero count leaves the label unchanged.
                    lblUserAssign.Text = "指定種別<指定先>：ユーザ指定<" & UserInfoTbl(1).UserName & ">"
                End If
            Case 2
                If SectionInfoCnt > 0 Then
                    lblUserAssign.Text = "指定種別<指定先>：部署指定<" & SectionInfoTbl(1).SectionName & ">のみ"
                End If
            Case 3
                If SectionInfoCnt > 0 Then
                    lblUserAssign.Text = "指定種別<指定先>：部署指定<" & SectionInfoTbl(1).SectionName & ">以下全て"
                End If
        End Select
    End Sub

    Private Sub ButtonMachineAssign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMachineAssign.Click
        ' The machine dialog is shared in the same way, and OPFlag False selects the
        ' MachineAssignKind, MachineInfoTbl and MSectionInfotbl results.
        OPFlag = False
        frmMachineAssign.ShowDialog()
        frmMachineAssign.Close()
        Select Case MachineAssignKind
            Case 1
                If MachineInfoCnt > 0 Then
                    lblMachineAssign.Text = "指定種別<指定先>：マシン指定<" & MachineInfoTbl(1).MachineName & ">"
                End If
            Case 2
                If MSectionInfoCnt > 0 Then
                    lblMachineAssign.Text = "指定種別<指定先>：部署指定<" & MSectionInfotbl(1).SectionName & ">のみ"
                End If
            Case 3
                If MSectionInfoCnt > 0 Then
                    lblMachineAssign.Text = "指定種別<指定先>：部署指定<" & MSectionInfotbl(1).SectionName & ">以下全て"
                End If

        End Select
    End Sub
    Private Sub ButtonOPUserAssign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOPUserAssign.Click
        ' The OP variant sets OPFlag to True and then reads the OP-prefixed kind, count and tables
        ' for its own label.
        OPFlag = True
        frmUserAssign.ShowDialog()
        frmUserAssign.Close()
        Select Case OPUserAssignKind
            Case 1
                If OPUserInfoCnt > 0 Then
                    lblOPUserAssign.Text = "指定種別<指定先>：ユーザ指定<" & OPUserInfoTbl(1).UserName & ">"
                End If
            Case 2
                If OPSectionInfoCnt > 0 Then
                    lblOPUserAssign.Text = "指定種別<指定先>：部署指定<" & OPSectionInfoTbl(1).SectionName & ">のみ"
                End If
            Case 3
                If OPSectionInfoCnt > 0 Then
                    lblOPUserAssign.Text = "指定種別<指定先>：部署指定<" & OPSectionInfoTbl(1).SectionName & ">以下全て"
                End If
        End Select
    End Sub

    Private Sub ButtonOPMachineAssign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOPMachineAssign.Click
        ' The OP machine variant sets OPFlag to True and fills lblOPMachineAssign from the
        ' OPMachine and OPMSection globals.
        OPFlag = True
        frmMachineAssign.ShowDialog()
        frmMachineAssign.Close()
        Select Case OPMachineAssignKind
            Case 1
                If OPMachineInfoCnt > 0 Then
                    lblOPMachineAssign.Text = "指定種別<指定先>：マシン指定<" & OPMachineInfoTbl(1).MachineName & ">"
                End If
            Case 2
                If OPMSectionInfoCnt > 0 Then
                    lblOPMachineAssign.Text = "指定種別<指定先>：部署指定<" & OPMSectionInfoTbl(1).SectionName & ">のみ"
                End If
            Case 3
                If OPMSectionInfoCnt > 0 Then
                    lblOPMachineAssign.Text = "指定種別<指定先>：部署指定<" & OPMSectionInfoTbl(1).SectionName & ">以下全て"
                End If
        End Select
    End Sub

#End Region

#Region "印刷"
    Private Sub プレビューZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プレビューZToolStripMenuItem.Click
        ' The wait cursor is set and DoEvents is called so the cursor change shows before the list
        ' text is built.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        PrintEdit()
        ' When no tab has been shown (0) or the list produced no text, the cursor is restored and
        ' a message is shown before leaving. This also keeps PrintFinalEdit from running on an
        ' empty string.
        If DispDataS = 0 Or PrintData = "" Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            MsgBox("データは表示されていません。", vbOKOnly, "fccConsole")
            Exit Sub
        End If
        ' PrintFinalEdit runs only here, after the non-empty check, because it cuts two characters
        ' off PrintData.
        PrintFinalEdit()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        ' The modal preview renders through PrintDocument1, which raises BeginPrint and then
        ' PrintPage once per page.
        PreView.ShowDialog()
        PreView.Close()

    End Sub

    ''' <summary>
    ''' PrintLines is filled by PrintFinalEdit and read by PrintPage. PrintLineNo is the next line
    ''' to draw and is carried across pages.
    ''' </summary>
    Private PrintLines() As String
    Private PrintLineNo As Integer

    '*******************************************************************************
    '表示中のリストを印刷データにする
    '*******************************************************************************
    Private Sub PrintEdit()
        ' DispDataS is 1-based, so tab 1 maps to TabListBox(0). A missing list box leaves
        ' PrintData empty.
        Dim LBox As ListBox = TabListBox(DispDataS - 1)
        Dim Item As Object

        PrintData = ""
        If LBox Is Nothing Then Exit Sub
        ' Every item, the last one included, ends with CRLF, so non-empty text always ends with
        ' those two characters.
        For Each Item In LBox.Items
            PrintData = PrintData & Item.ToString & vbCrLf
        Next
    End Sub

    '*******************************************************************************
    '印刷データをPrintDocument1に渡す
    '*******************************************************************************
    Private Sub PrintFinalEdit()
        ' The final CRLF is dropped before splitting so no empty last line is printed. For
        ' example, "a" CRLF "b" CRLF becomes "a" CRLF "b", which splits into two lines.
        PrintLines = Split(PrintData.Substring(0, PrintData.Length - 2), vbCrLf)
        PrintDocument1.DocumentName = "fccConsole"
        PreView.Document = PrintDocument1
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Each print run, including the preview render and any print started from it, restarts at
        ' the first line because this resets the cursor.
        PrintLineNo = 0
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The line height comes from the tab font as measured on the printer graphics, so lines
        ' per page follow the font size.
        Dim LineH As Single = Tab.Font.GetHeight(e.Graphics)
        Dim Y As Single = e.MarginBounds.Top

        ' 1ページに入るだけ印字し、残りは次のページへ
        Do While PrintLineNo < PrintLines.Length AndAlso Y + LineH <= e.MarginBounds.Bottom
            ' Each line is drawn at the left margin, and Y advances one line height per line until
            ' the next line would pass the bottom margin.
            e.Graphics.DrawString(PrintLines(PrintLineNo), Tab.Font, System.Drawing.Brushes.Black, e.MarginBounds.Left, Y)
            Y = Y + LineH
            PrintLineNo = PrintLineNo + 1
        Loop
        ' More pages are requested while lines remain. With a 1000-unit margin height and 20-unit
        ' lines, 50 lines fit per page, so 120 lines print as pages of 50, 50 and 20.
        e.HasMorePages = PrintLineNo < PrintLines.Length
    End Sub

#End Region

End Class
