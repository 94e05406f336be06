Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms
Imports Microsoft.Win32
'コンソールメイン処理

Partial Public Class frmConsole
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lbFromY and lbFromM hold the start year and month of the display period. PeriodSet shows
    ''' them only when a month count is chosen, and DateSQL adds the lower date bound only while
    ''' lbFromY is visible.
    ''' </summary>
    Friend WithEvents lbFromM As System.Windows.Forms.Label
    Friend WithEvents lbFromY As System.Windows.Forms.Label

    '*******************************************************************************
    '履歴表示データを読み込みする
    '*******************************************************************************
    Private Sub DataEdit(ByVal SQL As String, ByVal SNo As String, ByRef ICnt As Integer)
        Dim Md1 As Boolean
        Dim Rc1, i1, j1, RecCnt, RcrdPtr As Integer

        ' RecCnt is filled by reference from RecordCountGet. The query's parameters must already
        ' be in cmd1, which ReDraw sets through ParamSet before each call.
        RecCnt = 0

        '条件に一致するレコードを取得する
        StopFlag = False
        ' Any failure to open, count, read or close ends the whole application with End, so no
        ' failure result ever reaches the caller.
        If (DBOpen(cn1, DBName, DBPath, SNo) = False) Then
            End
        End If

        If (RecordCountGet(cn1, cmd1, dr1, DBName, "AccessInfo", SQL, RecCnt, SNo) = False) Then
            End
        End If

        ' Capping example: 5 held, 3 new, WarningCount 6. Only 1 new record is read into slot 6,
        ' the count becomes 6, and StopFlag later makes DataDisp show the stop message.
        If (StopSw = False And AccessInfoTblCount + RecCnt > WarningCount) Then
            ' StopSw is True only when CountCheck found more rows than WarningCount and the user
            ' answered Yes. In that case the cap is skipped; otherwise the running total is held
            ' to WarningCount.
            RecCnt = WarningCount - AccessInfoTblCount
            AccessInfoTblCount = WarningCount

            StopFlag = True
        Else
            ' AccessInfoTblCount is not reset here. ReDraw calls this once per user, machine or
            ' section part, so each call appends to what the earlier parts loaded.
            AccessInfoTblCount = AccessInfoTblCount + RecCnt
        End If

        ' The table is 1-based: ReDim (n) gives slots 0 to n, and slot 0 is never filled or read.
        If (AccessInfoTblCount > 0) Then
            ' These are equal only when nothing was held before this call, so discarding the old
            ' contents is harmless. Otherwise Preserve keeps the earlier records and the new ones
            ' go into the added slots.
            If (RecCnt = AccessInfoTblCount) Then
                ReDim AccessInfoTbl(AccessInfoTblCount)
            Else
                ReDim Preserve AccessInfoTbl(AccessInfoTblCount)
            End If

            ' RcrdPtr is reset for each query and passed by reference to every RecordGet call on
            ' that query.
            RcrdPtr = 0

            If (RecCnt > 0) Then
                ' Rows are read in the order the query returns them and written to consecutive
                ' slots after the records already held.
                For Rc1 = 1 To RecCnt
                    ' New records fill the last RecCnt slots. With 6 total and 1 new, Rc1 = 1
                    ' gives slot 6.
                    i1 = AccessInfoTblCount - RecCnt + Rc1
                    If (i1 > AccessInfoTblCount) Then
                        Exit For
                    End If

                    If (RecordGet(cn1, cmd1, dr1, DBName, "AccessInfo", SQL, RcrdPtr, SNo) = False) Then
                        End
                    End If

                    ' AccessInfoSet copies the current row of dr1, so it must come right after a
                    ' successful RecordGet.
                    AccessInfoSet(i1)

                Next Rc1
            End If
        End If

        ' The connection is closed before deduplication; both passes below work only on
        ' AccessInfoTbl in memory.
        If (DBClose(cn1, SNo) = False) Then
            End
        End If

' Pass 1: an "M" record is a duplicate when a "C" record matches it on all the listed fields.
' Dates are compared only down to the second. Kind, DeleteDate, IR, DR, BR, SR1, SR2, Rno and
' OparationDate are not compared.
StartCheck1:
        ' Md1 records whether any entry was marked "W" in this sweep; when none was, the pass
        ' ends.
        Md1 = False
        If (AccessInfoTblCount > 0) Then
            For j1 = 1 To AccessInfoTblCount
                If (AccessInfoTbl(j1).Kind = "M") Then
                    For Rc1 = 1 To AccessInfoTblCount
                        If (AccessInfoTbl(Rc1).Kind = "C" AndAlso _
                            AccessInfoTbl(j1).FileName = AccessInfoTbl(Rc1).FileName AndAlso _
                            AccessInfoTbl(j1).UserName = AccessInfoTbl(Rc1).UserName AndAlso _
                            AccessInfoTbl(j1).MachineName = AccessInfoTbl(Rc1).MachineName AndAlso _
                            AccessInfoTbl(j1).SerialNo = AccessInfoTbl(Rc1).SerialNo AndAlso _
                            AccessInfoTbl(j1).DriveName = AccessInfoTbl(Rc1).DriveName AndAlso _
                            AccessInfoTbl(j1).VolLabel = AccessInfoTbl(Rc1).VolLabel AndAlso _
                            AccessInfoTbl(j1).FileSystem = AccessInfoTbl(Rc1).FileSystem AndAlso _
                            AccessInfoTbl(j1).FileSize = AccessInfoTbl(Rc1).FileSize AndAlso _
                            AccessInfoTbl(j1).CreateDate.Year = AccessInfoTbl(Rc1).CreateDate.Year AndAlso _
                            AccessInfoTbl(j1).CreateDate.Month = AccessInfoTbl(Rc1).CreateDate.Month AndAlso _
                            AccessInfoTbl(j1).CreateDate.Day = AccessInfoTbl(Rc1).CreateDate.Day AndAlso _
                            AccessInfoTbl(j1).CreateDate.Hour = AccessInfoTbl(Rc1).CreateDate.Hour AndAlso _
                            AccessInfoTbl(j1).CreateDate.Minute = AccessInfoTbl(Rc1).CreateDate.Minute AndAlso _
                            AccessInfoTbl(j1).CreateDate.Second = AccessInfoTbl(Rc1).CreateDate.Second AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Year = AccessInfoTbl(Rc1).UpdateDate.Year AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Month = AccessInfoTbl(Rc1).UpdateDate.Month AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Day = AccessInfoTbl(Rc1).UpdateDate.Day AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Hour = AccessInfoTbl(Rc1).UpdateDate.Hour AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Minute = AccessInfoTbl(Rc1).UpdateDate.Minute AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Second = AccessInfoTbl(Rc1).UpdateDate.Second) Then

                            ' "W" marks the entry for removal. Exit For stops at the first
                            ' matching "C" record, because one match is enough.
                            AccessInfoTbl(j1).Kind = "W"
                            Md1 = True

                            Exit For

                        End If
                    Next Rc1
                End If
            Next j1

            If (Md1 = True) Then
                ' Compacts in place and keeps the original order. The write slot never passes the
                ' read slot, so no unread entry is overwritten.
                Rc1 = 0
                For j1 = 1 To AccessInfoTblCount
                    If (AccessInfoTbl(j1).Kind <> "W") Then
                        Rc1 = Rc1 + 1
                        AccessInfoTbl(Rc1) = AccessInfoTbl(j1)
                    End If
                Next j1
                ' Example: five entries with slots 2 and 4 marked. Slots 1, 3 and 5 move to 1, 2
                ' and 3, and the count becomes 3.
                AccessInfoTblCount = Rc1
                If (AccessInfoTblCount > 0) Then
                    ' Preserve shrinks the array to the new count, which drops the stale copies
                    ' left past the last kept entry.
                    ReDim Preserve AccessInfoTbl(AccessInfoTblCount)
                Else
                    ' Nothing remains, so the array is released and ICnt returns 0. Callers must
                    ' not index AccessInfoTbl in that case.
                    AccessInfoTbl = Nothing
                    GoTo ExitProc1
                End If

                ' Rescans after every removal. Each repeat removes at least one entry, so the loop
                ' ends.
                GoTo StartCheck1
            End If
        End If

' Pass 2: among "M" records that are equal on the same fields, all but the last copy are marked in
' one sweep. A marked entry is no longer "M", so it cannot mark the copies after it.
StartCheck2:
        ' The same compaction and rescan as pass 1 follow. Pass 2 runs only on what pass 1 kept,
        ' so an "M" record already removed against a "C" record is never compared again.
        Md1 = False
        If (AccessInfoTblCount > 0) Then
            For j1 = 1 To AccessInfoTblCount
                If (AccessInfoTbl(j1).Kind = "M") Then
                    For Rc1 = 1 To AccessInfoTblCount
                        ' Example: equal "M" records in slots 2, 4 and 7. j1 = 2 finds slot 4 and
                        ' is marked. j1 = 4 finds slot 7 and is marked. j1 = 7 sees only "W" at 2
                        ' and 4, so slot 7 is the one kept.
                        If (Rc1 <> j1 AndAlso _
                            AccessInfoTbl(Rc1).Kind = "M" AndAlso _
                            AccessInfoTbl(j1).FileName = AccessInfoTbl(Rc1).FileName AndAlso _
                            AccessInfoTbl(j1).UserName = AccessInfoTbl(Rc1).UserName AndAlso _
                            AccessInfoTbl(j1).MachineName = AccessInfoTbl(Rc1).MachineName AndAlso _
                            AccessInfoTbl(j1).SerialNo = AccessInfoTbl(Rc1).SerialNo AndAlso _
                            AccessInfoTbl(j1).DriveName = AccessInfoTbl(Rc1).DriveName AndAlso _
                            AccessInfoTbl(j1).VolLabel = AccessInfoTbl(Rc1).VolLabel AndAlso _
                            AccessInfoTbl(j1).FileSystem = AccessInfoTbl(Rc1).FileSystem AndAlso _
                            AccessInfoTbl(j1).FileSize = AccessInfoTbl(Rc1).FileSize AndAlso _
                            AccessInfoTbl(j1).CreateDate.Year = AccessInfoTbl(Rc1).CreateDate.Year AndAlso _
                            AccessInfoTbl(j1).CreateDate.Month = AccessInfoTbl(Rc1).CreateDate.Month AndAlso _
                            AccessInfoTbl(j1).CreateDate.Day = AccessInfoTbl(Rc1).CreateDate.Day AndAlso _
                            AccessInfoTbl(j1).CreateDate.Hour = AccessInfoTbl(Rc1).CreateDate.Hour AndAlso _
                            AccessInfoTbl(j1).CreateDate.Minute = AccessInfoTbl(Rc1).CreateDate.Minute AndAlso _
                            AccessInfoTbl(j1).CreateDate.Second = AccessInfoTbl(Rc1).CreateDate.Second AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Year = AccessInfoTbl(Rc1).UpdateDate.Year AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Month = AccessInfoTbl(Rc1).UpdateDate.Month AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Day = AccessInfoTbl(Rc1).UpdateDate.Day AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Hour = AccessInfoTbl(Rc1).UpdateDate.Hour AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Minute = AccessInfoTbl(Rc1).UpdateDate.Minute AndAlso _
                            AccessInfoTbl(j1).UpdateDate.Second = AccessInfoTbl(Rc1).UpdateDate.Second) Then

                            ' Only the outer entry j1 is ever marked, never Rc1, so a later copy
                            ' stays "M" until its own turn.
                            AccessInfoTbl(j1).Kind = "W"
                            Md1 = True

                            Exit For

                        End If
                    Next Rc1
                End If
            Next j1

            If (Md1 = True) Then
                ' j1 is reused here as the write slot and Rc1 as the read slot, the reverse of
                ' pass 1.
                j1 = 0
                For Rc1 = 1 To AccessInfoTblCount
                    If (AccessInfoTbl(Rc1).Kind <> "W") Then
                        j1 = j1 + 1
                        AccessInfoTbl(j1) = AccessInfoTbl(Rc1)
                    End If
                Next Rc1
                AccessInfoTblCount = j1
                If (AccessInfoTblCount > 0) Then
                    ReDim Preserve AccessInfoTbl(AccessInfoTblCount)
                Else
                    AccessInfoTbl = Nothing
                    GoTo ExitProc1
                End If

                ' After one compaction each group of equal "M" records has a single member left.
                ' The rescan therefore marks nothing and ends the pass.
                GoTo StartCheck2
            End If
        End If
ExitProc1:
        ' ICnt is the count left after both passes. It can be smaller than the number of rows read
        ' and can be 0 with AccessInfoTbl set to Nothing.
        ICnt = AccessInfoTblCount
    End Sub

    '*******************************************************************************
    'データ内容をリストに表示する
    '*******************************************************************************
    Private Sub DataDisp(ByRef LBox As Object, ByVal SortSw As Integer)
        Dim i1 As Integer
        Dim IOdate, SubPath, CreateDate, Descript As String
        IOdate = "" : SubPath = "" : CreateDate = "" : Descript = ""

        ' The list is cleared first, so an empty table still leaves an empty list rather than old
        ' rows.
        LBox.Items.Clear()

        If (AccessInfoTblCount > 0) Then
            If (AccessInfoTblCount > 1) Then
                ' TBLSort reorders AccessInfoTbl itself with the same SortSw that DispEdit
                ' receives. A single entry needs no sort.
                TBLSort(SortSw)
            End If
            For i1 = 1 To AccessInfoTblCount
                ' DispEdit fills the four strings for entry i1. Each record then takes four
                ' consecutive list items in the order date, path, create date, description, so
                ' list item k belongs to record k \ 4 + 1.
                DispEdit(i1, IOdate, SubPath, CreateDate, Descript, SortSw)
                LBox.Items.Add(IOdate)
                LBox.Items.Add(SubPath)
                LBox.Items.Add(CreateDate)
                LBox.Items.Add(Descript)
            Next i1
        End If
        ' StopFlag comes from DataEdit's cap. The cap counts records before duplicates are
        ' removed, so the message can appear even when fewer rows are shown.
        If (StopFlag = True) Then
            MsgBox("データ数(表示されない重複データを含む)が" + Chr(13) + Chr(10) + "警告表示数を上回りましたので処理をそこで中止しました。", , "fccConsole")
        End If
    End Sub
    '*******************************************************************************
    'データ数チェック
    '*******************************************************************************
    Private Function CountCheck(ByVal SQL As String, ByRef Rcnt As Integer, ByVal Sno As String) As Boolean
        ' CheckSw stays False both when the count is within WarningCount and when the user answers
        ' No. ReDraw stores the result in StopSw, so only a Yes above the limit turns off the cap
        ' in DataEdit.
        Dim CheckSw As Boolean = False

        If (DBOpen(cn1, DBName, DBPath, Sno) = False) Then
            End
        End If

        ' Rcnt is filled by reference here and is also handed back to the caller through the ByRef
        ' parameter.
        If (RecordCountGet(cn1, cmd1, dr1, DBName, "AccessInfo", SQL, Rcnt, Sno) = False) Then
            End
        End If

        If (DBClose(cn1, Sno) = False) Then
            End
        End If

        ' Equal to WarningCount is not over the limit, so no question is asked and the result is
        ' False.
        If (Rcnt > WarningCount) Then
            If (MsgBox("データ数が警告表示数を上回りました。" + Chr(13) + Chr(10) + _
                    "システムがオーバーフローする危険性があります。" + Chr(13) + Chr(10) + _
                    "継続しますか？", MsgBoxStyle.YesNo, "fccConsole") = vbYes) Then

                CheckSw = True
            End If
        End If

        Return CheckSw
    End Function

    '*******************************************************************************
    'データベース更新日SQL文の編集
    '*******************************************************************************
    Private Sub DateSQL(ByRef DSS As String)
        ' DSS holds a WHERE condition with Access date literals in #year/month/day# form. The
        ' upper bound is exclusive: the first day of the month after DispToY/DispToM.
        DSS = ""
        If (lbFromY.Visible = True) Then
            ' The lower bound comes from the label texts, so it depends on PeriodSet having run.
            ' The trailing " AND " joins it to the upper bound below.
            DSS = "OparationDate >= #" & lbFromY.Text & "/" & lbFromM.Text & "/1# AND "
        End If
        DSS = DSS & "OparationDate < #"
        ' Month 12 rolls over to the first of January of the next year; any other month moves to
        ' month + 1 of the same year.
        If (DispToM = 12) Then
            DSS = DSS & (DispToY + 1).ToString & "/1/1#"
        Else
            DSS = DSS & DispToY.ToString & "/" & (DispToM + 1).ToString & "/1#"
        End If
    End Sub

    '*******************************************************************************
    'ＴＢＬに設定
    '*******************************************************************************
    Private Sub AccessInfoSet(ByVal i As Integer)
        ' Column ordinals 0–18 must match the column order of the query behind dr1. Columns 1–3,
        ' 9, 12–14, 17 and 18 are read with no null check. Text columns that are null become "".
        With AccessInfoTbl(i)

            '種類
            If (dr1.IsDBNull(0) = False) Then
                .Kind = dr1.GetString(0)
            Else
                .Kind = ""
            End If

            '書込み日時
            .CreateDate = dr1.GetDateTime(1)

            '更新日時
            .UpdateDate = dr1.GetDateTime(2)

            '消去日時
            .DeleteDate = dr1.GetDateTime(3)

            'ドライブ名
            If (dr1.IsDBNull(4) = False) Then
                .DriveName = dr1.GetString(4)
            Else
                .DriveName = ""
            End If

            'ボリューム名
            If (dr1.IsDBNull(5) = False) Then
                .VolLabel = dr1.GetString(5)
            Else
                .VolLabel = ""
            End If

            'ファイルシステム
            If (dr1.IsDBNull(6) = False) Then
                .FileSystem = dr1.GetString(6)
            Else
                .FileSystem = ""
            End If

            'シリアル番号
            If (dr1.IsDBNull(7) = False) Then
                .SerialNo = dr1.GetString(7)
            Else
                .SerialNo = ""
            End If

            'ファイル名
            If (dr1.IsDBNull(8) = False) Then
                .FileName = dr1.GetString(8)
            Else
                .FileName = ""
            End If

            'ファイルサイズ
            .FileSize = dr1.GetInt32(9)

            'ユーザー名
            If (dr1.IsDBNull(10) = False) Then
                .UserName = dr1.GetString(10)
            Else
                .UserName = ""
            End If

            'マシン名
            If (dr1.IsDBNull(11) = False) Then
                .MachineName = dr1.GetString(11)
            Else
                .MachineName = ""
            End If

            'ＩＲ
            .IR = dr1.GetInt32(12)

            'ＤＲ
            .DR = dr1.GetDateTime(13)

            'ＢＲ
            .BR = dr1.GetBoolean(14)

            'ＳＲ１
            If (dr1.IsDBNull(15) = False) Then
                .SR1 = dr1.GetString(15)
            Else
                .SR1 = ""
            End If

            'ＳＲ２
            If (dr1.IsDBNull(16) = False) Then
                .SR2 = dr1.GetString(16)
            Else
                .SR2 = ""
            End If

            'レコード番号
            .Rno = dr1.GetInt32(17)

            '操作日時
            .OparationDate = dr1.GetDateTime(18)

            '対象セクション
            .TargetSection = SelectSection

        End With

    End Sub

    '*******************************************************************************
    '起動時の設定
    '*******************************************************************************
    Private Sub frmConsole_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ConfigWk receives the raw WarningCount setting from the application configuration.
        Dim ConfigWk As String

        ' fccOldDataCleanUpと同じデータベース
        DBPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\FileCreateChecker"
        ' DBPath and DBName are read by every DBOpen call in this form.
        DBName = "fccDatabase"

        ' 警告表示数
        WarningCount = DefaultWarningCount
        ' A missing setting, a read error, a non-numeric value or a numeric text that
        ' Integer.Parse rejects all leave WarningCount at DefaultWarningCount. The default was
        ' assigned before the Try, and Parse throws before the assignment.
        Try
            ConfigWk = New System.Configuration.AppSettingsReader().GetValue("WarningCount", GetType(String)).ToString()
            If IsNumeric(ConfigWk) Then
                WarningCount = Integer.Parse(ConfigWk)
            End If
        Catch ex As Exception

        End Try

        ' 表示期間は今月まで
        DispToY = Now.Year
        ' The period ends at the current month; DispToY and DispToM are what DateSQL uses for the
        ' upper bound.
        DispToM = Now.Month
        ' Setting the index may raise SelectedIndexChanged, which calls PeriodSet. The explicit
        ' call covers the case where the index was already 0 and no change event fires.
        CB1.SelectedIndex = 0
        PeriodSet()
    End Sub

    '*******************************************************************************
    '表示期間の設定
    '*******************************************************************************
    Private Sub PeriodSet()
        Dim Span As Integer
        Dim FromDate As Date

        ' The end labels always show DispToY/DispToM; only the start labels depend on the span.
        lbToY.Text = DispToY.ToString
        lbToM.Text = DispToM.ToString

        ' 何ヶ月分か（0はすべて）
        Select Case CB1.SelectedIndex
            Case 11
                Span = 12
            Case 12
                Span = 24
            Case 13
                Span = 0
            Case Else
                Span = Max(CB1.SelectedIndex, 0) + 1
        End Select

        ' Hiding the start labels is also what makes DateSQL leave out the lower bound.
        lbFromY.Visible = (Span > 0)
        Label2.Visible = (Span > 0)
        lbFromM.Visible = (Span > 0)
        Label3.Visible = (Span > 0)
        If Span > 0 Then
            ' The span includes the end month. DateSerial normalises months below 1: with DispToM
            ' 3 and Span 12 the month is -8, which becomes month 4 of the previous year, giving
            ' months 4 through 3 of the next year.
            FromDate = DateSerial(DispToY, DispToM - Span + 1, 1)
            lbFromY.Text = FromDate.Year.ToString
            lbFromM.Text = FromDate.Month.ToString
        End If
    End Sub

    Private Sub CB1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB1.SelectedIndexChanged
        PeriodSet()
    End Sub

    ' 表示する月を年または月単位で上げ下げする
    Private Sub PeriodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYUp.Click, btnYDwn.Click, btnMUp.Click, BtnMDwn.Click
        Dim Months As Integer
        Dim ToDate As Date

        ' One handler serves four buttons. Any sender other than the first three is treated as
        ' BtnMDwn.
        If sender Is btnYUp Then
            Months = 12
        ElseIf sender Is btnYDwn Then
            Months = -12
        ElseIf sender Is btnMUp Then
            Months = 1
        Else
            Months = -1
        End If
        ' DateSerial handles the rollover. Month 12 + 1 becomes January of the next year, and
        ' month 1 - 1 becomes December of the previous year.
        ToDate = DateSerial(DispToY, DispToM + Months, 1)
        DispToY = ToDate.Year
        DispToM = ToDate.Month
        ' Only the period labels change here; the start month is recomputed from the new end month
        ' with the current span.
        PeriodSet()
    End Sub

    '*******************************************************************************
    'タブのリスト
    '*******************************************************************************
    Private Function TabListBox(ByVal Index As Integer) As ListBox
        ' The order must match the tab order of Tab. Any other index returns Nothing, and ReDraw
        ' then does nothing.
        Select Case Index
            Case 0 : Return lbIchiran
            Case 1 : Return lbUIchiran
            Case 2 : Return lbMIchiran
            Case 3 : Return lbOP
            Case 4 : Return lbOPUIchiran
            Case 5 : Return lbOPMIchiran
            Case 6 : Return lbFile
        End Select
        Return Nothing
    End Function

    '*******************************************************************************
    '操作の種別（全ては""）
    '*******************************************************************************
    Private Function OPKind(ByVal Text As String) As String
        ' Any text not listed here, including the entry for all operations, gives "", and ReDraw
        ' then adds no Kind condition.
        Select Case Text
            Case "ファイル作成" : Return "C"
            Case "ファイル更新、上書き" : Return "M"
            Case "ファイル削除" : Return "D"
            Case "ファイル名変更" : Return "R"
            Case "fccWatcher終了" : Return "X"
            Case "fccWatcher作動監視プログラム終了" : Return "Y"
            Case "fccWatcher Uninstall" : Return "U"
        End Select
        Return ""
    End Function

    ' cmd1 のパラメータを置き換える
    Private Sub ParamSet(ByVal Values As List(Of Object))
        ' OleDb matches "?" placeholders by position, not by name. Values must therefore be added
        ' in the order their "?" appear in the SQL, and the old parameters are cleared so none are
        ' left over from an earlier query.
        cmd1.Parameters.Clear()
        For Each Value As Object In Values
            cmd1.Parameters.AddWithValue("?", Value)
        Next
    End Sub

    '*******************************************************************************
    '表示中のタブを再表示する
    '*******************************************************************************
    Private Sub ReDraw()
        Dim SQL As String = ""
        Dim Rcnt, ICnt As Integer
        ' The list box of the selected tab receives the result, and the tab index also picks the
        ' filters below.
        Dim LBox As ListBox = TabListBox(Tab.SelectedIndex)
        Dim Kind As String = ""
        Dim Values As New List(Of Object)
        ' 指定先ごとの条件、値、部署名
        Dim PartSQL As New List(Of String)
        Dim PartValue As New List(Of Object)
        Dim PartSection As New List(Of String)
        Dim AssignKind, i As Integer
        Dim Names() As String = Nothing
        Dim Sections() As String = Nothing
        Dim NameColumn As String = "UserName"
        Dim MemberTable As String = "UserSection"

        If LBox Is Nothing Then Exit Sub

        ' The shared table is emptied here because DataEdit appends to it on every part read
        ' below.
        AccessInfoTblCount = 0
        AccessInfoTbl = Nothing
        SelectSection = ""

        Select Case Tab.SelectedIndex
            Case 0
                IMSort = chkIMS.Checked : IUSort = chkIUS.Checked
            Case 1
                IMSort = chkUIMS.Checked : IUSort = chkUIUS.Checked
                AssignKind = UserAssignKind
                ' The info tables are 1-based, so Skip(1) drops slot 0 and Take keeps the filled
                ' entries. A count of 0 leaves Names or Sections as Nothing.
                If UserInfoCnt > 0 Then Names = (From u In UserInfoTbl.Skip(1).Take(UserInfoCnt) Select u.UserName).ToArray()
                If SectionInfoCnt > 0 Then Sections = (From t In SectionInfoTbl.Skip(1).Take(SectionInfoCnt) Select t.SectionName).ToArray()
            Case 2
                IMSort = chkMIMS.Checked : IUSort = chkMIUS.Checked
                AssignKind = MachineAssignKind
                If MachineInfoCnt > 0 Then Names = (From m In MachineInfoTbl.Skip(1).Take(MachineInfoCnt) Select m.MachineName).ToArray()
                If MSectionInfoCnt > 0 Then Sections = (From t In MSectionInfotbl.Skip(1).Take(MSectionInfoCnt) Select t.SectionName).ToArray()
                ' Machine tabs use the same logic but switch the column and the membership table
                ' used by the section subquery.
                NameColumn = "MachineName" : MemberTable = "MachineSection"
            Case 3
                IMSort = chkMOP.Checked : IUSort = chkUOP.Checked
                Kind = OPKind(CBOP.Text)
            Case 4
                IMSort = chkOPUIMS.Checked : IUSort = chkOPUIUS.Checked
                Kind = OPKind(CBOPU.Text)
                AssignKind = OPUserAssignKind
                If OPUserInfoCnt > 0 Then Names = (From u In OPUserInfoTbl.Skip(1).Take(OPUserInfoCnt) Select u.UserName).ToArray()
                If OPSectionInfoCnt > 0 Then Sections = (From t In OPSectionInfoTbl.Skip(1).Take(OPSectionInfoCnt) Select t.SectionName).ToArray()
            Case 5
                IMSort = chkOPMIMS.Checked : IUSort = chkOPMIUS.Checked
                Kind = OPKind(CBOPM.Text)
                AssignKind = OPMachineAssignKind
                If OPMachineInfoCnt > 0 Then Names = (From m In OPMachineInfoTbl.Skip(1).Take(OPMachineInfoCnt) Select m.MachineName).ToArray()
                If OPMSectionInfoCnt > 0 Then Sections = (From t In OPMSectionInfoTbl.Skip(1).Take(OPMSectionInfoCnt) Select t.SectionName).ToArray()
                NameColumn = "MachineName" : MemberTable = "MachineSection"
            Case 6
                IMSort = chkFMS.Checked : IUSort = chkFUS.Checked
        End Select

        ' SQL always starts with the date condition, so every later condition can be appended with
        ' " AND ".
        DateSQL(SQL)
        If Kind <> "" Then
            SQL = SQL & " AND Kind = ?"
            Values.Add(Kind)
        End If
        If Tab.SelectedIndex = 6 Then
            SQL = SQL & " AND FileName LIKE ?"
            ' The file name text is wrapped in % so LIKE matches it anywhere in FileName. It is
            ' passed as a parameter, not pasted into the SQL.
            Values.Add("%" & txtFName.Text & "%")
        End If

        ' ユーザ、マシンのタブは指定先ごとに読む（指定がなければ表示しない）
        Select Case Tab.SelectedIndex
            Case 1, 2, 4, 5
                ' AssignKind 1 builds one part per name, and 2 or 3 builds one part per section
                ' through a subquery on MemberTable. With any other value, or no names or
                ' sections, the empty table is shown, which only clears the list.
                If AssignKind = 1 AndAlso Names IsNot Nothing Then
                    For i = 0 To Names.Length - 1
                        PartSQL.Add(NameColumn & " = ?") : PartValue.Add(Names(i)) : PartSection.Add("")
                    Next
                ElseIf (AssignKind = 2 Or AssignKind = 3) AndAlso Sections IsNot Nothing Then
                    For i = 0 To Sections.Length - 1
                        PartSQL.Add(NameColumn & " IN (SELECT " & NameColumn & " FROM " & MemberTable & " WHERE SectionName = ?)")
                        PartValue.Add(Sections(i)) : PartSection.Add(Sections(i))
                    Next
                Else
                    DataDisp(LBox, 0)
                    Exit Sub
                End If
            Case Else
                ' Tabs without assignments get a single empty part, which makes the loop below
                ' read the base query once.
                PartSQL.Add("") : PartValue.Add(Nothing) : PartSection.Add("")
        End Select

        ' 全体のデータ数を確認する
        If PartSQL(0) = "" Then
            ParamSet(Values)
            StopSw = CountCheck(SQL, Rcnt, "ReDraw")
        Else
            ParamSet(Values.Concat(PartValue).ToList())
            ' The parts are joined with OR so that a row matching several parts is counted once.
            ' Values come first and PartValue second, which matches the order of the "?" in this
            ' SQL.
            StopSw = CountCheck(SQL & " AND (" & String.Join(" OR ", PartSQL) & ")", Rcnt, "ReDraw")
        End If

        ' Each part is read as its own query and appended to AccessInfoTbl, so a row matched by
        ' several parts is loaded once per part before deduplication.
        For i = 0 To PartSQL.Count - 1
            If PartSQL(i) = "" Then
                ParamSet(Values)
                DataEdit(SQL, "ReDraw", ICnt)
            Else
                ' Each part query needs the shared Values followed by that part's single value,
                ' matching the placeholder order of SQL & " AND " & PartSQL(i).
                ParamSet(Values.Concat({PartValue(i)}).ToList())
                ' AccessInfoSet copies SelectSection into each record's TargetSection, so every
                ' record keeps the section whose query loaded it; name parts leave it "".
                SelectSection = PartSection(i)
                DataEdit(SQL & " AND " & PartSQL(i), "ReDraw", ICnt)
            End If
            ' Once DataEdit's cap sets StopFlag, the table is full and the remaining parts are not
            ' read.
            If StopFlag Then Exit For
        Next

        ' ソート順 0:操作日時 1:マシン名 2:ユーザ名
        DataDisp(LBox, If(IMSort, 1, If(IUSort, 2, 0)))
        SelectSection = ""
        ' The parameters are cleared so none carry over to the next command run through cmd1.
        cmd1.Parameters.Clear()
    End Sub

End Class
