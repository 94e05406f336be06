Imports System.Data.OleDb

''' <summary>
''' ユーザ指定、マシン指定の画面に共通の部分. The person picks kind 1 (one or more names), 2 (one
''' department only) or 3 (a department and every department below it); OK hands the choice to
''' SetAssign. Closing the dialog without a choice leaves the earlier choice as it was.
''' </summary>
Public Class frmAssign
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbName As System.Windows.Forms.RadioButton
    Friend WithEvents rbSection As System.Windows.Forms.RadioButton
    Friend WithEvents rbSectionAll As System.Windows.Forms.RadioButton
    Friend WithEvents lstName As System.Windows.Forms.ListBox
    Friend WithEvents cmbSection As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    ' AccessInfoの名前の列
    Protected NameColumn As String = "UserName"
    ' 部署名と上位部署名
    Private Sections As New List(Of KeyValuePair(Of String, String))

    ''' <summary>
    ''' rbName starts checked, so OK with nothing else touched takes the name path. Cancel closes
    ''' through its DialogResult and CancelButton without calling SetAssign.
    ''' </summary>
    Public Sub New()
        rbName = New System.Windows.Forms.RadioButton
        rbSection = New System.Windows.Forms.RadioButton
        rbSectionAll = New System.Windows.Forms.RadioButton
        lstName = New System.Windows.Forms.ListBox
        cmbSection = New System.Windows.Forms.ComboBox
        btnOK = New System.Windows.Forms.Button
        btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        rbName.Name = "rbName"
        rbName.Location = New System.Drawing.Point(12, 12)
        rbName.Size = New System.Drawing.Size(200, 20)
        rbName.Checked = True
        lstName.Name = "lstName"
        lstName.Location = New System.Drawing.Point(12, 36)
        lstName.Size = New System.Drawing.Size(200, 160)
        ' MultiExtended lets one kind 1 choice carry several names.
        lstName.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        rbSection.Name = "rbSection"
        rbSection.Location = New System.Drawing.Point(230, 12)
        rbSection.Size = New System.Drawing.Size(210, 20)
        rbSection.Text = "部署指定（その部署のみ）"
        rbSectionAll.Name = "rbSectionAll"
        rbSectionAll.Location = New System.Drawing.Point(230, 36)
        rbSectionAll.Size = New System.Drawing.Size(210, 20)
        rbSectionAll.Text = "部署指定（以下全て）"
        cmbSection.Name = "cmbSection"
        cmbSection.Location = New System.Drawing.Point(230, 64)
        cmbSection.Size = New System.Drawing.Size(200, 20)
        ' DropDownList keeps cmbSection.Text either empty or one of the loaded department names.
        cmbSection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        btnOK.Name = "btnOK"
        btnOK.Location = New System.Drawing.Point(230, 170)
        btnOK.Size = New System.Drawing.Size(95, 25)
        btnOK.Text = "OK"
        btnCancel.Name = "btnCancel"
        btnCancel.Location = New System.Drawing.Point(335, 170)
        btnCancel.Size = New System.Drawing.Size(95, 25)
        btnCancel.Text = "キャンセル"
        btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ClientSize = New System.Drawing.Size(450, 210)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {rbName, lstName, rbSection, rbSectionAll, cmbSection, btnOK, btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.ResumeLayout(False)
    End Sub

    ' 選べる名前と部署を読み込む
    Private Sub frmAssign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As New OleDbCommand
        Dim dr As OleDbDataReader

        ' A failed open or close ends the whole program through End, not just this dialog.
        If DBOpen(cn1, DBName, DBPath, "Assign") = False Then
            End
        End If
        cmd.Connection = cn1
        ' NameColumn is joined into the SQL as text, so a subclass must set it to a real column
        ' name. Empty names are skipped, and DISTINCT lists each name once, sorted.
        cmd.CommandText = "SELECT DISTINCT " & NameColumn & " FROM AccessInfo WHERE " & NameColumn & " <> '' ORDER BY " & NameColumn
        dr = cmd.ExecuteReader()
        Do While dr.Read()
            lstName.Items.Add(dr.GetString(0))
        Loop
        dr.Close()
        cmd.CommandText = "SELECT SectionName, ParentSection FROM SectionInfo ORDER BY SectionName"
        dr = cmd.ExecuteReader()
        Do While dr.Read()
            ' Each department is kept with its parent so that btnOK_Click can walk down the tree
            ' from the chosen one.
            Sections.Add(New KeyValuePair(Of String, String)(dr.GetString(0), dr.GetString(1)))
            cmbSection.Items.Add(dr.GetString(0))
        Loop
        dr.Close()
        If DBClose(cn1, "Assign") = False Then
            End
        End If
    End Sub

    ''' <summary>
    ''' SetAssign runs only when at least one name is selected or a department is picked. Otherwise
    ''' the form just closes, and the earlier choice stays.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Names As New List(Of String)
        Dim Chosen As New List(Of String)
        Dim i As Integer

        If rbName.Checked Then
            For Each Item As Object In lstName.SelectedItems
                Names.Add(Item.ToString)
            Next
            If Names.Count > 0 Then SetAssign(1, Names, Chosen)
        ElseIf cmbSection.Text <> "" Then
            ' 選んだ部署が先頭、以下全てのときはその下の部署が続く
            Chosen.Add(cmbSection.Text)
            ' Chosen acts as a queue, and each pass adds the children of Chosen(i) that are not
            ' yet in it. For example, with A over B and C, and B over D, picking A gives A, B, C,
            ' D. The Contains check stops a parent loop from growing the list forever. For kind 2
            ' the loop condition fails at once, so only the picked department stays.
            i = 0
            Do While rbSectionAll.Checked AndAlso i < Chosen.Count
                For Each Section As KeyValuePair(Of String, String) In Sections
                    If Section.Value = Chosen(i) AndAlso Not Chosen.Contains(Section.Key) Then Chosen.Add(Section.Key)
                Next
                i = i + 1
            Loop
            ' Names is still empty here, so the section kinds carry their choice in Chosen alone.
            SetAssign(If(rbSectionAll.Checked, 3, 2), Names, Chosen)
        End If
        Me.Close()
    End Sub

    ''' <summary>Takes the choice: Kind 1 with Names, or Kind 2 or 3 with Sections.</summary>
    Protected Overridable Sub SetAssign(ByVal Kind As Integer, ByVal Names As List(Of String), ByVal Sections As List(Of String))
    End Sub

    ' 1から始まる部署の表
    Friend Shared Sub SectionTblSet(ByVal Sections As List(Of String), ByRef Cnt As Integer, ByRef Tbl() As SectionInfo_Str)
        ' ReDim Tbl(Cnt) gives indices 0 to Cnt and leaves 0 unused, so the list maps in order
        ' onto 1 to Cnt. For example, {A, B} gives Tbl(1) = A and Tbl(2) = B. An empty list gives
        ' Cnt 0 and a one-element array.
        Cnt = Sections.Count
        ReDim Tbl(Cnt)
        For i As Integer = 1 To Cnt
            Tbl(i).SectionName = Sections(i - 1)
        Next
    End Sub

End Class
