<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsole
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

#Region "Windows フォーム デザイナで生成されたコード "

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsole))
        Me.Menus = New System.Windows.Forms.MenuStrip
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.プレビューZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.印刷PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.プリンタの設定RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.CSV出力VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ユーティリティHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemBusyo = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemMember = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuUserRealName = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuUserList = New System.Windows.Forms.ToolStripMenuItem
        Me.マシン登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuMachineRealName = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuMachineList = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItemDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItemDeleteCondition = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItemWNo = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DriveSensorManagementのヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.バージョン情報AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.P1 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnReRead = New System.Windows.Forms.Button
        Me.BtnMDwn = New System.Windows.Forms.Button
        Me.btnMUp = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbToM = New System.Windows.Forms.Label
        Me.btnYDwn = New System.Windows.Forms.Button
        Me.btnYUp = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbToY = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbFromM = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbFromY = New System.Windows.Forms.Label
        Me.CB1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Tab = New System.Windows.Forms.TabControl
        Me.TP1 = New System.Windows.Forms.TabPage
        Me.PIchiran = New System.Windows.Forms.Panel
        Me.chkIUS = New System.Windows.Forms.CheckBox
        Me.chkIMS = New System.Windows.Forms.CheckBox
        Me.lbIchiran = New System.Windows.Forms.ListBox
        Me.TP2 = New System.Windows.Forms.TabPage
        Me.PUIchiran = New System.Windows.Forms.Panel
        Me.lblUserAssign = New System.Windows.Forms.Label
        Me.ButtonUserAssign = New System.Windows.Forms.Button
        Me.chkUIUS = New System.Windows.Forms.CheckBox
        Me.chkUIMS = New System.Windows.Forms.CheckBox
        Me.lbUIchiran = New System.Windows.Forms.ListBox
        Me.TP3 = New System.Windows.Forms.TabPage
        Me.PMIchiran = New System.Windows.Forms.Panel
        Me.lblMachineAssign = New System.Windows.Forms.Label
        Me.ButtonMachineAssign = New System.Windows.Forms.Button
        Me.chkMIUS = New System.Windows.Forms.CheckBox
        Me.chkMIMS = New System.Windows.Forms.CheckBox
        Me.lbMIchiran = New System.Windows.Forms.ListBox
        Me.TP4 = New System.Windows.Forms.TabPage
        Me.lbOP = New System.Windows.Forms.ListBox
        Me.POP = New System.Windows.Forms.Panel
        Me.CBOP = New System.Windows.Forms.ComboBox
        Me.chkUOP = New System.Windows.Forms.CheckBox
        Me.chkMOP = New System.Windows.Forms.CheckBox
        Me.TP5 = New System.Windows.Forms.TabPage
        Me.POPUIchiran = New System.Windows.Forms.Panel
        Me.CBOPU = New System.Windows.Forms.ComboBox
        Me.lblOPUserAssign = New System.Windows.Forms.Label
        Me.ButtonOPUserAssign = New System.Windows.Forms.Button
        Me.chkOPUIUS = New System.Windows.Forms.CheckBox
        Me.chkOPUIMS = New System.Windows.Forms.CheckBox
        Me.lbOPUIchiran = New System.Windows.Forms.ListBox
        Me.TP6 = New System.Windows.Forms.TabPage
        Me.POPMIchiran = New System.Windows.Forms.Panel
        Me.CBOPM = New System.Windows.Forms.ComboBox
        Me.lblOPMachineAssign = New System.Windows.Forms.Label
        Me.ButtonOPMachineAssign = New System.Windows.Forms.Button
        Me.chkOPMIUS = New System.Windows.Forms.CheckBox
        Me.chkOPMIMS = New System.Windows.Forms.CheckBox
        Me.lbOPMIchiran = New System.Windows.Forms.ListBox
        Me.TP7 = New System.Windows.Forms.TabPage
        Me.PFile = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtFName = New System.Windows.Forms.TextBox
        Me.chkFUS = New System.Windows.Forms.CheckBox
        Me.chkFMS = New System.Windows.Forms.CheckBox
        Me.lbFile = New System.Windows.Forms.ListBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Menus.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.Tab.SuspendLayout()
        Me.TP1.SuspendLayout()
        Me.PIchiran.SuspendLayout()
        Me.TP2.SuspendLayout()
        Me.PUIchiran.SuspendLayout()
        Me.TP3.SuspendLayout()
        Me.PMIchiran.SuspendLayout()
        Me.TP4.SuspendLayout()
        Me.POP.SuspendLayout()
        Me.TP5.SuspendLayout()
        Me.POPUIchiran.SuspendLayout()
        Me.TP6.SuspendLayout()
        Me.POPMIchiran.SuspendLayout()
        Me.TP7.SuspendLayout()
        Me.PFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menus
        '
        Me.Menus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ユーティリティHToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.Menus.Location = New System.Drawing.Point(0, 0)
        Me.Menus.Name = "Menus"
        Me.Menus.Size = New System.Drawing.Size(712, 26)
        Me.Menus.TabIndex = 0
        Me.Menus.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.プレビューZToolStripMenuItem, Me.印刷PToolStripMenuItem, Me.プリンタの設定RToolStripMenuItem, Me.ToolStripMenuItem3, Me.CSV出力VToolStripMenuItem, Me.ToolStripMenuItem4, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'プレビューZToolStripMenuItem
        '
        Me.プレビューZToolStripMenuItem.Name = "プレビューZToolStripMenuItem"
        Me.プレビューZToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.プレビューZToolStripMenuItem.Text = "プレビュー(&Z)"
        '
        '印刷PToolStripMenuItem
        '
        Me.印刷PToolStripMenuItem.Name = "印刷PToolStripMenuItem"
        Me.印刷PToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.印刷PToolStripMenuItem.Text = "印刷(&P)"
        '
        'プリンタの設定RToolStripMenuItem
        '
        Me.プリンタの設定RToolStripMenuItem.Name = "プリンタの設定RToolStripMenuItem"
        Me.プリンタの設定RToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.プリンタの設定RToolStripMenuItem.Text = "ページ、プリンタの設定(&R)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(223, 6)
        '
        'CSV出力VToolStripMenuItem
        '
        Me.CSV出力VToolStripMenuItem.Name = "CSV出力VToolStripMenuItem"
        Me.CSV出力VToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.CSV出力VToolStripMenuItem.Text = "Textファイル出力(&V)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(223, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        'ユーティリティHToolStripMenuItem
        '
        Me.ユーティリティHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemBusyo, Me.MenuItemMember, Me.MenuUserRealName, Me.MenuUserList, Me.マシン登録ToolStripMenuItem, Me.MenuMachineRealName, Me.MenuMachineList, Me.ToolStripMenuItem1, Me.MenuItemDelete, Me.ToolStripMenuItem2, Me.MenuItemDeleteCondition, Me.ToolStripMenuItem5, Me.MenuItemWNo})
        Me.ユーティリティHToolStripMenuItem.Name = "ユーティリティHToolStripMenuItem"
        Me.ユーティリティHToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ユーティリティHToolStripMenuItem.Text = "ユーティリティ(&U)"
        '
        'MenuItemBusyo
        '
        Me.MenuItemBusyo.Name = "MenuItemBusyo"
        Me.MenuItemBusyo.Size = New System.Drawing.Size(250, 22)
        Me.MenuItemBusyo.Text = "部署設定(&S)"
        '
        'MenuItemMember
        '
        Me.MenuItemMember.Name = "MenuItemMember"
        Me.MenuItemMember.Size = New System.Drawing.Size(250, 22)
        Me.MenuItemMember.Text = "ユーザ登録(&U)"
        '
        'MenuUserRealName
        '
        Me.MenuUserRealName.Name = "MenuUserRealName"
        Me.MenuUserRealName.Size = New System.Drawing.Size(250, 22)
        Me.MenuUserRealName.Text = "ユーザ本名登録(&N)"
        '
        'MenuUserList
        '
        Me.MenuUserList.Name = "MenuUserList"
        Me.MenuUserList.Size = New System.Drawing.Size(250, 22)
        Me.MenuUserList.Text = "登録ユーザ一覧(&L)"
        '
        'マシン登録ToolStripMenuItem
        '
        Me.マシン登録ToolStripMenuItem.Name = "マシン登録ToolStripMenuItem"
        Me.マシン登録ToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.マシン登録ToolStripMenuItem.Text = "マシン登録(&M)"
        '
        'MenuMachineRealName
        '
        Me.MenuMachineRealName.Name = "MenuMachineRealName"
        Me.MenuMachineRealName.Size = New System.Drawing.Size(250, 22)
        Me.MenuMachineRealName.Text = "マシン管理名称登録(&K)"
        '
        'MenuMachineList
        '
        Me.MenuMachineList.Name = "MenuMachineList"
        Me.MenuMachineList.Size = New System.Drawing.Size(250, 22)
        Me.MenuMachineList.Text = "登録マシン一覧(&I)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(247, 6)
        '
        'MenuItemDelete
        '
        Me.MenuItemDelete.Name = "MenuItemDelete"
        Me.MenuItemDelete.Size = New System.Drawing.Size(250, 22)
        Me.MenuItemDelete.Text = "データ手動削除(&D)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(247, 6)
        '
        'MenuItemDeleteCondition
        '
        Me.MenuItemDeleteCondition.Name = "MenuItemDeleteCondition"
        Me.MenuItemDeleteCondition.Size = New System.Drawing.Size(250, 22)
        Me.MenuItemDeleteCondition.Text = "データ自動削除稼動条件設定(&C)"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(247, 6)
        '
        'MenuItemWNo
        '
        Me.MenuItemWNo.Name = "MenuItemWNo"
        Me.MenuItemWNo.Size = New System.Drawing.Size(250, 22)
        Me.MenuItemWNo.Text = "警告表示数変更(&W)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DriveSensorManagementのヘルプToolStripMenuItem, Me.ToolStripMenuItem6, Me.バージョン情報AToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(75, 22)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'DriveSensorManagementのヘルプToolStripMenuItem
        '
        Me.DriveSensorManagementのヘルプToolStripMenuItem.Name = "DriveSensorManagementのヘルプToolStripMenuItem"
        Me.DriveSensorManagementのヘルプToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.DriveSensorManagementのヘルプToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.DriveSensorManagementのヘルプToolStripMenuItem.Text = "File Create Checker　のヘルプ(&C)"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(287, 6)
        '
        'バージョン情報AToolStripMenuItem
        '
        Me.バージョン情報AToolStripMenuItem.Name = "バージョン情報AToolStripMenuItem"
        Me.バージョン情報AToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.バージョン情報AToolStripMenuItem.Text = "バージョン情報(&A)"
        '
        'P1
        '
        Me.P1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.P1.Controls.Add(Me.Button2)
        Me.P1.Controls.Add(Me.btnReRead)
        Me.P1.Controls.Add(Me.BtnMDwn)
        Me.P1.Controls.Add(Me.btnMUp)
        Me.P1.Controls.Add(Me.Label5)
        Me.P1.Controls.Add(Me.lbToM)
        Me.P1.Controls.Add(Me.btnYDwn)
        Me.P1.Controls.Add(Me.btnYUp)
        Me.P1.Controls.Add(Me.Label4)
        Me.P1.Controls.Add(Me.lbToY)
        Me.P1.Controls.Add(Me.Label3)
        Me.P1.Controls.Add(Me.lbFromM)
        Me.P1.Controls.Add(Me.Label2)
        Me.P1.Controls.Add(Me.lbFromY)
        Me.P1.Controls.Add(Me.CB1)
        Me.P1.Controls.Add(Me.Label1)
        Me.P1.Location = New System.Drawing.Point(0, 26)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(712, 37)
        Me.P1.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(520, 9)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(130, 20)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = "データ数表示"
        Me.ToolTip1.SetToolTip(Me.Button2, "指定した条件でデータを表示します。")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnReRead
        '
        Me.btnReRead.Location = New System.Drawing.Point(384, 9)
        Me.btnReRead.Name = "btnReRead"
        Me.btnReRead.Size = New System.Drawing.Size(130, 20)
        Me.btnReRead.TabIndex = 22
        Me.btnReRead.Text = "表示"
        Me.ToolTip1.SetToolTip(Me.btnReRead, "指定した条件でデータを表示します。")
        Me.btnReRead.UseVisualStyleBackColor = True
        '
        'BtnMDwn
        '
        Me.BtnMDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnMDwn.Location = New System.Drawing.Point(352, 17)
        Me.BtnMDwn.Name = "BtnMDwn"
        Me.BtnMDwn.Size = New System.Drawing.Size(20, 13)
        Me.BtnMDwn.TabIndex = 20
        Me.BtnMDwn.Text = "▼"
        Me.ToolTip1.SetToolTip(Me.BtnMDwn, "表示する月をを1ヶ月下げます。")
        Me.BtnMDwn.UseVisualStyleBackColor = True
        '
        'btnMUp
        '
        Me.btnMUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMUp.Location = New System.Drawing.Point(352, 5)
        Me.btnMUp.Name = "btnMUp"
        Me.btnMUp.Size = New System.Drawing.Size(20, 13)
        Me.btnMUp.TabIndex = 18
        Me.btnMUp.Text = "▲"
        Me.ToolTip1.SetToolTip(Me.btnMUp, "表示する月をを1ヶ月上げます。")
        Me.btnMUp.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(328, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(18, 12)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "月"
        '
        'lbToM
        '
        Me.lbToM.AutoSize = True
        Me.lbToM.Location = New System.Drawing.Point(315, 12)
        Me.lbToM.Name = "lbToM"
        Me.lbToM.Size = New System.Drawing.Size(17, 12)
        Me.lbToM.TabIndex = 28
        Me.lbToM.Text = "12"
        '
        'btnYDwn
        '
        Me.btnYDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYDwn.Location = New System.Drawing.Point(289, 17)
        Me.btnYDwn.Name = "btnYDwn"
        Me.btnYDwn.Size = New System.Drawing.Size(20, 13)
        Me.btnYDwn.TabIndex = 17
        Me.btnYDwn.Text = "▼"
        Me.ToolTip1.SetToolTip(Me.btnYDwn, "表示する年を1年下げます。")
        Me.btnYDwn.UseVisualStyleBackColor = True
        '
        'btnYUp
        '
        Me.btnYUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYUp.Location = New System.Drawing.Point(289, 5)
        Me.btnYUp.Name = "btnYUp"
        Me.btnYUp.Size = New System.Drawing.Size(20, 13)
        Me.btnYUp.TabIndex = 16
        Me.btnYUp.Text = "▲"
        Me.ToolTip1.SetToolTip(Me.btnYUp, "表示する年を1年上げます。")
        Me.btnYUp.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(266, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(19, 12)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "年"
        '
        'lbToY
        '
        Me.lbToY.AutoSize = True
        Me.lbToY.Location = New System.Drawing.Point(241, 12)
        Me.lbToY.Name = "lbToY"
        Me.lbToY.Size = New System.Drawing.Size(29, 12)
        Me.lbToY.TabIndex = 26
        Me.lbToY.Text = "2010"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(205, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(30, 12)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "月～"
        '
        'lbFromM
        '
        Me.lbFromM.AutoSize = True
        Me.lbFromM.Location = New System.Drawing.Point(192, 12)
        Me.lbFromM.Name = "lbFromM"
        Me.lbFromM.Size = New System.Drawing.Size(17, 12)
        Me.lbFromM.TabIndex = 24
        Me.lbFromM.Text = "12"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(168, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(19, 12)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "年"
        '
        'lbFromY
        '
        Me.lbFromY.AutoSize = True
        Me.lbFromY.Location = New System.Drawing.Point(142, 12)
        Me.lbFromY.Name = "lbFromY"
        Me.lbFromY.Size = New System.Drawing.Size(29, 12)
        Me.lbFromY.TabIndex = 21
        Me.lbFromY.Text = "2009"
        '
        'CB1
        '
        Me.CB1.FormattingEnabled = True
        Me.CB1.Items.AddRange(New Object() {"１ヶ月分", "２ヶ月分", "３ヶ月分", "４ヶ月分", "５ヶ月分", "６ヶ月分", "７ヶ月分", "８ヶ月分", "９ヶ月分", "１０ヶ月分", "１１ヶ月分", "１年分", "２年分", "すべて"})
        Me.CB1.Location = New System.Drawing.Point(7, 8)
        Me.CB1.MaxDropDownItems = 14
        Me.CB1.Name = "CB1"
        Me.CB1.Size = New System.Drawing.Size(77, 20)
        Me.CB1.TabIndex = 15
        Me.CB1.Text = "１ヶ月分"
        Me.ToolTip1.SetToolTip(Me.CB1, "表示期間を指定します。")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(90, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(48, 14)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "表示する"
        '
        'Tab
        '
        Me.Tab.Controls.Add(Me.TP1)
        Me.Tab.Controls.Add(Me.TP2)
        Me.Tab.Controls.Add(Me.TP3)
        Me.Tab.Controls.Add(Me.TP4)
        Me.Tab.Controls.Add(Me.TP5)
        Me.Tab.Controls.Add(Me.TP6)
        Me.Tab.Controls.Add(Me.TP7)
        Me.Tab.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tab.Location = New System.Drawing.Point(0, 63)
        Me.Tab.Multiline = True
        Me.Tab.Name = "Tab"
        Me.Tab.SelectedIndex = 0
        Me.Tab.Size = New System.Drawing.Size(712, 320)
        Me.Tab.TabIndex = 2
        '
        'TP1
        '
        Me.TP1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TP1.Controls.Add(Me.PIchiran)
        Me.TP1.Controls.Add(Me.lbIchiran)
        Me.TP1.Location = New System.Drawing.Point(4, 22)
        Me.TP1.Name = "TP1"
        Me.TP1.Size = New System.Drawing.Size(704, 294)
        Me.TP1.TabIndex = 0
        Me.TP1.Text = "操作一覧"
        Me.TP1.UseVisualStyleBackColor = True
        '
        'PIchiran
        '
        Me.PIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIchiran.Controls.Add(Me.chkIUS)
        Me.PIchiran.Controls.Add(Me.chkIMS)
        Me.PIchiran.Location = New System.Drawing.Point(0, 0)
        Me.PIchiran.Name = "PIchiran"
        Me.PIchiran.Size = New System.Drawing.Size(676, 37)
        Me.PIchiran.TabIndex = 1
        '
        'chkIUS
        '
        Me.chkIUS.AutoSize = True
        Me.chkIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkIUS.Name = "chkIUS"
        Me.chkIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkIUS.TabIndex = 1
        Me.chkIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkIUS.UseVisualStyleBackColor = True
        '
        'chkIMS
        '
        Me.chkIMS.AutoSize = True
        Me.chkIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkIMS.Name = "chkIMS"
        Me.chkIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkIMS.TabIndex = 0
        Me.chkIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkIMS, "マシン別にソートしてデータを表示します。")
        Me.chkIMS.UseVisualStyleBackColor = True
        '
        'lbIchiran
        '
        Me.lbIchiran.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIchiran.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbIchiran.FormattingEnabled = True
        Me.lbIchiran.HorizontalScrollbar = True
        Me.lbIchiran.ItemHeight = 12
        Me.lbIchiran.Location = New System.Drawing.Point(0, 37)
        Me.lbIchiran.Name = "lbIchiran"
        Me.lbIchiran.Size = New System.Drawing.Size(704, 257)
        Me.lbIchiran.TabIndex = 0
        '
        'TP2
        '
        Me.TP2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TP2.Controls.Add(Me.PUIchiran)
        Me.TP2.Controls.Add(Me.lbUIchiran)
        Me.TP2.Location = New System.Drawing.Point(4, 22)
        Me.TP2.Name = "TP2"
        Me.TP2.Size = New System.Drawing.Size(704, 294)
        Me.TP2.TabIndex = 1
        Me.TP2.Text = "ユーザ別操作一覧"
        Me.TP2.UseVisualStyleBackColor = True
        '
        'PUIchiran
        '
        Me.PUIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PUIchiran.Controls.Add(Me.lblUserAssign)
        Me.PUIchiran.Controls.Add(Me.ButtonUserAssign)
        Me.PUIchiran.Controls.Add(Me.chkUIUS)
        Me.PUIchiran.Controls.Add(Me.chkUIMS)
        Me.PUIchiran.Location = New System.Drawing.Point(0, 0)
        Me.PUIchiran.Name = "PUIchiran"
        Me.PUIchiran.Size = New System.Drawing.Size(701, 37)
        Me.PUIchiran.TabIndex = 2
        '
        'lblUserAssign
        '
        Me.lblUserAssign.AutoSize = True
        Me.lblUserAssign.Location = New System.Drawing.Point(302, 11)
        Me.lblUserAssign.Name = "lblUserAssign"
        Me.lblUserAssign.Size = New System.Drawing.Size(113, 12)
        Me.lblUserAssign.TabIndex = 3
        Me.lblUserAssign.Text = "指定種別<指定先>："
        '
        'ButtonUserAssign
        '
        Me.ButtonUserAssign.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonUserAssign.Location = New System.Drawing.Point(218, 7)
        Me.ButtonUserAssign.Name = "ButtonUserAssign"
        Me.ButtonUserAssign.Size = New System.Drawing.Size(78, 23)
        Me.ButtonUserAssign.TabIndex = 2
        Me.ButtonUserAssign.Text = "ユーザ指定"
        Me.ToolTip1.SetToolTip(Me.ButtonUserAssign, "表示するユーザを別画面で指定します。")
        Me.ButtonUserAssign.UseVisualStyleBackColor = False
        '
        'chkUIUS
        '
        Me.chkUIUS.AutoSize = True
        Me.chkUIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkUIUS.Name = "chkUIUS"
        Me.chkUIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkUIUS.TabIndex = 1
        Me.chkUIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkUIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkUIUS.UseVisualStyleBackColor = True
        '
        'chkUIMS
        '
        Me.chkUIMS.AutoSize = True
        Me.chkUIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkUIMS.Name = "chkUIMS"
        Me.chkUIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkUIMS.TabIndex = 0
        Me.chkUIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkUIMS, "マシン別にソートしてデータを表示します。")
        Me.chkUIMS.UseVisualStyleBackColor = True
        '
        'lbUIchiran
        '
        Me.lbUIchiran.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbUIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbUIchiran.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbUIchiran.FormattingEnabled = True
        Me.lbUIchiran.HorizontalScrollbar = True
        Me.lbUIchiran.ItemHeight = 12
        Me.lbUIchiran.Location = New System.Drawing.Point(0, 37)
        Me.lbUIchiran.Name = "lbUIchiran"
        Me.lbUIchiran.Size = New System.Drawing.Size(704, 257)
        Me.lbUIchiran.TabIndex = 1
        '
        'TP3
        '
        Me.TP3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TP3.Controls.Add(Me.PMIchiran)
        Me.TP3.Controls.Add(Me.lbMIchiran)
        Me.TP3.Location = New System.Drawing.Point(4, 22)
        Me.TP3.Name = "TP3"
        Me.TP3.Size = New System.Drawing.Size(704, 294)
        Me.TP3.TabIndex = 2
        Me.TP3.Text = "マシン別操作一覧"
        Me.TP3.UseVisualStyleBackColor = True
        '
        'PMIchiran
        '
        Me.PMIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PMIchiran.Controls.Add(Me.lblMachineAssign)
        Me.PMIchiran.Controls.Add(Me.ButtonMachineAssign)
        Me.PMIchiran.Controls.Add(Me.chkMIUS)
        Me.PMIchiran.Controls.Add(Me.chkMIMS)
        Me.PMIchiran.Location = New System.Drawing.Point(0, 0)
        Me.PMIchiran.Name = "PMIchiran"
        Me.PMIchiran.Size = New System.Drawing.Size(701, 37)
        Me.PMIchiran.TabIndex = 3
        '
        'lblMachineAssign
        '
        Me.lblMachineAssign.AutoSize = True
        Me.lblMachineAssign.Location = New System.Drawing.Point(302, 11)
        Me.lblMachineAssign.Name = "lblMachineAssign"
        Me.lblMachineAssign.Size = New System.Drawing.Size(113, 12)
        Me.lblMachineAssign.TabIndex = 5
        Me.lblMachineAssign.Text = "指定種別<指定先>："
        '
        'ButtonMachineAssign
        '
        Me.ButtonMachineAssign.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonMachineAssign.Location = New System.Drawing.Point(218, 7)
        Me.ButtonMachineAssign.Name = "ButtonMachineAssign"
        Me.ButtonMachineAssign.Size = New System.Drawing.Size(78, 23)
        Me.ButtonMachineAssign.TabIndex = 4
        Me.ButtonMachineAssign.Text = "マシン指定"
        Me.ToolTip1.SetToolTip(Me.ButtonMachineAssign, "表示するマシンを別画面で指定します。")
        Me.ButtonMachineAssign.UseVisualStyleBackColor = False
        '
        'chkMIUS
        '
        Me.chkMIUS.AutoSize = True
        Me.chkMIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkMIUS.Name = "chkMIUS"
        Me.chkMIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkMIUS.TabIndex = 1
        Me.chkMIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkMIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkMIUS.UseVisualStyleBackColor = True
        '
        'chkMIMS
        '
        Me.chkMIMS.AutoSize = True
        Me.chkMIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkMIMS.Name = "chkMIMS"
        Me.chkMIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkMIMS.TabIndex = 0
        Me.chkMIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkMIMS, "マシン別にソートしてデータを表示します。")
        Me.chkMIMS.UseVisualStyleBackColor = True
        '
        'lbMIchiran
        '
        Me.lbMIchiran.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbMIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMIchiran.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbMIchiran.FormattingEnabled = True
        Me.lbMIchiran.HorizontalScrollbar = True
        Me.lbMIchiran.ItemHeight = 12
        Me.lbMIchiran.Location = New System.Drawing.Point(0, 37)
        Me.lbMIchiran.Name = "lbMIchiran"
        Me.lbMIchiran.Size = New System.Drawing.Size(704, 257)
        Me.lbMIchiran.TabIndex = 2
        '
        'TP4
        '
        Me.TP4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TP4.Controls.Add(Me.lbOP)
        Me.TP4.Controls.Add(Me.POP)
        Me.TP4.Location = New System.Drawing.Point(4, 22)
        Me.TP4.Name = "TP4"
        Me.TP4.Size = New System.Drawing.Size(704, 294)
        Me.TP4.TabIndex = 3
        Me.TP4.Text = "操作別一覧"
        Me.TP4.UseVisualStyleBackColor = True
        '
        'lbOP
        '
        Me.lbOP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbOP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbOP.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbOP.FormattingEnabled = True
        Me.lbOP.HorizontalScrollbar = True
        Me.lbOP.ItemHeight = 12
        Me.lbOP.Location = New System.Drawing.Point(0, 37)
        Me.lbOP.Name = "lbOP"
        Me.lbOP.Size = New System.Drawing.Size(704, 257)
        Me.lbOP.TabIndex = 4
        '
        'POP
        '
        Me.POP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.POP.Controls.Add(Me.CBOP)
        Me.POP.Controls.Add(Me.chkUOP)
        Me.POP.Controls.Add(Me.chkMOP)
        Me.POP.Location = New System.Drawing.Point(0, 0)
        Me.POP.Name = "POP"
        Me.POP.Size = New System.Drawing.Size(701, 37)
        Me.POP.TabIndex = 5
        '
        'CBOP
        '
        Me.CBOP.FormattingEnabled = True
        Me.CBOP.Items.AddRange(New Object() {"全て", "ファイル作成", "ファイル更新、上書き", "ファイル削除", "ファイル名変更", "fccWatcher終了", "fccWatcher作動監視プログラム終了", "fccWatcher Uninstall"})
        Me.CBOP.Location = New System.Drawing.Point(218, 7)
        Me.CBOP.MaxDropDownItems = 12
        Me.CBOP.Name = "CBOP"
        Me.CBOP.Size = New System.Drawing.Size(245, 20)
        Me.CBOP.TabIndex = 2
        Me.CBOP.Text = "全て"
        Me.ToolTip1.SetToolTip(Me.CBOP, "表示する操作の種別を指定します。")
        '
        'chkUOP
        '
        Me.chkUOP.AutoSize = True
        Me.chkUOP.Location = New System.Drawing.Point(112, 10)
        Me.chkUOP.Name = "chkUOP"
        Me.chkUOP.Size = New System.Drawing.Size(108, 16)
        Me.chkUOP.TabIndex = 1
        Me.chkUOP.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkUOP, "ユーザ別にソートしてデータを表示します。")
        Me.chkUOP.UseVisualStyleBackColor = True
        '
        'chkMOP
        '
        Me.chkMOP.AutoSize = True
        Me.chkMOP.Location = New System.Drawing.Point(8, 10)
        Me.chkMOP.Name = "chkMOP"
        Me.chkMOP.Size = New System.Drawing.Size(108, 16)
        Me.chkMOP.TabIndex = 0
        Me.chkMOP.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkMOP, "マシン別にソートしてデータを表示します。")
        Me.chkMOP.UseVisualStyleBackColor = True
        '
        'TP5
        '
        Me.TP5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TP5.Controls.Add(Me.POPUIchiran)
        Me.TP5.Controls.Add(Me.lbOPUIchiran)
        Me.TP5.Location = New System.Drawing.Point(4, 22)
        Me.TP5.Name = "TP5"
        Me.TP5.Size = New System.Drawing.Size(704, 294)
        Me.TP5.TabIndex = 5
        Me.TP5.Text = "ユーザ×操作別一覧"
        Me.TP5.UseVisualStyleBackColor = True
        '
        'POPUIchiran
        '
        Me.POPUIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.POPUIchiran.Controls.Add(Me.CBOPU)
        Me.POPUIchiran.Controls.Add(Me.lblOPUserAssign)
        Me.POPUIchiran.Controls.Add(Me.ButtonOPUserAssign)
        Me.POPUIchiran.Controls.Add(Me.chkOPUIUS)
        Me.POPUIchiran.Controls.Add(Me.chkOPUIMS)
        Me.POPUIchiran.Location = New System.Drawing.Point(0, 0)
        Me.POPUIchiran.Name = "POPUIchiran"
        Me.POPUIchiran.Size = New System.Drawing.Size(701, 37)
        Me.POPUIchiran.TabIndex = 4
        '
        'CBOPU
        '
        Me.CBOPU.FormattingEnabled = True
        Me.CBOPU.Items.AddRange(New Object() {"全て", "ファイル作成", "ファイル更新、上書き", "ファイル削除", "ファイル名変更", "fccWatcher終了", "fccWatcher作動監視プログラム終了", "fccWatcher Uninstall"})
        Me.CBOPU.Location = New System.Drawing.Point(218, 7)
        Me.CBOPU.MaxDropDownItems = 12
        Me.CBOPU.Name = "CBOPU"
        Me.CBOPU.Size = New System.Drawing.Size(245, 20)
        Me.CBOPU.TabIndex = 4
        Me.CBOPU.Text = "全て"
        Me.ToolTip1.SetToolTip(Me.CBOPU, "表示する操作の種別を指定します。")
        '
        'lblOPUserAssign
        '
        Me.lblOPUserAssign.AutoSize = True
        Me.lblOPUserAssign.Location = New System.Drawing.Point(555, 11)
        Me.lblOPUserAssign.Name = "lblOPUserAssign"
        Me.lblOPUserAssign.Size = New System.Drawing.Size(113, 12)
        Me.lblOPUserAssign.TabIndex = 3
        Me.lblOPUserAssign.Text = "指定種別<指定先>："
        '
        'ButtonOPUserAssign
        '
        Me.ButtonOPUserAssign.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOPUserAssign.Location = New System.Drawing.Point(470, 7)
        Me.ButtonOPUserAssign.Name = "ButtonOPUserAssign"
        Me.ButtonOPUserAssign.Size = New System.Drawing.Size(78, 23)
        Me.ButtonOPUserAssign.TabIndex = 2
        Me.ButtonOPUserAssign.Text = "ユーザ指定"
        Me.ToolTip1.SetToolTip(Me.ButtonOPUserAssign, "表示するユーザを別画面で指定します。")
        Me.ButtonOPUserAssign.UseVisualStyleBackColor = False
        '
        'chkOPUIUS
        '
        Me.chkOPUIUS.AutoSize = True
        Me.chkOPUIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkOPUIUS.Name = "chkOPUIUS"
        Me.chkOPUIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkOPUIUS.TabIndex = 1
        Me.chkOPUIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkOPUIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkOPUIUS.UseVisualStyleBackColor = True
        '
        'chkOPUIMS
        '
        Me.chkOPUIMS.AutoSize = True
        Me.chkOPUIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkOPUIMS.Name = "chkOPUIMS"
        Me.chkOPUIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkOPUIMS.TabIndex = 0
        Me.chkOPUIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkOPUIMS, "マシン別にソートしてデータを表示します。")
        Me.chkOPUIMS.UseVisualStyleBackColor = True
        '
        'lbOPUIchiran
        '
        Me.lbOPUIchiran.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbOPUIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbOPUIchiran.FormattingEnabled = True
        Me.lbOPUIchiran.HorizontalScrollbar = True
        Me.lbOPUIchiran.ItemHeight = 12
        Me.lbOPUIchiran.Location = New System.Drawing.Point(0, 37)
        Me.lbOPUIchiran.Name = "lbOPUIchiran"
        Me.lbOPUIchiran.Size = New System.Drawing.Size(704, 257)
        Me.lbOPUIchiran.TabIndex = 3
        '
        'TP6
        '
        Me.TP6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TP6.Controls.Add(Me.POPMIchiran)
        Me.TP6.Controls.Add(Me.lbOPMIchiran)
        Me.TP6.Location = New System.Drawing.Point(4, 22)
        Me.TP6.Name = "TP6"
        Me.TP6.Size = New System.Drawing.Size(704, 294)
        Me.TP6.TabIndex = 6
        Me.TP6.Text = "マシン×操作別一覧"
        Me.TP6.UseVisualStyleBackColor = True
        '
        'POPMIchiran
        '
        Me.POPMIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.POPMIchiran.Controls.Add(Me.CBOPM)
        Me.POPMIchiran.Controls.Add(Me.lblOPMachineAssign)
        Me.POPMIchiran.Controls.Add(Me.ButtonOPMachineAssign)
        Me.POPMIchiran.Controls.Add(Me.chkOPMIUS)
        Me.POPMIchiran.Controls.Add(Me.chkOPMIMS)
        Me.POPMIchiran.Location = New System.Drawing.Point(0, 0)
        Me.POPMIchiran.Name = "POPMIchiran"
        Me.POPMIchiran.Size = New System.Drawing.Size(701, 37)
        Me.POPMIchiran.TabIndex = 6
        '
        'CBOPM
        '
        Me.CBOPM.FormattingEnabled = True
        Me.CBOPM.Items.AddRange(New Object() {"全て", "ファイル作成", "ファイル更新、上書き", "ファイル削除", "ファイル名変更", "fccWatcher終了", "fccWatcher作動監視プログラム終了", "fccWatcher Uninstall"})
        Me.CBOPM.Location = New System.Drawing.Point(218, 7)
        Me.CBOPM.MaxDropDownItems = 12
        Me.CBOPM.Name = "CBOPM"
        Me.CBOPM.Size = New System.Drawing.Size(245, 20)
        Me.CBOPM.TabIndex = 4
        Me.CBOPM.Text = "全て"
        Me.ToolTip1.SetToolTip(Me.CBOPM, "表示する操作の種別を指定します。")
        '
        'lblOPMachineAssign
        '
        Me.lblOPMachineAssign.AutoSize = True
        Me.lblOPMachineAssign.Location = New System.Drawing.Point(555, 11)
        Me.lblOPMachineAssign.Name = "lblOPMachineAssign"
        Me.lblOPMachineAssign.Size = New System.Drawing.Size(113, 12)
        Me.lblOPMachineAssign.TabIndex = 3
        Me.lblOPMachineAssign.Text = "指定種別<指定先>："
        '
        'ButtonOPMachineAssign
        '
        Me.ButtonOPMachineAssign.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOPMachineAssign.Location = New System.Drawing.Point(470, 7)
        Me.ButtonOPMachineAssign.Name = "ButtonOPMachineAssign"
        Me.ButtonOPMachineAssign.Size = New System.Drawing.Size(78, 23)
        Me.ButtonOPMachineAssign.TabIndex = 2
        Me.ButtonOPMachineAssign.Text = "マシン指定"
        Me.ToolTip1.SetToolTip(Me.ButtonOPMachineAssign, "表示するマシンを別画面で指定します。")
        Me.ButtonOPMachineAssign.UseVisualStyleBackColor = False
        '
        'chkOPMIUS
        '
        Me.chkOPMIUS.AutoSize = True
        Me.chkOPMIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkOPMIUS.Name = "chkOPMIUS"
        Me.chkOPMIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkOPMIUS.TabIndex = 1
        Me.chkOPMIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkOPMIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkOPMIUS.UseVisualStyleBackColor = True
        '
        'chkOPMIMS
        '
        Me.chkOPMIMS.AutoSize = True
        Me.chkOPMIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkOPMIMS.Name = "chkOPMIMS"
        Me.chkOPMIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkOPMIMS.TabIndex = 0
        Me.chkOPMIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkOPMIMS, "マシン別にソートしてデータを表示します。")
        Me.chkOPMIMS.UseVisualStyleBackColor = True
        '
        'lbOPMIchiran
        '
        Me.lbOPMIchiran.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbOPMIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbOPMIchiran.FormattingEnabled = True
        Me.lbOPMIchiran.HorizontalScrollbar = True
        Me.lbOPMIchiran.ItemHeight = 12
        Me.lbOPMIchiran.Location = New System.Drawing.Point(0, 37)
        Me.lbOPMIchiran.Name = "lbOPMIchiran"
        Me.lbOPMIchiran.Size = New System.Drawing.Size(704, 257)
        Me.lbOPMIchiran.TabIndex = 5
        '
        'TP7
        '
        Me.TP7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TP7.Controls.Add(Me.PFile)
        Me.TP7.Controls.Add(Me.lbFile)
        Me.TP7.Location = New System.Drawing.Point(4, 22)
        Me.TP7.Name = "TP7"
        Me.TP7.Size = New System.Drawing.Size(704, 294)
        Me.TP7.TabIndex = 7
        Me.TP7.Text = "ファイル名指定"
        Me.TP7.UseVisualStyleBackColor = True
        '
        'PFile
        '
        Me.PFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PFile.Controls.Add(Me.Label7)
        Me.PFile.Controls.Add(Me.Label6)
        Me.PFile.Controls.Add(Me.txtFName)
        Me.PFile.Controls.Add(Me.chkFUS)
        Me.PFile.Controls.Add(Me.chkFMS)
        Me.PFile.Location = New System.Drawing.Point(0, 0)
        Me.PFile.Name = "PFile"
        Me.PFile.Size = New System.Drawing.Size(701, 37)
        Me.PFile.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(229, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "ファイル名に"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(493, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "を含むファイル、ディレクトリ"
        '
        'txtFName
        '
        Me.txtFName.Location = New System.Drawing.Point(306, 10)
        Me.txtFName.MaxLength = 0
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Size = New System.Drawing.Size(184, 19)
        Me.txtFName.TabIndex = 2
        '
        'chkFUS
        '
        Me.chkFUS.AutoSize = True
        Me.chkFUS.Location = New System.Drawing.Point(112, 10)
        Me.chkFUS.Name = "chkFUS"
        Me.chkFUS.Size = New System.Drawing.Size(108, 16)
        Me.chkFUS.TabIndex = 1
        Me.chkFUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkFUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkFUS.UseVisualStyleBackColor = True
        '
        'chkFMS
        '
        Me.chkFMS.AutoSize = True
        Me.chkFMS.Location = New System.Drawing.Point(8, 10)
        Me.chkFMS.Name = "chkFMS"
        Me.chkFMS.Size = New System.Drawing.Size(108, 16)
        Me.chkFMS.TabIndex = 0
        Me.chkFMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkFMS, "マシン別にソートしてデータを表示します。")
        Me.chkFMS.UseVisualStyleBackColor = True
        '
        'lbFile
        '
        Me.lbFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbFile.FormattingEnabled = True
        Me.lbFile.HorizontalScrollbar = True
        Me.lbFile.ItemHeight = 12
        Me.lbFile.Location = New System.Drawing.Point(0, 37)
        Me.lbFile.Name = "lbFile"
        Me.lbFile.Size = New System.Drawing.Size(704, 257)
        Me.lbFile.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 389)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(109, 25)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "終了"
        Me.ToolTip1.SetToolTip(Me.Button1, "プログラムを終了します。")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'OFD
        '
        Me.OFD.DefaultExt = "*.csv"
        Me.OFD.FileName = "OpenFileDialog1"
        Me.OFD.Filter = "CSVファイル(*.csv)|*.csv"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'frmConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 426)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Tab)
        Me.Controls.Add(Me.P1)
        Me.Controls.Add(Me.Menus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.Menus
        Me.Name = "frmConsole"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "File Create Checker Console"
        Me.Menus.ResumeLayout(False)
        Me.Menus.PerformLayout()
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.Tab.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        Me.PIchiran.ResumeLayout(False)
        Me.PIchiran.PerformLayout()
        Me.TP2.ResumeLayout(False)
        Me.PUIchiran.ResumeLayout(False)
        Me.PUIchiran.PerformLayout()
        Me.TP3.ResumeLayout(False)
        Me.PMIchiran.ResumeLayout(False)
        Me.PMIchiran.PerformLayout()
        Me.TP4.ResumeLayout(False)
        Me.POP.ResumeLayout(False)
        Me.POP.PerformLayout()
        Me.TP5.ResumeLayout(False)
        Me.POPUIchiran.ResumeLayout(False)
        Me.POPUIchiran.PerformLayout()
        Me.TP6.ResumeLayout(False)
        Me.POPMIchiran.ResumeLayout(False)
        Me.POPMIchiran.PerformLayout()
        Me.TP7.ResumeLayout(False)
        Me.PFile.ResumeLayout(False)
        Me.PFile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menus As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents プレビューZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 印刷PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents プリンタの設定RToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CSV出力VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ユーティリティHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemBusyo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemMember As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuUserRealName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuUserList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マシン登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMachineRealName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMachineList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemDeleteCondition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemWNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DriveSensorManagementのヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents バージョン情報AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P1 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnReRead As System.Windows.Forms.Button
    Friend WithEvents BtnMDwn As System.Windows.Forms.Button
    Friend WithEvents btnMUp As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbToM As System.Windows.Forms.Label
    Friend WithEvents btnYDwn As System.Windows.Forms.Button
    Friend WithEvents btnYUp As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbToY As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CB1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TP1 As System.Windows.Forms.TabPage
    Friend WithEvents PIchiran As System.Windows.Forms.Panel
    Friend WithEvents chkIUS As System.Windows.Forms.CheckBox
    Friend WithEvents chkIMS As System.Windows.Forms.CheckBox
    Friend WithEvents lbIchiran As System.Windows.Forms.ListBox
    Friend WithEvents TP2 As System.Windows.Forms.TabPage
    Friend WithEvents PUIchiran As System.Windows.Forms.Panel
    Friend WithEvents ButtonUserAssign As System.Windows.Forms.Button
    Friend WithEvents chkUIUS As System.Windows.Forms.CheckBox
    Friend WithEvents chkUIMS As System.Windows.Forms.CheckBox
    Friend WithEvents lbUIchiran As System.Windows.Forms.ListBox
    Friend WithEvents TP3 As System.Windows.Forms.TabPage
    Friend WithEvents PMIchiran As System.Windows.Forms.Panel
    Friend WithEvents ButtonMachineAssign As System.Windows.Forms.Button
    Friend WithEvents chkMIUS As System.Windows.Forms.CheckBox
    Friend WithEvents chkMIMS As System.Windows.Forms.CheckBox
    Friend WithEvents lbMIchiran As System.Windows.Forms.ListBox
    Friend WithEvents TP4 As System.Windows.Forms.TabPage
    Friend WithEvents lbOP As System.Windows.Forms.ListBox
    Friend WithEvents POP As System.Windows.Forms.Panel
    Friend WithEvents CBOP As System.Windows.Forms.ComboBox
    Friend WithEvents chkUOP As System.Windows.Forms.CheckBox
    Friend WithEvents chkMOP As System.Windows.Forms.CheckBox
    Friend WithEvents TP5 As System.Windows.Forms.TabPage
    Friend WithEvents POPUIchiran As System.Windows.Forms.Panel
    Friend WithEvents CBOPU As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOPUserAssign As System.Windows.Forms.Button
    Friend WithEvents chkOPUIUS As System.Windows.Forms.CheckBox
    Friend WithEvents chkOPUIMS As System.Windows.Forms.CheckBox
    Friend WithEvents lbOPUIchiran As System.Windows.Forms.ListBox
    Friend WithEvents TP6 As System.Windows.Forms.TabPage
    Friend WithEvents POPMIchiran As System.Windows.Forms.Panel
    Friend WithEvents CBOPM As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOPMachineAssign As System.Windows.Forms.Button
    Friend WithEvents chkOPMIUS As System.Windows.Forms.CheckBox
    Friend WithEvents chkOPMIMS As System.Windows.Forms.CheckBox
    Friend WithEvents lbOPMIchiran As System.Windows.Forms.ListBox
    Friend WithEvents TP7 As System.Windows.Forms.TabPage
    Friend WithEvents PFile As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFName As System.Windows.Forms.TextBox
    Friend WithEvents chkFUS As System.Windows.Forms.CheckBox
    Friend WithEvents chkFMS As System.Windows.Forms.CheckBox
    Friend WithEvents lbFile As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
#End Region
End Class
