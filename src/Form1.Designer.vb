Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.ウィンドウWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTopMost = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョンVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョンVToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.メーカーHPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblDirStatus = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.lstDir = New System.Windows.Forms.CheckedListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button10 = New System.Windows.Forms.Button
        Me.cmdDirBkNow = New System.Windows.Forms.Button
        Me.cmdSetKo = New System.Windows.Forms.Button
        Me.txtKobetuDir = New System.Windows.Forms.TextBox
        Me.txtDir = New System.Windows.Forms.TextBox
        Me.rdoKobetu = New System.Windows.Forms.RadioButton
        Me.cmdSetD = New System.Windows.Forms.Button
        Me.txtAllDir = New System.Windows.Forms.TextBox
        Me.lblSave = New System.Windows.Forms.Label
        Me.rdoAllD = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblFileStatus = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.lstFile = New System.Windows.Forms.CheckedListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button11 = New System.Windows.Forms.Button
        Me.cmdFileBkNow = New System.Windows.Forms.Button
        Me.cmdFBkKo = New System.Windows.Forms.Button
        Me.txtFKoSavaPath = New System.Windows.Forms.TextBox
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.rdoFSavko = New System.Windows.Forms.RadioButton
        Me.cmdFBkAll = New System.Windows.Forms.Button
        Me.txtFAllSavaPath = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.rdoFSavAll = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.lblMailStatus = New System.Windows.Forms.Label
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdOEbKNow = New System.Windows.Forms.Button
        Me.cmdOutlookBkDir = New System.Windows.Forms.Button
        Me.txtOutlookBkDir = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtReadPath = New System.Windows.Forms.TextBox
        Me.chkLst = New System.Windows.Forms.CheckedListBox
        Me.rdoOutlookSel = New System.Windows.Forms.RadioButton
        Me.rdoOutlookAll = New System.Windows.Forms.RadioButton
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.lblFavStatus = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.cmdIEBkNow = New System.Windows.Forms.Button
        Me.cmdIeBkDir = New System.Windows.Forms.Button
        Me.txtIeBkDir = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkIeBk = New System.Windows.Forms.CheckBox
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.ウィンドウWToolStripMenuItem, Me.バージョンVToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(678, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnd})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルToolStripMenuItem.Text = "ファイル(&F)"
        '
        'mnuEnd
        '
        Me.mnuEnd.Image = CType(resources.GetObject("mnuEnd.Image"), System.Drawing.Image)
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(109, 22)
        Me.mnuEnd.Text = "終了(&X)"
        Me.mnuEnd.ToolTipText = "Life シリーズ 武蔵を終了します"
        '
        'ウィンドウWToolStripMenuItem
        '
        Me.ウィンドウWToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTopMost})
        Me.ウィンドウWToolStripMenuItem.Name = "ウィンドウWToolStripMenuItem"
        Me.ウィンドウWToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.ウィンドウWToolStripMenuItem.Text = "ウィンドウ(&W)"
        '
        'mnuTopMost
        '
        Me.mnuTopMost.Name = "mnuTopMost"
        Me.mnuTopMost.Size = New System.Drawing.Size(176, 22)
        Me.mnuTopMost.Text = "常に最前面に表示(&A)"
        Me.mnuTopMost.ToolTipText = "Life シリーズ 武蔵を最前面に表示します"
        '
        'バージョンVToolStripMenuItem
        '
        Me.バージョンVToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョンVToolStripMenuItem1, Me.ヘルプHToolStripMenuItem, Me.メーカーHPToolStripMenuItem})
        Me.バージョンVToolStripMenuItem.Name = "バージョンVToolStripMenuItem"
        Me.バージョンVToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.バージョンVToolStripMenuItem.Text = "バージョン(&V)"
        '
        'バージョンVToolStripMenuItem1
        '
        Me.バージョンVToolStripMenuItem1.Name = "バージョンVToolStripMenuItem1"
        Me.バージョンVToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.バージョンVToolStripMenuItem1.Text = "バージョン(&V)"
        Me.バージョンVToolStripMenuItem1.ToolTipText = "バージョン情報を表示します"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        Me.ヘルプHToolStripMenuItem.ToolTipText = "Life シリーズ 武蔵のヘルプを表示します"
        '
        'メーカーHPToolStripMenuItem
        '
        Me.メーカーHPToolStripMenuItem.Name = "メーカーHPToolStripMenuItem"
        Me.メーカーHPToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.メーカーHPToolStripMenuItem.Text = "メーカーHP"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator1, Me.ToolStripButton4, Me.ToolStripSeparator2, Me.ToolStripComboBox1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(678, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.ToolTipText = "ﾃﾞｨﾚｸﾄﾘまたはﾌｧｲﾙを追加します"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.ToolTipText = "一覧からﾃﾞｨﾚｸﾄﾘまたはﾌｧｲﾙを削除します"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.ToolTipText = "設定情報を保存します"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.ToolTipText = "すべての設定情報を保存します"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.AutoSize = False
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"サブフォルダも対象とする", "サブフォルダを対象としない"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(150, 20)
        Me.ToolStripComboBox1.ToolTipText = "サブディレクトリもバックアップ対象にするか指定します"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 49)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(678, 343)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.lblDirStatus)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(670, 318)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = pTAB1_TEXT
        Me.TabPage1.ToolTipText = "バックアップをバックアップします"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblDirStatus
        '
        Me.lblDirStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDirStatus.Location = New System.Drawing.Point(23, 302)
        Me.lblDirStatus.Name = "lblDirStatus"
        Me.lblDirStatus.Size = New System.Drawing.Size(625, 13)
        Me.lblDirStatus.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.lstDir)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(25, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(623, 293)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(551, 9)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(66, 21)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "全解除"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(484, 9)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(66, 21)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "全選択"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lstDir
        '
        Me.lstDir.AllowDrop = True
        Me.lstDir.BackColor = System.Drawing.Color.Black
        Me.lstDir.ForeColor = System.Drawing.Color.White
        Me.lstDir.FormattingEnabled = True
        Me.lstDir.Location = New System.Drawing.Point(9, 32)
        Me.lstDir.Name = "lstDir"
        Me.lstDir.Size = New System.Drawing.Size(608, 116)
        Me.lstDir.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.cmdDirBkNow)
        Me.Panel1.Controls.Add(Me.cmdSetKo)
        Me.Panel1.Controls.Add(Me.txtKobetuDir)
        Me.Panel1.Controls.Add(Me.txtDir)
        Me.Panel1.Controls.Add(Me.rdoKobetu)
        Me.Panel1.Controls.Add(Me.cmdSetD)
        Me.Panel1.Controls.Add(Me.txtAllDir)
        Me.Panel1.Controls.Add(Me.lblSave)
        Me.Panel1.Controls.Add(Me.rdoAllD)
        Me.Panel1.Location = New System.Drawing.Point(9, 138)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 144)
        Me.Panel1.TabIndex = 8
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.GhostWhite
        Me.Button10.Location = New System.Drawing.Point(317, 41)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(150, 22)
        Me.Button10.TabIndex = 3
        Me.Button10.Text = "バックアップをキャンセルする"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'cmdDirBkNow
        '
        Me.cmdDirBkNow.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdDirBkNow.Location = New System.Drawing.Point(472, 41)
        Me.cmdDirBkNow.Name = "cmdDirBkNow"
        Me.cmdDirBkNow.Size = New System.Drawing.Size(128, 22)
        Me.cmdDirBkNow.TabIndex = 4
        Me.cmdDirBkNow.Text = "バックアップ開始"
        Me.cmdDirBkNow.UseVisualStyleBackColor = False
        '
        'cmdSetKo
        '
        Me.cmdSetKo.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdSetKo.Location = New System.Drawing.Point(565, 111)
        Me.cmdSetKo.Name = "cmdSetKo"
        Me.cmdSetKo.Size = New System.Drawing.Size(36, 21)
        Me.cmdSetKo.TabIndex = 8
        Me.cmdSetKo.Text = " "
        Me.cmdSetKo.UseVisualStyleBackColor = False
        '
        'txtKobetuDir
        '
        Me.txtKobetuDir.Location = New System.Drawing.Point(3, 112)
        Me.txtKobetuDir.Name = "txtKobetuDir"
        Me.txtKobetuDir.ReadOnly = True
        Me.txtKobetuDir.Size = New System.Drawing.Size(556, 19)
        Me.txtKobetuDir.TabIndex = 14
        Me.txtKobetuDir.TabStop = False
        Me.txtKobetuDir.Text = " "
        '
        'txtDir
        '
        Me.txtDir.Location = New System.Drawing.Point(5, 10)
        Me.txtDir.Name = "txtDir"
        Me.txtDir.ReadOnly = True
        Me.txtDir.Size = New System.Drawing.Size(595, 19)
        Me.txtDir.TabIndex = 13
        Me.txtDir.TabStop = False
        '
        'rdoKobetu
        '
        Me.rdoKobetu.AutoSize = True
        Me.rdoKobetu.Location = New System.Drawing.Point(5, 94)
        Me.rdoKobetu.Name = "rdoKobetu"
        Me.rdoKobetu.Size = New System.Drawing.Size(225, 16)
        Me.rdoKobetu.TabIndex = 7
        Me.rdoKobetu.Text = "バックアップする単位に保存場所を指定する"
        Me.rdoKobetu.UseVisualStyleBackColor = True
        '
        'cmdSetD
        '
        Me.cmdSetD.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdSetD.Location = New System.Drawing.Point(565, 68)
        Me.cmdSetD.Name = "cmdSetD"
        Me.cmdSetD.Size = New System.Drawing.Size(36, 21)
        Me.cmdSetD.TabIndex = 6
        Me.cmdSetD.Text = " "
        Me.cmdSetD.UseVisualStyleBackColor = False
        '
        'txtAllDir
        '
        Me.txtAllDir.Location = New System.Drawing.Point(3, 69)
        Me.txtAllDir.Name = "txtAllDir"
        Me.txtAllDir.ReadOnly = True
        Me.txtAllDir.Size = New System.Drawing.Size(556, 19)
        Me.txtAllDir.TabIndex = 10
        Me.txtAllDir.TabStop = False
        Me.txtAllDir.Text = " "
        '
        'lblSave
        '
        Me.lblSave.AutoSize = True
        Me.lblSave.ForeColor = System.Drawing.Color.Blue
        Me.lblSave.Location = New System.Drawing.Point(3, 38)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(65, 12)
        Me.lblSave.TabIndex = 9
        Me.lblSave.Text = "保存先指定"
        '
        'rdoAllD
        '
        Me.rdoAllD.AutoSize = True
        Me.rdoAllD.Checked = True
        Me.rdoAllD.Location = New System.Drawing.Point(5, 53)
        Me.rdoAllD.Name = "rdoAllD"
        Me.rdoAllD.Size = New System.Drawing.Size(172, 16)
        Me.rdoAllD.TabIndex = 5
        Me.rdoAllD.TabStop = True
        Me.rdoAllD.Text = "全バックアップを同じ場所に保存"
        Me.rdoAllD.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(336, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "バックアップするディレクトリ [バックアップするものにチェックを付けてください]"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.lblFileStatus)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(670, 318)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = pTAB2_TEXT
        Me.TabPage2.ToolTipText = "ファイルをバックアップします"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblFileStatus
        '
        Me.lblFileStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFileStatus.Location = New System.Drawing.Point(22, 301)
        Me.lblFileStatus.Name = "lblFileStatus"
        Me.lblFileStatus.Size = New System.Drawing.Size(625, 13)
        Me.lblFileStatus.TabIndex = 5
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.Button7)
        Me.GroupBox4.Controls.Add(Me.lstFile)
        Me.GroupBox4.Controls.Add(Me.Panel2)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(24, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(625, 293)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(549, 8)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(66, 21)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "全解除"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(482, 8)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(66, 21)
        Me.Button7.TabIndex = 0
        Me.Button7.Text = "全選択"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'lstFile
        '
        Me.lstFile.AllowDrop = True
        Me.lstFile.BackColor = System.Drawing.Color.Black
        Me.lstFile.ForeColor = System.Drawing.Color.White
        Me.lstFile.FormattingEnabled = True
        Me.lstFile.Location = New System.Drawing.Point(6, 31)
        Me.lstFile.Name = "lstFile"
        Me.lstFile.Size = New System.Drawing.Size(609, 116)
        Me.lstFile.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Button11)
        Me.Panel2.Controls.Add(Me.cmdFileBkNow)
        Me.Panel2.Controls.Add(Me.cmdFBkKo)
        Me.Panel2.Controls.Add(Me.txtFKoSavaPath)
        Me.Panel2.Controls.Add(Me.txtFile)
        Me.Panel2.Controls.Add(Me.rdoFSavko)
        Me.Panel2.Controls.Add(Me.cmdFBkAll)
        Me.Panel2.Controls.Add(Me.txtFAllSavaPath)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.rdoFSavAll)
        Me.Panel2.Location = New System.Drawing.Point(7, 147)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(608, 135)
        Me.Panel2.TabIndex = 9
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.GhostWhite
        Me.Button11.ForeColor = System.Drawing.Color.Black
        Me.Button11.Location = New System.Drawing.Point(320, 30)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(150, 24)
        Me.Button11.TabIndex = 3
        Me.Button11.Text = "バックアップをキャンセルする"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'cmdFileBkNow
        '
        Me.cmdFileBkNow.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdFileBkNow.ForeColor = System.Drawing.Color.Black
        Me.cmdFileBkNow.Location = New System.Drawing.Point(476, 30)
        Me.cmdFileBkNow.Name = "cmdFileBkNow"
        Me.cmdFileBkNow.Size = New System.Drawing.Size(125, 24)
        Me.cmdFileBkNow.TabIndex = 4
        Me.cmdFileBkNow.Text = "バックアップ開始"
        Me.cmdFileBkNow.UseVisualStyleBackColor = False
        '
        'cmdFBkKo
        '
        Me.cmdFBkKo.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdFBkKo.Location = New System.Drawing.Point(565, 103)
        Me.cmdFBkKo.Name = "cmdFBkKo"
        Me.cmdFBkKo.Size = New System.Drawing.Size(36, 21)
        Me.cmdFBkKo.TabIndex = 8
        Me.cmdFBkKo.Text = " "
        Me.cmdFBkKo.UseVisualStyleBackColor = False
        '
        'txtFKoSavaPath
        '
        Me.txtFKoSavaPath.Location = New System.Drawing.Point(3, 104)
        Me.txtFKoSavaPath.Name = "txtFKoSavaPath"
        Me.txtFKoSavaPath.ReadOnly = True
        Me.txtFKoSavaPath.Size = New System.Drawing.Size(556, 19)
        Me.txtFKoSavaPath.TabIndex = 14
        Me.txtFKoSavaPath.TabStop = False
        Me.txtFKoSavaPath.Text = " "
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(5, 2)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(595, 19)
        Me.txtFile.TabIndex = 13
        Me.txtFile.TabStop = False
        '
        'rdoFSavko
        '
        Me.rdoFSavko.AutoSize = True
        Me.rdoFSavko.Location = New System.Drawing.Point(5, 86)
        Me.rdoFSavko.Name = "rdoFSavko"
        Me.rdoFSavko.Size = New System.Drawing.Size(225, 16)
        Me.rdoFSavko.TabIndex = 7
        Me.rdoFSavko.Text = "バックアップする単位に保存場所を指定する"
        Me.rdoFSavko.UseVisualStyleBackColor = True
        '
        'cmdFBkAll
        '
        Me.cmdFBkAll.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdFBkAll.Location = New System.Drawing.Point(565, 60)
        Me.cmdFBkAll.Name = "cmdFBkAll"
        Me.cmdFBkAll.Size = New System.Drawing.Size(36, 21)
        Me.cmdFBkAll.TabIndex = 6
        Me.cmdFBkAll.Text = " "
        Me.cmdFBkAll.UseVisualStyleBackColor = False
        '
        'txtFAllSavaPath
        '
        Me.txtFAllSavaPath.Location = New System.Drawing.Point(3, 61)
        Me.txtFAllSavaPath.Name = "txtFAllSavaPath"
        Me.txtFAllSavaPath.ReadOnly = True
        Me.txtFAllSavaPath.Size = New System.Drawing.Size(556, 19)
        Me.txtFAllSavaPath.TabIndex = 10
        Me.txtFAllSavaPath.TabStop = False
        Me.txtFAllSavaPath.Text = " "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(3, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "保存先指定"
        '
        'rdoFSavAll
        '
        Me.rdoFSavAll.AutoSize = True
        Me.rdoFSavAll.Checked = True
        Me.rdoFSavAll.Location = New System.Drawing.Point(5, 45)
        Me.rdoFSavAll.Name = "rdoFSavAll"
        Me.rdoFSavAll.Size = New System.Drawing.Size(172, 16)
        Me.rdoFSavAll.TabIndex = 5
        Me.rdoFSavAll.TabStop = True
        Me.rdoFSavAll.Text = "全バックアップを同じ場所に保存"
        Me.rdoFSavAll.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(6, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(321, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "バックアップするファイル [バックアップするものにチェックを付けてください]"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.lblMailStatus)
        Me.TabPage4.Controls.Add(Me.Button12)
        Me.TabPage4.Controls.Add(Me.Button9)
        Me.TabPage4.Controls.Add(Me.Button8)
        Me.TabPage4.Controls.Add(Me.Button1)
        Me.TabPage4.Controls.Add(Me.cmdOEbKNow)
        Me.TabPage4.Controls.Add(Me.cmdOutlookBkDir)
        Me.TabPage4.Controls.Add(Me.txtOutlookBkDir)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.txtReadPath)
        Me.TabPage4.Controls.Add(Me.chkLst)
        Me.TabPage4.Controls.Add(Me.rdoOutlookSel)
        Me.TabPage4.Controls.Add(Me.rdoOutlookAll)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(670, 318)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = pTAB4_TEXT
        Me.TabPage4.ToolTipText = "メールデータ(Outlook Express)のバックアップをします"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lblMailStatus
        '
        Me.lblMailStatus.BackColor = System.Drawing.Color.GhostWhite
        Me.lblMailStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblMailStatus.ForeColor = System.Drawing.Color.Red
        Me.lblMailStatus.Location = New System.Drawing.Point(0, 301)
        Me.lblMailStatus.Name = "lblMailStatus"
        Me.lblMailStatus.Size = New System.Drawing.Size(670, 17)
        Me.lblMailStatus.TabIndex = 27
        Me.lblMailStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.GhostWhite
        Me.Button12.Location = New System.Drawing.Point(507, 96)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(96, 21)
        Me.Button12.TabIndex = 26
        Me.Button12.Text = "保存先を開く"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(306, 139)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(61, 25)
        Me.Button9.TabIndex = 4
        Me.Button9.Text = "全解除"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(306, 112)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(61, 25)
        Me.Button8.TabIndex = 3
        Me.Button8.Text = "全選択"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.GhostWhite
        Me.Button1.Location = New System.Drawing.Point(592, 259)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 21)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = "開く"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cmdOEbKNow
        '
        Me.cmdOEbKNow.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdOEbKNow.Location = New System.Drawing.Point(533, 176)
        Me.cmdOEbKNow.Name = "cmdOEbKNow"
        Me.cmdOEbKNow.Size = New System.Drawing.Size(112, 24)
        Me.cmdOEbKNow.TabIndex = 6
        Me.cmdOEbKNow.Text = "バックアップ開始"
        Me.cmdOEbKNow.UseVisualStyleBackColor = False
        '
        'cmdOutlookBkDir
        '
        Me.cmdOutlookBkDir.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdOutlookBkDir.Location = New System.Drawing.Point(609, 95)
        Me.cmdOutlookBkDir.Name = "cmdOutlookBkDir"
        Me.cmdOutlookBkDir.Size = New System.Drawing.Size(36, 21)
        Me.cmdOutlookBkDir.TabIndex = 5
        Me.cmdOutlookBkDir.Text = " "
        Me.cmdOutlookBkDir.UseVisualStyleBackColor = False
        '
        'txtOutlookBkDir
        '
        Me.txtOutlookBkDir.Location = New System.Drawing.Point(306, 73)
        Me.txtOutlookBkDir.Name = "txtOutlookBkDir"
        Me.txtOutlookBkDir.ReadOnly = True
        Me.txtOutlookBkDir.Size = New System.Drawing.Size(339, 19)
        Me.txtOutlookBkDir.TabIndex = 22
        Me.txtOutlookBkDir.TabStop = False
        Me.txtOutlookBkDir.Text = " "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(306, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "保存先指定"
        '
        'txtReadPath
        '
        Me.txtReadPath.Location = New System.Drawing.Point(39, 236)
        Me.txtReadPath.Name = "txtReadPath"
        Me.txtReadPath.ReadOnly = True
        Me.txtReadPath.Size = New System.Drawing.Size(606, 19)
        Me.txtReadPath.TabIndex = 8
        Me.txtReadPath.TabStop = False
        '
        'chkLst
        '
        Me.chkLst.BackColor = System.Drawing.Color.Black
        Me.chkLst.ForeColor = System.Drawing.Color.White
        Me.chkLst.FormattingEnabled = True
        Me.chkLst.Location = New System.Drawing.Point(39, 58)
        Me.chkLst.Name = "chkLst"
        Me.chkLst.Size = New System.Drawing.Size(261, 172)
        Me.chkLst.TabIndex = 2
        '
        'rdoOutlookSel
        '
        Me.rdoOutlookSel.AutoSize = True
        Me.rdoOutlookSel.Location = New System.Drawing.Point(24, 36)
        Me.rdoOutlookSel.Name = "rdoOutlookSel"
        Me.rdoOutlookSel.Size = New System.Drawing.Size(159, 16)
        Me.rdoOutlookSel.TabIndex = 1
        Me.rdoOutlookSel.Text = "バックアップファイルを指定する"
        Me.rdoOutlookSel.UseVisualStyleBackColor = True
        '
        'rdoOutlookAll
        '
        Me.rdoOutlookAll.AutoSize = True
        Me.rdoOutlookAll.Checked = True
        Me.rdoOutlookAll.Location = New System.Drawing.Point(24, 14)
        Me.rdoOutlookAll.Name = "rdoOutlookAll"
        Me.rdoOutlookAll.Size = New System.Drawing.Size(111, 16)
        Me.rdoOutlookAll.TabIndex = 0
        Me.rdoOutlookAll.TabStop = True
        Me.rdoOutlookAll.Text = "すべてをバックアップ"
        Me.rdoOutlookAll.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.lblFavStatus)
        Me.TabPage5.Controls.Add(Me.Button5)
        Me.TabPage5.Controls.Add(Me.Button13)
        Me.TabPage5.Controls.Add(Me.cmdIEBkNow)
        Me.TabPage5.Controls.Add(Me.cmdIeBkDir)
        Me.TabPage5.Controls.Add(Me.txtIeBkDir)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.chkIeBk)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(670, 318)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = pTAB5_TEXT
        Me.TabPage5.ToolTipText = "IEのお気に入りをバックアップします"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'lblFavStatus
        '
        Me.lblFavStatus.BackColor = System.Drawing.Color.GhostWhite
        Me.lblFavStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFavStatus.ForeColor = System.Drawing.Color.Red
        Me.lblFavStatus.Location = New System.Drawing.Point(0, 301)
        Me.lblFavStatus.Name = "lblFavStatus"
        Me.lblFavStatus.Size = New System.Drawing.Size(670, 17)
        Me.lblFavStatus.TabIndex = 30
        Me.lblFavStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.GhostWhite
        Me.Button5.Location = New System.Drawing.Point(374, 68)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 21)
        Me.Button5.TabIndex = 29
        Me.Button5.Text = "保存先を開く"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.GhostWhite
        Me.Button13.Location = New System.Drawing.Point(27, 68)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(139, 21)
        Me.Button13.TabIndex = 26
        Me.Button13.Text = "お気に入りフォルダを開く"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'cmdIEBkNow
        '
        Me.cmdIEBkNow.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdIEBkNow.Location = New System.Drawing.Point(470, 68)
        Me.cmdIEBkNow.Name = "cmdIEBkNow"
        Me.cmdIEBkNow.Size = New System.Drawing.Size(136, 21)
        Me.cmdIEBkNow.TabIndex = 1
        Me.cmdIEBkNow.Text = "バックアップ開始"
        Me.cmdIEBkNow.UseVisualStyleBackColor = False
        '
        'cmdIeBkDir
        '
        Me.cmdIeBkDir.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdIeBkDir.Location = New System.Drawing.Point(612, 32)
        Me.cmdIeBkDir.Name = "cmdIeBkDir"
        Me.cmdIeBkDir.Size = New System.Drawing.Size(36, 21)
        Me.cmdIeBkDir.TabIndex = 2
        Me.cmdIeBkDir.Text = " "
        Me.cmdIeBkDir.UseVisualStyleBackColor = False
        '
        'txtIeBkDir
        '
        Me.txtIeBkDir.Location = New System.Drawing.Point(27, 33)
        Me.txtIeBkDir.Name = "txtIeBkDir"
        Me.txtIeBkDir.ReadOnly = True
        Me.txtIeBkDir.Size = New System.Drawing.Size(579, 19)
        Me.txtIeBkDir.TabIndex = 25
        Me.txtIeBkDir.TabStop = False
        Me.txtIeBkDir.Text = " "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(27, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "保存先指定"
        '
        'chkIeBk
        '
        Me.chkIeBk.AutoSize = True
        Me.chkIeBk.Location = New System.Drawing.Point(39, 140)
        Me.chkIeBk.Name = "chkIeBk"
        Me.chkIeBk.Size = New System.Drawing.Size(173, 16)
        Me.chkIeBk.TabIndex = 0
        Me.chkIeBk.TabStop = False
        Me.chkIeBk.Text = "IEのお気に入りをバックアップする"
        Me.chkIeBk.UseVisualStyleBackColor = True
        Me.chkIeBk.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(678, 392)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Life シリーズ 武蔵"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
