Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.txt1 = New System.Windows.Forms.TextBox()
        Me.cmbCom = New System.Windows.Forms.ComboBox()
        Me.btRead = New System.Windows.Forms.Button()
        Me.btWrite = New System.Windows.Forms.Button()
        Me.pbar = New System.Windows.Forms.ProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WriteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WriteALLDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabCH = New System.Windows.Forms.TabPage()
        Me.chkScrSp = New System.Windows.Forms.CheckBox()
        Me.grpScrSp = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbScrSpVisible = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtScrSpName = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbScrSpType = New System.Windows.Forms.ComboBox()
        Me.cmbScrSpCode = New System.Windows.Forms.ComboBox()
        Me.cmbScrSpGrp = New System.Windows.Forms.ComboBox()
        Me.lblSeparate = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.cmbSetmodePIN = New System.Windows.Forms.ComboBox()
        Me.txtMOT = New System.Windows.Forms.TextBox()
        Me.cmbMasterPIN = New System.Windows.Forms.ComboBox()
        Me.chkSetmodePIN = New System.Windows.Forms.CheckBox()
        Me.chkMasterPIN = New System.Windows.Forms.CheckBox()
        Me.cmbMasterPINlimit = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAllch = New System.Windows.Forms.CheckBox()
        Me.dgv2 = New DPM60_win.DataGridViewPlus()
        Me.idname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtSMS3 = New System.Windows.Forms.TextBox()
        Me.txtSMS2 = New System.Windows.Forms.TextBox()
        Me.txtSMS1 = New System.Windows.Forms.TextBox()
        Me.txtSMS0 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgv = New DPM60_win.DataGridViewPlus()
        Me.chname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pow = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.uc = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.scrCode = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.scrType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.scrEx = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.skip = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.chAssign = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOpen0 = New System.Windows.Forms.TextBox()
        Me.txtOpen1 = New System.Windows.Forms.TextBox()
        Me.txtOpen2 = New System.Windows.Forms.TextBox()
        Me.txtOpen3 = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabSettings = New System.Windows.Forms.TabPage()
        Me.grpBousai = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbUplinkChime = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbDownlinkChime = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbBousaiCh = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbBousaiFunc = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbEmgSiren = New System.Windows.Forms.ComboBox()
        Me.TabBluetooth = New System.Windows.Forms.TabPage()
        Me.btDeletePairing = New System.Windows.Forms.Button()
        Me.btConnectPairing = New System.Windows.Forms.Button()
        Me.txtDebug = New System.Windows.Forms.TextBox()
        Me.btnListClear = New System.Windows.Forms.Button()
        Me.btReadPairing = New System.Windows.Forms.Button()
        Me.listPairing = New System.Windows.Forms.ListBox()
        Me.bt00 = New System.Windows.Forms.Button()
        Me.txt2 = New System.Windows.Forms.TextBox()
        Me.grpModel = New System.Windows.Forms.GroupBox()
        Me.rdoModelBU61D = New System.Windows.Forms.RadioButton()
        Me.rdoModelM61 = New System.Windows.Forms.RadioButton()
        Me.rdoModelBU71D = New System.Windows.Forms.RadioButton()
        Me.rdoModelS71 = New System.Windows.Forms.RadioButton()
        Me.rdoModelBU60D = New System.Windows.Forms.RadioButton()
        Me.rdoModelBU70D = New System.Windows.Forms.RadioButton()
        Me.rdoModelM60 = New System.Windows.Forms.RadioButton()
        Me.rdoModelS70 = New System.Windows.Forms.RadioButton()
        Me.txtDistributor = New System.Windows.Forms.TextBox()
        Me.txtDistributor2 = New System.Windows.Forms.TextBox()
        Me.btChkAll = New System.Windows.Forms.Button()
        Me.btReadPIN = New System.Windows.Forms.Button()
        Me.txtReceiptNo = New System.Windows.Forms.TextBox()
        Me.lblReceiptNo = New System.Windows.Forms.Label()
        Me.txtVer = New System.Windows.Forms.TextBox()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.btSERclear = New System.Windows.Forms.Button()
        Me.lblSER = New System.Windows.Forms.Label()
        Me.lblCSM = New System.Windows.Forms.Label()
        Me.btCSMclear = New System.Windows.Forms.Button()
        Me.txtSER = New System.Windows.Forms.TextBox()
        Me.txtCSM = New System.Windows.Forms.TextBox()
        Me.btnOpenMOT = New System.Windows.Forms.Button()
        Me.btnFlash = New System.Windows.Forms.Button()
        Me.txtFlash = New System.Windows.Forms.TextBox()
        Me.chkDrawTest = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1.SuspendLayout()
        Me.TabCH.SuspendLayout()
        Me.grpScrSp.SuspendLayout()
        CType(Me.dgv2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabSettings.SuspendLayout()
        Me.grpBousai.SuspendLayout()
        Me.TabBluetooth.SuspendLayout()
        Me.grpModel.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt1
        '
        Me.txt1.Location = New System.Drawing.Point(16, 23)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(46, 19)
        Me.txt1.TabIndex = 1
        Me.txt1.Text = "0"
        Me.txt1.Visible = False
        '
        'cmbCom
        '
        Me.cmbCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCom.FormattingEnabled = True
        Me.cmbCom.Location = New System.Drawing.Point(1107, 153)
        Me.cmbCom.Name = "cmbCom"
        Me.cmbCom.Size = New System.Drawing.Size(75, 20)
        Me.cmbCom.Sorted = True
        Me.cmbCom.TabIndex = 3
        '
        'btRead
        '
        Me.btRead.Location = New System.Drawing.Point(1107, 179)
        Me.btRead.Name = "btRead"
        Me.btRead.Size = New System.Drawing.Size(75, 52)
        Me.btRead.TabIndex = 4
        Me.btRead.Text = "無線機から設定を読み出す"
        Me.btRead.UseVisualStyleBackColor = True
        '
        'btWrite
        '
        Me.btWrite.Location = New System.Drawing.Point(1103, 500)
        Me.btWrite.Name = "btWrite"
        Me.btWrite.Size = New System.Drawing.Size(75, 23)
        Me.btWrite.TabIndex = 5
        Me.btWrite.Text = "Write ALL"
        Me.btWrite.UseVisualStyleBackColor = True
        Me.btWrite.Visible = False
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(640, 41)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(357, 23)
        Me.pbar.Step = 1
        Me.pbar.TabIndex = 12
        Me.pbar.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.WriteToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1564, 24)
        Me.MenuStrip1.TabIndex = 54
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.FileToolStripMenuItem.Text = "ファイル"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.OpenToolStripMenuItem.Text = "開く..."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.SaveToolStripMenuItem.Text = "保存..."
        '
        'WriteToolStripMenuItem
        '
        Me.WriteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WriteALLDataToolStripMenuItem})
        Me.WriteToolStripMenuItem.Name = "WriteToolStripMenuItem"
        Me.WriteToolStripMenuItem.Size = New System.Drawing.Size(98, 20)
        Me.WriteToolStripMenuItem.Text = "無線機との通信"
        '
        'WriteALLDataToolStripMenuItem
        '
        Me.WriteALLDataToolStripMenuItem.Name = "WriteALLDataToolStripMenuItem"
        Me.WriteALLDataToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.WriteALLDataToolStripMenuItem.Text = "無線機に設定を書き込む"
        '
        'TabCH
        '
        Me.TabCH.Controls.Add(Me.chkScrSp)
        Me.TabCH.Controls.Add(Me.grpScrSp)
        Me.TabCH.Controls.Add(Me.lblSeparate)
        Me.TabCH.Controls.Add(Me.ComboBox1)
        Me.TabCH.Controls.Add(Me.cmbSetmodePIN)
        Me.TabCH.Controls.Add(Me.txtMOT)
        Me.TabCH.Controls.Add(Me.cmbMasterPIN)
        Me.TabCH.Controls.Add(Me.chkSetmodePIN)
        Me.TabCH.Controls.Add(Me.chkMasterPIN)
        Me.TabCH.Controls.Add(Me.cmbMasterPINlimit)
        Me.TabCH.Controls.Add(Me.Label10)
        Me.TabCH.Controls.Add(Me.Label9)
        Me.TabCH.Controls.Add(Me.Label8)
        Me.TabCH.Controls.Add(Me.Label7)
        Me.TabCH.Controls.Add(Me.Label6)
        Me.TabCH.Controls.Add(Me.Label5)
        Me.TabCH.Controls.Add(Me.Label4)
        Me.TabCH.Controls.Add(Me.Label3)
        Me.TabCH.Controls.Add(Me.chkAllch)
        Me.TabCH.Controls.Add(Me.dgv2)
        Me.TabCH.Controls.Add(Me.txtSMS3)
        Me.TabCH.Controls.Add(Me.txtSMS2)
        Me.TabCH.Controls.Add(Me.txtSMS1)
        Me.TabCH.Controls.Add(Me.txtSMS0)
        Me.TabCH.Controls.Add(Me.Label2)
        Me.TabCH.Controls.Add(Me.dgv)
        Me.TabCH.Controls.Add(Me.Label1)
        Me.TabCH.Controls.Add(Me.txtOpen0)
        Me.TabCH.Controls.Add(Me.txtOpen1)
        Me.TabCH.Controls.Add(Me.txtOpen2)
        Me.TabCH.Controls.Add(Me.txtOpen3)
        Me.TabCH.Location = New System.Drawing.Point(4, 22)
        Me.TabCH.Name = "TabCH"
        Me.TabCH.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCH.Size = New System.Drawing.Size(1077, 692)
        Me.TabCH.TabIndex = 0
        Me.TabCH.Text = "チャンネル毎の設定／IDネーム／ショートメッセージ／オープニング画面"
        Me.TabCH.UseVisualStyleBackColor = True
        '
        'chkScrSp
        '
        Me.chkScrSp.AutoSize = True
        Me.chkScrSp.Location = New System.Drawing.Point(894, 427)
        Me.chkScrSp.Name = "chkScrSp"
        Me.chkScrSp.Size = New System.Drawing.Size(128, 16)
        Me.chkScrSp.TabIndex = 93
        Me.chkScrSp.Text = "オリジナル秘話の割当"
        Me.chkScrSp.UseVisualStyleBackColor = True
        '
        'grpScrSp
        '
        Me.grpScrSp.Controls.Add(Me.Label15)
        Me.grpScrSp.Controls.Add(Me.cmbScrSpVisible)
        Me.grpScrSp.Controls.Add(Me.Label14)
        Me.grpScrSp.Controls.Add(Me.txtScrSpName)
        Me.grpScrSp.Controls.Add(Me.Label13)
        Me.grpScrSp.Controls.Add(Me.Label12)
        Me.grpScrSp.Controls.Add(Me.Label11)
        Me.grpScrSp.Controls.Add(Me.cmbScrSpType)
        Me.grpScrSp.Controls.Add(Me.cmbScrSpCode)
        Me.grpScrSp.Controls.Add(Me.cmbScrSpGrp)
        Me.grpScrSp.Location = New System.Drawing.Point(887, 449)
        Me.grpScrSp.Name = "grpScrSp"
        Me.grpScrSp.Size = New System.Drawing.Size(161, 134)
        Me.grpScrSp.TabIndex = 92
        Me.grpScrSp.TabStop = False
        Me.grpScrSp.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(11, 101)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 98
        Me.Label15.Text = "表示"
        '
        'cmbScrSpVisible
        '
        Me.cmbScrSpVisible.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScrSpVisible.FormattingEnabled = True
        Me.cmbScrSpVisible.Items.AddRange(New Object() {"制限なし", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbScrSpVisible.Location = New System.Drawing.Point(60, 98)
        Me.cmbScrSpVisible.Name = "cmbScrSpVisible"
        Me.cmbScrSpVisible.Size = New System.Drawing.Size(84, 20)
        Me.cmbScrSpVisible.TabIndex = 97
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 127)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 96
        Me.Label14.Text = "名前"
        Me.Label14.Visible = False
        '
        'txtScrSpName
        '
        Me.txtScrSpName.Location = New System.Drawing.Point(60, 124)
        Me.txtScrSpName.MaxLength = 8
        Me.txtScrSpName.Name = "txtScrSpName"
        Me.txtScrSpName.Size = New System.Drawing.Size(84, 19)
        Me.txtScrSpName.TabIndex = 95
        Me.txtScrSpName.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 12)
        Me.Label13.TabIndex = 94
        Me.Label13.Text = "コード"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(11, 49)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 12)
        Me.Label12.TabIndex = 93
        Me.Label12.Text = "グループ"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 12)
        Me.Label11.TabIndex = 92
        Me.Label11.Text = "タイプ"
        '
        'cmbScrSpType
        '
        Me.cmbScrSpType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScrSpType.FormattingEnabled = True
        Me.cmbScrSpType.Items.AddRange(New Object() {"制限なし", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbScrSpType.Location = New System.Drawing.Point(60, 20)
        Me.cmbScrSpType.Name = "cmbScrSpType"
        Me.cmbScrSpType.Size = New System.Drawing.Size(84, 20)
        Me.cmbScrSpType.TabIndex = 89
        '
        'cmbScrSpCode
        '
        Me.cmbScrSpCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScrSpCode.FormattingEnabled = True
        Me.cmbScrSpCode.Items.AddRange(New Object() {"制限なし", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbScrSpCode.Location = New System.Drawing.Point(60, 72)
        Me.cmbScrSpCode.Name = "cmbScrSpCode"
        Me.cmbScrSpCode.Size = New System.Drawing.Size(84, 20)
        Me.cmbScrSpCode.TabIndex = 91
        '
        'cmbScrSpGrp
        '
        Me.cmbScrSpGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScrSpGrp.FormattingEnabled = True
        Me.cmbScrSpGrp.Items.AddRange(New Object() {"制限なし", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbScrSpGrp.Location = New System.Drawing.Point(60, 46)
        Me.cmbScrSpGrp.Name = "cmbScrSpGrp"
        Me.cmbScrSpGrp.Size = New System.Drawing.Size(84, 20)
        Me.cmbScrSpGrp.TabIndex = 90
        '
        'lblSeparate
        '
        Me.lblSeparate.AutoSize = True
        Me.lblSeparate.Location = New System.Drawing.Point(45, 380)
        Me.lblSeparate.Name = "lblSeparate"
        Me.lblSeparate.Size = New System.Drawing.Size(44, 12)
        Me.lblSeparate.TabIndex = 36
        Me.lblSeparate.Text = "Label11"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(20, 350)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 20)
        Me.ComboBox1.TabIndex = 35
        Me.ComboBox1.Visible = False
        '
        'cmbSetmodePIN
        '
        Me.cmbSetmodePIN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSetmodePIN.FormattingEnabled = True
        Me.cmbSetmodePIN.Items.AddRange(New Object() {"制限なし", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbSetmodePIN.Location = New System.Drawing.Point(789, 410)
        Me.cmbSetmodePIN.Name = "cmbSetmodePIN"
        Me.cmbSetmodePIN.Size = New System.Drawing.Size(84, 20)
        Me.cmbSetmodePIN.TabIndex = 34
        Me.cmbSetmodePIN.Visible = False
        '
        'txtMOT
        '
        Me.txtMOT.Location = New System.Drawing.Point(531, 6)
        Me.txtMOT.Name = "txtMOT"
        Me.txtMOT.ReadOnly = True
        Me.txtMOT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtMOT.Size = New System.Drawing.Size(540, 19)
        Me.txtMOT.TabIndex = 88
        '
        'cmbMasterPIN
        '
        Me.cmbMasterPIN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMasterPIN.FormattingEnabled = True
        Me.cmbMasterPIN.Items.AddRange(New Object() {"制限なし", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbMasterPIN.Location = New System.Drawing.Point(789, 336)
        Me.cmbMasterPIN.Name = "cmbMasterPIN"
        Me.cmbMasterPIN.Size = New System.Drawing.Size(84, 20)
        Me.cmbMasterPIN.TabIndex = 33
        Me.cmbMasterPIN.Visible = False
        '
        'chkSetmodePIN
        '
        Me.chkSetmodePIN.AutoSize = True
        Me.chkSetmodePIN.Location = New System.Drawing.Point(789, 388)
        Me.chkSetmodePIN.Name = "chkSetmodePIN"
        Me.chkSetmodePIN.Size = New System.Drawing.Size(154, 16)
        Me.chkSetmodePIN.TabIndex = 32
        Me.chkSetmodePIN.Text = "セットモードに入るためのPIN"
        Me.chkSetmodePIN.UseVisualStyleBackColor = True
        '
        'chkMasterPIN
        '
        Me.chkMasterPIN.AutoSize = True
        Me.chkMasterPIN.Location = New System.Drawing.Point(789, 314)
        Me.chkMasterPIN.Name = "chkMasterPIN"
        Me.chkMasterPIN.Size = New System.Drawing.Size(209, 16)
        Me.chkMasterPIN.TabIndex = 31
        Me.chkMasterPIN.Text = "起動PINと何回間違ったらロックされるか"
        Me.chkMasterPIN.UseVisualStyleBackColor = True
        '
        'cmbMasterPINlimit
        '
        Me.cmbMasterPINlimit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMasterPINlimit.FormattingEnabled = True
        Me.cmbMasterPINlimit.Items.AddRange(New Object() {"制限なし", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbMasterPINlimit.Location = New System.Drawing.Point(894, 336)
        Me.cmbMasterPINlimit.Name = "cmbMasterPINlimit"
        Me.cmbMasterPINlimit.Size = New System.Drawing.Size(84, 20)
        Me.cmbMasterPINlimit.TabIndex = 26
        Me.cmbMasterPINlimit.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(124, 525)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 12)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "4."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(124, 500)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 12)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "3."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(124, 475)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "2."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(124, 450)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 12)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "1."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(289, 273)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(610, 12)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "チャンネル名、個別ＩＤの名称とグループ名は全角で最大８文字、半角で最大１６文字、数字、記号を含んで混在させるこ" & _
    "とも可能"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(604, 571)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(185, 12)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "半角のみなら最大１６文字、混在も可"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(604, 554)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(187, 12)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "１行あたり、全角のみなら最大８文字、"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(141, 554)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(326, 12)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "全角半角混在可能で３２文字まで。全角も半角も１文字として計算"
        '
        'chkAllch
        '
        Me.chkAllch.AutoSize = True
        Me.chkAllch.Location = New System.Drawing.Point(291, 43)
        Me.chkAllch.Name = "chkAllch"
        Me.chkAllch.Size = New System.Drawing.Size(215, 16)
        Me.chkAllch.TabIndex = 15
        Me.chkAllch.Text = "全てのチャンネルのデータを一括変更する"
        Me.chkAllch.UseVisualStyleBackColor = True
        '
        'dgv2
        '
        Me.dgv2.AllowUserToAddRows = False
        Me.dgv2.AllowUserToDeleteRows = False
        Me.dgv2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idname})
        Me.dgv2.Location = New System.Drawing.Point(837, 65)
        Me.dgv2.Name = "dgv2"
        Me.dgv2.RowHeadersWidth = 100
        Me.dgv2.RowTemplate.Height = 21
        Me.dgv2.Size = New System.Drawing.Size(239, 190)
        Me.dgv2.TabIndex = 14
        '
        'idname
        '
        Me.idname.HeaderText = "name"
        Me.idname.Name = "idname"
        Me.idname.Width = 120
        '
        'txtSMS3
        '
        Me.txtSMS3.Location = New System.Drawing.Point(143, 522)
        Me.txtSMS3.Name = "txtSMS3"
        Me.txtSMS3.Size = New System.Drawing.Size(339, 19)
        Me.txtSMS3.TabIndex = 13
        '
        'txtSMS2
        '
        Me.txtSMS2.Location = New System.Drawing.Point(143, 497)
        Me.txtSMS2.Name = "txtSMS2"
        Me.txtSMS2.Size = New System.Drawing.Size(339, 19)
        Me.txtSMS2.TabIndex = 12
        '
        'txtSMS1
        '
        Me.txtSMS1.Location = New System.Drawing.Point(143, 472)
        Me.txtSMS1.Name = "txtSMS1"
        Me.txtSMS1.Size = New System.Drawing.Size(339, 19)
        Me.txtSMS1.TabIndex = 11
        '
        'txtSMS0
        '
        Me.txtSMS0.Location = New System.Drawing.Point(143, 447)
        Me.txtSMS0.Name = "txtSMS0"
        Me.txtSMS0.Size = New System.Drawing.Size(339, 19)
        Me.txtSMS0.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 450)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "ショートメッセージ"
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chname, Me.pow, Me.uc, Me.scrCode, Me.scrType, Me.scrEx, Me.skip, Me.chAssign})
        Me.dgv.Location = New System.Drawing.Point(32, 65)
        Me.dgv.Name = "dgv"
        Me.dgv.RowHeadersWidth = 100
        Me.dgv.RowTemplate.Height = 21
        Me.dgv.Size = New System.Drawing.Size(789, 190)
        Me.dgv.TabIndex = 0
        '
        'chname
        '
        Me.chname.HeaderText = "name"
        Me.chname.Name = "chname"
        Me.chname.Width = 120
        '
        'pow
        '
        Me.pow.HeaderText = "pow"
        Me.pow.Name = "pow"
        Me.pow.Width = 80
        '
        'uc
        '
        Me.uc.HeaderText = "uc"
        Me.uc.Name = "uc"
        Me.uc.Width = 60
        '
        'scrCode
        '
        Me.scrCode.HeaderText = "scrCode"
        Me.scrCode.Name = "scrCode"
        '
        'scrType
        '
        Me.scrType.HeaderText = "scrType"
        Me.scrType.Name = "scrType"
        '
        'scrEx
        '
        Me.scrEx.HeaderText = "scrEx"
        Me.scrEx.Name = "scrEx"
        Me.scrEx.Width = 60
        '
        'skip
        '
        Me.skip.HeaderText = "skip"
        Me.skip.Name = "skip"
        Me.skip.Width = 50
        '
        'chAssign
        '
        Me.chAssign.HeaderText = "assign"
        Me.chAssign.Name = "chAssign"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(509, 450)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "オープニング画面"
        '
        'txtOpen0
        '
        Me.txtOpen0.Location = New System.Drawing.Point(599, 447)
        Me.txtOpen0.Name = "txtOpen0"
        Me.txtOpen0.Size = New System.Drawing.Size(144, 19)
        Me.txtOpen0.TabIndex = 0
        '
        'txtOpen1
        '
        Me.txtOpen1.Location = New System.Drawing.Point(599, 472)
        Me.txtOpen1.Name = "txtOpen1"
        Me.txtOpen1.Size = New System.Drawing.Size(144, 19)
        Me.txtOpen1.TabIndex = 1
        '
        'txtOpen2
        '
        Me.txtOpen2.Location = New System.Drawing.Point(599, 497)
        Me.txtOpen2.Name = "txtOpen2"
        Me.txtOpen2.Size = New System.Drawing.Size(144, 19)
        Me.txtOpen2.TabIndex = 2
        '
        'txtOpen3
        '
        Me.txtOpen3.Location = New System.Drawing.Point(599, 522)
        Me.txtOpen3.Name = "txtOpen3"
        Me.txtOpen3.Size = New System.Drawing.Size(144, 19)
        Me.txtOpen3.TabIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabCH)
        Me.TabControl1.Controls.Add(Me.TabSettings)
        Me.TabControl1.Controls.Add(Me.TabBluetooth)
        Me.TabControl1.ItemSize = New System.Drawing.Size(58, 18)
        Me.TabControl1.Location = New System.Drawing.Point(12, 45)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1085, 718)
        Me.TabControl1.TabIndex = 11
        '
        'TabSettings
        '
        Me.TabSettings.Controls.Add(Me.grpBousai)
        Me.TabSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabSettings.Name = "TabSettings"
        Me.TabSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSettings.Size = New System.Drawing.Size(1077, 692)
        Me.TabSettings.TabIndex = 2
        Me.TabSettings.Text = "セットモード／現在のチャンネル／キーロック"
        Me.TabSettings.UseVisualStyleBackColor = True
        '
        'grpBousai
        '
        Me.grpBousai.Controls.Add(Me.Label20)
        Me.grpBousai.Controls.Add(Me.cmbUplinkChime)
        Me.grpBousai.Controls.Add(Me.Label19)
        Me.grpBousai.Controls.Add(Me.cmbDownlinkChime)
        Me.grpBousai.Controls.Add(Me.Label18)
        Me.grpBousai.Controls.Add(Me.cmbBousaiCh)
        Me.grpBousai.Controls.Add(Me.Label17)
        Me.grpBousai.Controls.Add(Me.cmbBousaiFunc)
        Me.grpBousai.Controls.Add(Me.Label16)
        Me.grpBousai.Controls.Add(Me.cmbEmgSiren)
        Me.grpBousai.Location = New System.Drawing.Point(26, 602)
        Me.grpBousai.Name = "grpBousai"
        Me.grpBousai.Size = New System.Drawing.Size(469, 67)
        Me.grpBousai.TabIndex = 109
        Me.grpBousai.TabStop = False
        Me.grpBousai.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(373, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 12)
        Me.Label20.TabIndex = 108
        Me.Label20.Text = "緊急サイレン"
        '
        'cmbUplinkChime
        '
        Me.cmbUplinkChime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUplinkChime.FormattingEnabled = True
        Me.cmbUplinkChime.Location = New System.Drawing.Point(195, 32)
        Me.cmbUplinkChime.Name = "cmbUplinkChime"
        Me.cmbUplinkChime.Size = New System.Drawing.Size(84, 20)
        Me.cmbUplinkChime.TabIndex = 99
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(283, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 12)
        Me.Label19.TabIndex = 107
        Me.Label19.Text = "下りチャイム"
        '
        'cmbDownlinkChime
        '
        Me.cmbDownlinkChime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDownlinkChime.FormattingEnabled = True
        Me.cmbDownlinkChime.Location = New System.Drawing.Point(285, 32)
        Me.cmbDownlinkChime.Name = "cmbDownlinkChime"
        Me.cmbDownlinkChime.Size = New System.Drawing.Size(84, 20)
        Me.cmbDownlinkChime.TabIndex = 101
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(193, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 12)
        Me.Label18.TabIndex = 106
        Me.Label18.Text = "上りチャイム"
        '
        'cmbBousaiCh
        '
        Me.cmbBousaiCh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBousaiCh.FormattingEnabled = True
        Me.cmbBousaiCh.Location = New System.Drawing.Point(105, 32)
        Me.cmbBousaiCh.Name = "cmbBousaiCh"
        Me.cmbBousaiCh.Size = New System.Drawing.Size(84, 20)
        Me.cmbBousaiCh.TabIndex = 97
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(103, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 12)
        Me.Label17.TabIndex = 105
        Me.Label17.Text = "放送Ch."
        '
        'cmbBousaiFunc
        '
        Me.cmbBousaiFunc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBousaiFunc.FormattingEnabled = True
        Me.cmbBousaiFunc.Location = New System.Drawing.Point(15, 32)
        Me.cmbBousaiFunc.Name = "cmbBousaiFunc"
        Me.cmbBousaiFunc.Size = New System.Drawing.Size(84, 20)
        Me.cmbBousaiFunc.TabIndex = 95
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 104
        Me.Label16.Text = "防災機能"
        '
        'cmbEmgSiren
        '
        Me.cmbEmgSiren.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmgSiren.FormattingEnabled = True
        Me.cmbEmgSiren.Location = New System.Drawing.Point(375, 32)
        Me.cmbEmgSiren.Name = "cmbEmgSiren"
        Me.cmbEmgSiren.Size = New System.Drawing.Size(84, 20)
        Me.cmbEmgSiren.TabIndex = 103
        '
        'TabBluetooth
        '
        Me.TabBluetooth.Controls.Add(Me.btDeletePairing)
        Me.TabBluetooth.Controls.Add(Me.btConnectPairing)
        Me.TabBluetooth.Controls.Add(Me.txtDebug)
        Me.TabBluetooth.Controls.Add(Me.btnListClear)
        Me.TabBluetooth.Controls.Add(Me.btReadPairing)
        Me.TabBluetooth.Controls.Add(Me.listPairing)
        Me.TabBluetooth.Location = New System.Drawing.Point(4, 22)
        Me.TabBluetooth.Name = "TabBluetooth"
        Me.TabBluetooth.Size = New System.Drawing.Size(1077, 692)
        Me.TabBluetooth.TabIndex = 3
        Me.TabBluetooth.Text = "Bluetooth"
        Me.TabBluetooth.UseVisualStyleBackColor = True
        '
        'btDeletePairing
        '
        Me.btDeletePairing.Location = New System.Drawing.Point(169, 199)
        Me.btDeletePairing.Name = "btDeletePairing"
        Me.btDeletePairing.Size = New System.Drawing.Size(120, 34)
        Me.btDeletePairing.TabIndex = 196
        Me.btDeletePairing.Text = "選択した機器を削除"
        Me.btDeletePairing.UseVisualStyleBackColor = True
        '
        'btConnectPairing
        '
        Me.btConnectPairing.Location = New System.Drawing.Point(32, 199)
        Me.btConnectPairing.Name = "btConnectPairing"
        Me.btConnectPairing.Size = New System.Drawing.Size(120, 34)
        Me.btConnectPairing.TabIndex = 195
        Me.btConnectPairing.Text = "選択した機器に接続"
        Me.btConnectPairing.UseVisualStyleBackColor = True
        '
        'txtDebug
        '
        Me.txtDebug.Location = New System.Drawing.Point(144, 249)
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.Size = New System.Drawing.Size(145, 19)
        Me.txtDebug.TabIndex = 194
        Me.txtDebug.Visible = False
        '
        'btnListClear
        '
        Me.btnListClear.Location = New System.Drawing.Point(158, 29)
        Me.btnListClear.Name = "btnListClear"
        Me.btnListClear.Size = New System.Drawing.Size(55, 34)
        Me.btnListClear.TabIndex = 193
        Me.btnListClear.Text = "クリア"
        Me.btnListClear.UseVisualStyleBackColor = True
        '
        'btReadPairing
        '
        Me.btReadPairing.Location = New System.Drawing.Point(32, 29)
        Me.btReadPairing.Name = "btReadPairing"
        Me.btReadPairing.Size = New System.Drawing.Size(120, 34)
        Me.btReadPairing.TabIndex = 192
        Me.btReadPairing.Text = "ペアリング情報取得"
        Me.btReadPairing.UseVisualStyleBackColor = True
        '
        'listPairing
        '
        Me.listPairing.FormattingEnabled = True
        Me.listPairing.HorizontalScrollbar = True
        Me.listPairing.ItemHeight = 12
        Me.listPairing.Location = New System.Drawing.Point(32, 69)
        Me.listPairing.Name = "listPairing"
        Me.listPairing.Size = New System.Drawing.Size(389, 124)
        Me.listPairing.TabIndex = 191
        '
        'bt00
        '
        Me.bt00.Location = New System.Drawing.Point(111, 20)
        Me.bt00.Name = "bt00"
        Me.bt00.Size = New System.Drawing.Size(47, 24)
        Me.bt00.TabIndex = 56
        Me.bt00.Text = "debug"
        Me.bt00.UseVisualStyleBackColor = True
        Me.bt00.Visible = False
        '
        'txt2
        '
        Me.txt2.Location = New System.Drawing.Point(70, 23)
        Me.txt2.Name = "txt2"
        Me.txt2.Size = New System.Drawing.Size(35, 19)
        Me.txt2.TabIndex = 57
        Me.txt2.Text = "0"
        Me.txt2.Visible = False
        '
        'grpModel
        '
        Me.grpModel.Controls.Add(Me.rdoModelBU61D)
        Me.grpModel.Controls.Add(Me.rdoModelM61)
        Me.grpModel.Controls.Add(Me.rdoModelBU71D)
        Me.grpModel.Controls.Add(Me.rdoModelS71)
        Me.grpModel.Controls.Add(Me.rdoModelBU60D)
        Me.grpModel.Controls.Add(Me.rdoModelBU70D)
        Me.grpModel.Controls.Add(Me.rdoModelM60)
        Me.grpModel.Controls.Add(Me.rdoModelS70)
        Me.grpModel.Location = New System.Drawing.Point(1107, 230)
        Me.grpModel.Name = "grpModel"
        Me.grpModel.Size = New System.Drawing.Size(67, 200)
        Me.grpModel.TabIndex = 58
        Me.grpModel.TabStop = False
        '
        'rdoModelBU61D
        '
        Me.rdoModelBU61D.AutoSize = True
        Me.rdoModelBU61D.Location = New System.Drawing.Point(6, 172)
        Me.rdoModelBU61D.Name = "rdoModelBU61D"
        Me.rdoModelBU61D.Size = New System.Drawing.Size(59, 16)
        Me.rdoModelBU61D.TabIndex = 7
        Me.rdoModelBU61D.Text = "BU61D"
        Me.rdoModelBU61D.UseVisualStyleBackColor = True
        '
        'rdoModelM61
        '
        Me.rdoModelM61.AutoSize = True
        Me.rdoModelM61.Location = New System.Drawing.Point(6, 84)
        Me.rdoModelM61.Name = "rdoModelM61"
        Me.rdoModelM61.Size = New System.Drawing.Size(44, 16)
        Me.rdoModelM61.TabIndex = 6
        Me.rdoModelM61.Text = "M61"
        Me.rdoModelM61.UseVisualStyleBackColor = True
        '
        'rdoModelBU71D
        '
        Me.rdoModelBU71D.AutoSize = True
        Me.rdoModelBU71D.Location = New System.Drawing.Point(6, 150)
        Me.rdoModelBU71D.Name = "rdoModelBU71D"
        Me.rdoModelBU71D.Size = New System.Drawing.Size(59, 16)
        Me.rdoModelBU71D.TabIndex = 5
        Me.rdoModelBU71D.Text = "BU71D"
        Me.rdoModelBU71D.UseVisualStyleBackColor = True
        '
        'rdoModelS71
        '
        Me.rdoModelS71.AutoSize = True
        Me.rdoModelS71.Location = New System.Drawing.Point(6, 40)
        Me.rdoModelS71.Name = "rdoModelS71"
        Me.rdoModelS71.Size = New System.Drawing.Size(42, 16)
        Me.rdoModelS71.TabIndex = 4
        Me.rdoModelS71.Text = "S71"
        Me.rdoModelS71.UseVisualStyleBackColor = True
        '
        'rdoModelBU60D
        '
        Me.rdoModelBU60D.AutoSize = True
        Me.rdoModelBU60D.Location = New System.Drawing.Point(6, 128)
        Me.rdoModelBU60D.Name = "rdoModelBU60D"
        Me.rdoModelBU60D.Size = New System.Drawing.Size(59, 16)
        Me.rdoModelBU60D.TabIndex = 3
        Me.rdoModelBU60D.Text = "BU60D"
        Me.rdoModelBU60D.UseVisualStyleBackColor = True
        '
        'rdoModelBU70D
        '
        Me.rdoModelBU70D.AutoSize = True
        Me.rdoModelBU70D.Location = New System.Drawing.Point(6, 106)
        Me.rdoModelBU70D.Name = "rdoModelBU70D"
        Me.rdoModelBU70D.Size = New System.Drawing.Size(59, 16)
        Me.rdoModelBU70D.TabIndex = 2
        Me.rdoModelBU70D.Text = "BU70D"
        Me.rdoModelBU70D.UseVisualStyleBackColor = True
        '
        'rdoModelM60
        '
        Me.rdoModelM60.AutoSize = True
        Me.rdoModelM60.Location = New System.Drawing.Point(6, 62)
        Me.rdoModelM60.Name = "rdoModelM60"
        Me.rdoModelM60.Size = New System.Drawing.Size(44, 16)
        Me.rdoModelM60.TabIndex = 1
        Me.rdoModelM60.Text = "M60"
        Me.rdoModelM60.UseVisualStyleBackColor = True
        '
        'rdoModelS70
        '
        Me.rdoModelS70.AutoSize = True
        Me.rdoModelS70.Location = New System.Drawing.Point(6, 18)
        Me.rdoModelS70.Name = "rdoModelS70"
        Me.rdoModelS70.Size = New System.Drawing.Size(42, 16)
        Me.rdoModelS70.TabIndex = 0
        Me.rdoModelS70.Text = "S70"
        Me.rdoModelS70.UseVisualStyleBackColor = True
        '
        'txtDistributor
        '
        Me.txtDistributor.Enabled = False
        Me.txtDistributor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDistributor.Location = New System.Drawing.Point(164, 23)
        Me.txtDistributor.Name = "txtDistributor"
        Me.txtDistributor.Size = New System.Drawing.Size(118, 19)
        Me.txtDistributor.TabIndex = 59
        Me.txtDistributor.Text = "------"
        '
        'txtDistributor2
        '
        Me.txtDistributor2.Enabled = False
        Me.txtDistributor2.Location = New System.Drawing.Point(1062, 4)
        Me.txtDistributor2.Name = "txtDistributor2"
        Me.txtDistributor2.Size = New System.Drawing.Size(118, 19)
        Me.txtDistributor2.TabIndex = 60
        '
        'btChkAll
        '
        Me.btChkAll.Location = New System.Drawing.Point(1102, 440)
        Me.btChkAll.Name = "btChkAll"
        Me.btChkAll.Size = New System.Drawing.Size(70, 24)
        Me.btChkAll.TabIndex = 61
        Me.btChkAll.Text = "チェック一括"
        Me.btChkAll.UseVisualStyleBackColor = True
        '
        'btReadPIN
        '
        Me.btReadPIN.Location = New System.Drawing.Point(1103, 470)
        Me.btReadPIN.Name = "btReadPIN"
        Me.btReadPIN.Size = New System.Drawing.Size(64, 24)
        Me.btReadPIN.TabIndex = 62
        Me.btReadPIN.Text = "Read PIN"
        Me.btReadPIN.UseVisualStyleBackColor = True
        '
        'txtReceiptNo
        '
        Me.txtReceiptNo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtReceiptNo.Location = New System.Drawing.Point(258, 1)
        Me.txtReceiptNo.Name = "txtReceiptNo"
        Me.txtReceiptNo.Size = New System.Drawing.Size(140, 26)
        Me.txtReceiptNo.TabIndex = 87
        '
        'lblReceiptNo
        '
        Me.lblReceiptNo.AutoSize = True
        Me.lblReceiptNo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReceiptNo.Location = New System.Drawing.Point(183, 3)
        Me.lblReceiptNo.Name = "lblReceiptNo"
        Me.lblReceiptNo.Size = New System.Drawing.Size(78, 19)
        Me.lblReceiptNo.TabIndex = 86
        Me.lblReceiptNo.Text = "受付No."
        '
        'txtVer
        '
        Me.txtVer.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtVer.Location = New System.Drawing.Point(910, 1)
        Me.txtVer.Name = "txtVer"
        Me.txtVer.Size = New System.Drawing.Size(146, 26)
        Me.txtVer.TabIndex = 85
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVer.Location = New System.Drawing.Point(851, 3)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(53, 19)
        Me.lblVer.TabIndex = 84
        Me.lblVer.Text = "Firm."
        '
        'btSERclear
        '
        Me.btSERclear.Location = New System.Drawing.Point(569, 2)
        Me.btSERclear.Name = "btSERclear"
        Me.btSERclear.Size = New System.Drawing.Size(41, 24)
        Me.btSERclear.TabIndex = 83
        Me.btSERclear.Text = "CLR"
        Me.btSERclear.UseVisualStyleBackColor = True
        '
        'lblSER
        '
        Me.lblSER.AutoSize = True
        Me.lblSER.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSER.Location = New System.Drawing.Point(404, 3)
        Me.lblSER.Name = "lblSER"
        Me.lblSER.Size = New System.Drawing.Size(45, 19)
        Me.lblSER.TabIndex = 82
        Me.lblSER.Text = "Ser."
        '
        'lblCSM
        '
        Me.lblCSM.AutoSize = True
        Me.lblCSM.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCSM.Location = New System.Drawing.Point(624, 3)
        Me.lblCSM.Name = "lblCSM"
        Me.lblCSM.Size = New System.Drawing.Size(50, 19)
        Me.lblCSM.TabIndex = 81
        Me.lblCSM.Text = "CSM"
        '
        'btCSMclear
        '
        Me.btCSMclear.Location = New System.Drawing.Point(796, 2)
        Me.btCSMclear.Name = "btCSMclear"
        Me.btCSMclear.Size = New System.Drawing.Size(41, 24)
        Me.btCSMclear.TabIndex = 80
        Me.btCSMclear.Text = "CLR"
        Me.btCSMclear.UseVisualStyleBackColor = True
        '
        'txtSER
        '
        Me.txtSER.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSER.Location = New System.Drawing.Point(455, 1)
        Me.txtSER.Name = "txtSER"
        Me.txtSER.Size = New System.Drawing.Size(108, 26)
        Me.txtSER.TabIndex = 79
        '
        'txtCSM
        '
        Me.txtCSM.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCSM.Location = New System.Drawing.Point(680, 1)
        Me.txtCSM.Name = "txtCSM"
        Me.txtCSM.Size = New System.Drawing.Size(110, 26)
        Me.txtCSM.TabIndex = 78
        '
        'btnOpenMOT
        '
        Me.btnOpenMOT.Location = New System.Drawing.Point(1107, 67)
        Me.btnOpenMOT.Name = "btnOpenMOT"
        Me.btnOpenMOT.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenMOT.TabIndex = 89
        Me.btnOpenMOT.Text = "mot file"
        Me.btnOpenMOT.UseVisualStyleBackColor = True
        '
        'btnFlash
        '
        Me.btnFlash.Enabled = False
        Me.btnFlash.Location = New System.Drawing.Point(1107, 96)
        Me.btnFlash.Name = "btnFlash"
        Me.btnFlash.Size = New System.Drawing.Size(75, 23)
        Me.btnFlash.TabIndex = 90
        Me.btnFlash.Text = "RX113"
        Me.btnFlash.UseVisualStyleBackColor = True
        '
        'txtFlash
        '
        Me.txtFlash.Location = New System.Drawing.Point(1107, 125)
        Me.txtFlash.Name = "txtFlash"
        Me.txtFlash.ReadOnly = True
        Me.txtFlash.Size = New System.Drawing.Size(73, 19)
        Me.txtFlash.TabIndex = 91
        '
        'chkDrawTest
        '
        Me.chkDrawTest.AutoSize = True
        Me.chkDrawTest.Location = New System.Drawing.Point(1104, 546)
        Me.chkDrawTest.Name = "chkDrawTest"
        Me.chkDrawTest.Size = New System.Drawing.Size(74, 16)
        Me.chkDrawTest.TabIndex = 92
        Me.chkDrawTest.Text = "描画テスト"
        Me.chkDrawTest.UseVisualStyleBackColor = True
        Me.chkDrawTest.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1564, 775)
        Me.Controls.Add(Me.chkDrawTest)
        Me.Controls.Add(Me.txtFlash)
        Me.Controls.Add(Me.btnFlash)
        Me.Controls.Add(Me.btnOpenMOT)
        Me.Controls.Add(Me.txtReceiptNo)
        Me.Controls.Add(Me.lblReceiptNo)
        Me.Controls.Add(Me.txtVer)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.btSERclear)
        Me.Controls.Add(Me.lblSER)
        Me.Controls.Add(Me.lblCSM)
        Me.Controls.Add(Me.btCSMclear)
        Me.Controls.Add(Me.txtSER)
        Me.Controls.Add(Me.txtCSM)
        Me.Controls.Add(Me.btReadPIN)
        Me.Controls.Add(Me.btChkAll)
        Me.Controls.Add(Me.txtDistributor2)
        Me.Controls.Add(Me.txtDistributor)
        Me.Controls.Add(Me.grpModel)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.bt00)
        Me.Controls.Add(Me.btWrite)
        Me.Controls.Add(Me.pbar)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btRead)
        Me.Controls.Add(Me.cmbCom)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "DJ-DPS70"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabCH.ResumeLayout(False)
        Me.TabCH.PerformLayout()
        Me.grpScrSp.ResumeLayout(False)
        Me.grpScrSp.PerformLayout()
        CType(Me.dgv2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabSettings.ResumeLayout(False)
        Me.grpBousai.ResumeLayout(False)
        Me.grpBousai.PerformLayout()
        Me.TabBluetooth.ResumeLayout(False)
        Me.TabBluetooth.PerformLayout()
        Me.grpModel.ResumeLayout(False)
        Me.grpModel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
