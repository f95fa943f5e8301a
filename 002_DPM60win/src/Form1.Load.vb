' Form1's load-time setup builds the text tables behind the channel and setting dropdowns, loads
' the default and minimal hex configuration blocks for the S70 and M60 models, creates the
' settings controls in code, lays out the window and shows or hides features from the distributor
' text. While it builds, blSkipChangedModel stays True. Before PutControls and RefreshControls
' run, the working strSys* variables hold the S70 set, to match the S70 button checked by default.
' Then the flag is cleared and the checked model button is toggled to fire its change event, and
' the dropdowns are filled before ExpandSettings, ExpandDisReset and ExpandDisEntSet run.
' PutControls places the first five settings on TabCH and the rest on TabSettings, and InitChData
' resets one channel string before ExpandCh.
Imports System.IO.Ports 'System.IO.Ports.SerialPortのネームスペースをインポート
Imports System.Windows.Forms.ControlBindingsCollection
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '起動時処理
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim port As String
        Dim i, j, k, l, m, n As Integer

        'Model選択ラジオボタンを初期化する
        txtDistributor.Text = DISTRIBUTER_NAME
        ' Set before any radio button changes so that checking S70 below happens while the startup
        ' flag is raised; it is cleared only after the settings controls exist.
        blSkipChangedModel = True
        blModelChangedOnceDone = False
        rdoModelS70.Checked = True
        rdoModelBU70D.Visible = False
        rdoModelBU71D.Visible = False
        rdoModelBU60D.Visible = False
        rdoModelBU61D.Visible = False
        grpModel.Visible = True
        grpModel.Height = 112
        ' Visible buttons stack from top 40, 22 pixels apart; if S71 and M61 are visible and every
        ' BU button is hidden, S71 sits at 40, M60 at 62 and M61 at 84.
        Dim nextTop As Integer = 40
        If rdoModelS71.Visible Then
            rdoModelS71.Top = nextTop
            nextTop = nextTop + 22
        End If
        rdoModelM60.Top = nextTop
        nextTop = nextTop + 22
        If rdoModelM61.Visible Then
            rdoModelM61.Top = nextTop
            nextTop = nextTop + 22
        End If
        If rdoModelBU70D.Visible Then
            rdoModelBU70D.Top = nextTop
            nextTop = nextTop + 22
        End If
        If rdoModelBU71D.Visible Then
            rdoModelBU71D.Top = nextTop
            nextTop = nextTop + 22
        End If
        If rdoModelBU60D.Visible Then
            rdoModelBU60D.Top = nextTop
            nextTop = nextTop + 22
        End If
        If rdoModelBU61D.Visible Then
            rdoModelBU61D.Top = nextTop
            nextTop = nextTop + 22
        End If

        'DTMF(Uart) コード
        strScrCode(0) = "オフ"
        ' 32768 entries, so the index equals the code number: index 42 shows "00042" and index 0
        ' shows off.
        For i = 1 To 32767
            strScrCode(i) = Format(i, "00000")
        Next
        'Uart コード
        strUC(0) = "オフ"
        ' Index equals the UART code for 1 to 511, for example 7 gives "007".
        For i = 1 To 511
            strUC(i) = Format(i, "000")
        Next
        strPow(0) = "受信のみ"
        strPow(1) = "1W"
        strPow(2) = "2W"
        strPow(3) = "5W"
        '///////////////SCRAMBLE TYPE(arScrType)
        strScrType(0) = "標準秘話"
        ' Index 0 is standard scramble and 1 to 15 are the enhanced types; index 3 shows "強化秘話03".
        For i = 1 To 15
            strScrType(i) = "強化秘話" + Format(i, "00")
        Next
        'SCRAMBLE EXTRA NUMBER(arScrEx)
        For i = 0 To 49
            ' Shown numbers are one above the index, so index 0 shows "01" and index 49 shows
            ' "50".
            strScrEx(i) = Format(i + 1, "00")
        Next
        'Skip(arSkip)
        strSkip(0) = "オフ"
        strSkip(1) = "オン"
        'CH ID
        For i = 0 To 29
            strChNumberDP(i) = "CH" + Format(i + 1, "00")
        Next
        ' Overwrites the generic "CH15" written by the loop above, so it must come after that
        ' loop.
        strChNumberDP(14) = "呼出15"
        ' Indices 30 to 34 become S1 to S5; index 32 gives 32 + 1 - 30 = 3, so "上空S3".
        For i = 30 To 34
            strChNumberDP(i) = "上空S" + Format(i + 1 - 30, "0")
        Next
        '自動車用
        For i = 0 To 64
            strChNumberBU(i) = "CH" + Format(i + 1, "00")
        Next

        ' Gathers the four designer text boxes into arrays so other code can reach them by index.
        ReDim txtSMS(4)
        ReDim txtOpen(4)
        txtSMS(0) = txtSMS0
        txtSMS(1) = txtSMS1
        txtSMS(2) = txtSMS2
        txtSMS(3) = txtSMS3
        txtOpen(0) = txtOpen0
        txtOpen(1) = txtOpen1
        txtOpen(2) = txtOpen2
        txtOpen(3) = txtOpen3
        Me.Height = 515

        'COMMコンボボックス初期化　USB接続の機器があればポートを指定する
        For Each port In My.Computer.Ports.SerialPortNames
            cmbCom.Items.Add(port)
        Next
        If cmbCom.Items.Count > 0 Then cmbCom.SelectedIndex = 0
        ' Tries to select the saved port name after the first port is preselected; if no ports
        ' exist, SelectedItem stays Nothing and sio.COMM gets Nothing.
        cmbCom.SelectedItem = My.Settings.comm
        sio.COMM = cmbCom.SelectedItem

        '********S70*****************************
        strSysS70 = "A5020608010300000001001400000309010001010000000306000600000003010000000102050000000105008905000001010105070000010000000001000000"
        strSys1S70 = "A50000100020000000000101040000010400000101000000000000010404000414000000000001010A000000000000000100090000000101010205083A0600FF"
        strSys2S70 = "A502050000FF000000000002000005000000010100040000000000FF050004010000000001000000000000050517170117000200005D5D5D0A00000008000101"
        strLisS70 = "A500003C070100051E0100001E000000000000040103030000020102FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        ' Each full block joins the four parts in the order system, system 1, system 2, list; the
        ' M60 and minimal sets below follow the same order.
        strSysAllS70 = strSysS70 + strSys1S70 + strSys2S70 + strLisS70
        strSys22S70 = "5AA5010000000000E40CFF032C013200F40100002C010100000064000002"

        '********M60*****************************
        strSysM60 = "A502010801040000000100140000030901000105000000030C000C00000003010000000102050000000105008909000001010105070000010000000001000000"
        strSys1M60 = "A5000015002A000000000101040000010400000101000000000000010404000414000000000001010A000000000000000100090000000101010205083A0600FF"
        strSys2M60 = "A502050000FF000000000002000205000000010100040000000000FF000004010000000001000000000000050517170117000200005D5D5D0A00000008000101"
        strLisM60 = "A500003C070100061E0100001E000000000000040103030000020102FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        strSysAllM60 = strSysM60 + strSys1M60 + strSys2M60 + strLisM60
        strSys22M60 = "5AA5010000000000E40CFF032C013200F40100002C010100000064000002"
        '****************************************************************

        '********S70簡易*****************************
        strSysMinS70 = "00000001000000000001000000000000010000000000000000000000000000000000000101010000000005000905000001010100000000000000000000000000"
        strSys1MinS70 = "000000000000000000000101010000000100000101000000000000000000000114000000000001000000000000000000000000000000000000010101010000FF"
        strSys2MinS70 = "00000000000000000000000000000000000001010002000000000001000002000000000000000000000000000000000001000000000000000000000001000101"
        strLisMinS70 = "00000000030000010000000000000000000000010001010000020102FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        strMinAllS70 = strSysMinS70 + strSys1MinS70 + strSys2MinS70 + strLisMinS70
        '****************************************************************

        '********M60簡易*****************************
        strSysMinM60 = "00000101000000000001000000000001010000000000000000000000000000000000000101010000000005000909000001010100000000000000000000000000"
        strSys1MinM60 = "000000000000000000000101010000000100000101000000000000000000000114000000000001000000000000000000000000000000000000010101010000FF"
        strSys2MinM60 = "00000000000000000000000000010000000001010002000000000001000002000000000000000000000000000000000001000000000000000000000001000101"
        strLisMinM60 = "00000000030000010000000000000000000000010001010000020102FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        strMinAllM60 = strSysMinM60 + strSys1MinM60 + strSys2MinM60 + strLisMinM60
        '****************************************************************

        'MasterPIN初期化
        strDisReset = "00"
        'SetmodePIN初期化
        strDisEntSet = "00"
        ' The working copies take the S70 values to match the S70 button checked above, so the
        ' control setup that follows starts from S70 data.
        strSys = strSysS70
        strSys1 = strSys1S70
        strSys2 = strSys2S70
        strLis = strLisS70
        strSysAll = strSysAllS70
        strSys22 = strSys22S70
        strSysMin = strSysMinS70
        strSys1Min = strSys1MinS70
        strSys2Min = strSys2MinS70
        strLisMin = strLisMinS70
        strMinAll = strMinAllS70

        '設定パラメータ(cmbSettings)のコントロール配置と初期化
        PutControls()
        ' The handler can be attached only after PutControls has created cmbSettings(0); only this
        ' first combo gets cmb_Changed here.
        AddHandler Me.cmbSettings(0).SelectedIndexChanged, New System.EventHandler(AddressOf cmb_Changed)
        RefreshControls()

        'MasterPINコンボボックスを初期化する
        InitSetmodeCombobox()

        '特殊使用(Startup中であることを示すフラグ)
        blSkipChangedModel = False

        '画面レイアウト初期化
        If rdoModelBU70D.Checked Then
            ' Unchecking and rechecking the selected button raises CheckedChanged twice; during
            ' startup only one model button is checked, so only one of these blocks runs.
            rdoModelBU70D.Checked = False
            rdoModelBU70D.Checked = True
        End If
        If rdoModelBU60D.Checked Then
            rdoModelBU60D.Checked = False
            rdoModelBU60D.Checked = True
        End If
        If rdoModelBU71D.Checked Then
            rdoModelBU71D.Checked = False
            rdoModelBU71D.Checked = True
        End If
        If rdoModelS70.Checked Then
            rdoModelS70.Checked = False
            rdoModelS70.Checked = True
        End If
        If rdoModelM60.Checked Then
            rdoModelM60.Checked = False
            rdoModelM60.Checked = True
        End If
        If rdoModelM61.Checked Then
            rdoModelM61.Checked = False
            rdoModelM61.Checked = True
        End If
        If rdoModelBU61D.Checked Then
            rdoModelBU61D.Checked = False
            rdoModelBU61D.Checked = True
        End If

        If rdoModelS71.Checked Then
            rdoModelS71.Checked = False
            rdoModelS71.Checked = True
        End If
        '送信出力
        pow.Items.AddRange(strPow)
        'UART
        uc.Items.AddRange(strUC)
        '秘話番号(DTMF)
        scrCode.Items.AddRange(strScrCode)
        '秘話種類
        scrType.Items.AddRange(strScrType)
        '秘話追加番号
        scrEx.Items.AddRange(strScrEx)
        'スキップ
        skip.Items.AddRange(strSkip)
        'チャンネルの割り当て設定
        For Each assign As String In arChAssign
            chAssign.Items.Add(assign)
        Next

        'デリミタを展開
        ExpandSettings()
        ExpandDisReset()
        ExpandDisEntSet()

        dgv.TopLeftHeaderCell.Value = "CH"
        dgv.RowHeadersWidth = 100
        dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        '掲示板設定グリッドビューの作成と初期化
        For i = 1 To 210
            dgv2.Rows.Add()
            If i <= 200 Then
                dgv2.Rows(i - 1).HeaderCell.Value = Format(i, "000")
            Else
                dgv2.Rows(i - 1).HeaderCell.Value = ("GRP" + Format(i - 200, "00"))
            End If
        Next
        dgv2.TopLeftHeaderCell.Value = "ID"
        dgv2.RowHeadersWidth = 100
        dgv2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv2.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        'コントロールの配置と座標設定
        TabControl1.Width = 1085
        TabControl1.Height = 620
        ' Side controls sit 10 pixels right of the tab control; the form is 120 pixels wider than
        ' the tab, so 1085 gives 1205.
        btChkAll.Left = TabControl1.Left + TabControl1.Width + 10
        cmbCom.Left = TabControl1.Left + TabControl1.Width + 10
        cmbCom.Top = 153
        btRead.Left = cmbCom.Left
        btRead.Top = 179
        btWrite.Left = cmbCom.Left
        btWrite.Top = btChkAll.Top + (30 * 2)
        grpModel.Left = cmbCom.Left
        grpModel.Top = 230
        Me.Width = TabControl1.Width + 120
        Me.Height = 715
        ' The progress bar ends 100 pixels short of the tab control's right edge, whatever its
        ' left offset is.
        pbar.Width = TabControl1.Width - (pbar.Left - TabControl1.Left) - 100

        '最初に表示されるSettingsタブを設定
        TabControl1.SelectedIndex = 0

        'SMS初期値
        txtSMS0.Text = "了解しました　　　　　　　　　　　　　　　　　　　　　　　　　　" '32
        txtSMS1.Text = "連絡ください　　　　　　　　　　　　　　　　　　　　　　　　　　" '32
        txtSMS2.Text = "出発します　　　　　　　　　　　　　　　　　　　　　　　　　　　" '32
        txtSMS3.Text = "到着しました　　　　　　　　　　　　　　　　　　　　　　　　　　" '32

        TITLE_FILE_NAME = ""
        SetTitleBar()
        cmbMasterPIN.Items.Clear()
        cmbSetmodePIN.Items.Clear()
        ' Item index equals the PIN value, so index 0 is "0000" and index 1234 is "1234".
        For j = 0 To 9999
            cmbMasterPIN.Items.Add(Format(j, "0000"))
            cmbSetmodePIN.Items.Add(Format(j, "0000"))
        Next
        cmbMasterPINlimit.Items.Clear()
        cmbMasterPINlimit.Items.Add("制限なし")
        ' Index 0 means no limit and indices 1 to 9 match the retry count, for example index 3
        ' shows "3回".
        For k = 1 To 9
            cmbMasterPINlimit.Items.Add(CStr(k) + "回")
        Next
        cmbMasterPINlimit.SelectedIndex = 0
        cmbMasterPIN.SelectedIndex = 0
        cmbSetmodePIN.SelectedIndex = 0
        '///////////////掲示板ドロップ 16 - 31
        cmbScrSpType.Items.Clear()
        ' Index plus 16 gives the type, so index 0 is "16" and index 15 is "31".
        For l = 16 To 31
            cmbScrSpType.Items.Add(Format(l, "00"))
        Next
        '//////////////グループ ID 001 - 511
        cmbScrSpGrp.Items.Clear()
        ' Index plus one gives the group number; index 0 is "001" and index 510 is "511".
        For m = 1 To 511
            cmbScrSpGrp.Items.Add(Format(m, "000"))
        Next
        '//////////////コード ID 01 - 50
        cmbScrSpCode.Items.Clear()
        For n = 1 To 50
            cmbScrSpCode.Items.Add(Format(n, "00"))
        Next
        cmbScrSpVisible.Items.Clear()
        Dim visible_list() As String = {"オフ", "オン"}
        Dim str As String
        For Each str In visible_list
            cmbScrSpVisible.Items.Add(str)
        Next
        cmbScrSpType.SelectedIndex = 0
        cmbScrSpGrp.SelectedIndex = 0
        cmbScrSpCode.SelectedIndex = 0
        cmbScrSpVisible.SelectedIndex = 0
        'テキストボックス位置
        txtDistributor.Left = 1062
        txtDistributor.Top = 4
        txtDistributor2.Left = 1062
        txtDistributor2.Top = 29
        txtDistributor2.Top = 4
        strHideSetmode = ""
        ' Builds a string of 256 "F" characters, one character per loop pass.
        While Len(strHideSetmode) < 256
            strHideSetmode = strHideSetmode + "F"
        End While

        '特定販売店向けコントロール配置
        If Regex.IsMatch(txtDistributor.Text, "^\*(bralera)?富山") Then
            SetToyamaControl(True)
        Else
            SetToyamaControl(False)
        End If

        '読込Pinボタンは邪魔なので,設定されたユーザでしか表示しない
        btReadPIN.Left = TabControl1.Left + TabControl1.Width + 10
        btReadPIN.Top = btChkAll.Top + (15 * 2)
        ' The read-PIN button is shown only when the distributor text starts with "*俺".
        If Regex.IsMatch(txtDistributor.Text, "^\*俺") Then
            btReadPIN.Visible = True
        Else
            btReadPIN.Visible = False
        End If

        '特定販売店向けcmbScrSpの設定
        If Regex.IsMatch(txtDistributor.Text, "^\*(俺|田中|鈴木|サービス|ALサービス)") Then
            chkScrSp.Visible = True
            chkScrSp.Enabled = True
            grpScrSp.Enabled = True
        End If

        '特定販売店向けFWバージョンを表示
        If Regex.IsMatch(txtDistributor.Text, "^\*(俺|田中|鈴木|サービス|ALサービス)") Then
            txtVer.Visible = True
        End If
        TITLE_FILE_NAME = ""
        SetTitleBar()

        ' When any BU model button is visible, a blank distributor name ends startup with an error
        ' box and a close request.
        If rdoModelBU70D.Visible OrElse rdoModelBU60D.Visible OrElse rdoModelBU71D.Visible OrElse rdoModelBU61D.Visible Then
            If txtDistributor.Text = "" Then
                MessageBox.Show("起動できません", "ERROR")
                Me.Close()
            End If
        End If

        ' Only an exact match of the whole text hides the read, write and port controls, leaving
        ' the tool for editing settings.
        If Regex.IsMatch(txtDistributor.Text, "^データ作成ツール$") Then
            WriteToolStripMenuItem.Visible = False
            btRead.Visible = False
            cmbCom.Visible = False
        End If

        ' When the check passes, the tab and the form both grow by 100 pixels so the extra group
        ' fits.
        If CheckBousaiExpandPC() = True Then
            TabControl1.Height = TabControl1.Height + 100
            Me.Height = Me.Height + 100
            grpBousai.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' One switch shows or hides the serial number, version, receipt, firmware file and flash
    ''' controls together, and sets both the visibility and the enabled state of the scramble
    ''' option.
    ''' </summary>
    Private Sub SetToyamaControl(ByVal val As Boolean)
        lblCSM.Visible = val
        lblSER.Visible = val
        lblVer.Visible = val
        lblReceiptNo.Visible = val
        txtCSM.Visible = val
        txtSER.Visible = val
        txtVer.Visible = val
        txtReceiptNo.Visible = val
        btCSMclear.Visible = val
        btSERclear.Visible = val

        btnOpenMOT.Visible = val
        txtMOT.Visible = val
        btnFlash.Visible = val
        txtFlash.Visible = val

        chkScrSp.Visible = val
        chkScrSp.Enabled = val
        grpScrSp.Enabled = val
    End Sub

    Private Sub dgv_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgv.CellPainting
    End Sub

    '指定されたChをデフォルト値にする
    Private Sub InitChData(ByVal ch As Integer)
        ' Every channel starts from the same 64-character hex default string.
        strCh(ch) = "A500030000000000000000000000000000000000000000000000000000000000"
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then

        Else
            ' For non-BU models, Mid replaces characters 5 and 6, the third hex byte, with "00" on
            ' channels 31 and above; BU models keep the default string unchanged.
            If ch >= 31 Then Mid(strCh(ch), 5, 2) = "00"
        End If

        ' Called after the string is set, so ExpandCh works from the new default.
        ExpandCh(ch)
    End Sub

    '設定パラメータ(cmbSettings)のコントロール配置と初期化
    Private Sub PutControls()
        ' cmbSettings, chkSettings and lblSettings are indexed up to arSettingsLabel.Length - 1,
        ' so each must have at least that many slots.
        Dim i As Integer
        ' The first five settings go on TabCH in one row; x is 20 + 130 × i, so i 3 lands at 410,
        ' with the checkbox at top 330, the label at 335 and the combo at 350.
        For i = 0 To 4
            cmbSettings(i) = New ComboBox
            chkSettings(i) = New CheckBox
            lblSettings(i) = New Label
            With chkSettings(i)
                .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Text = arSettingsLabel(i)
                .Size = New Size(120, 20)
                .Location = New Point(20 + (.Size.Width + 10) * (i Mod 8), 330 + (i \ 8 * 50))
                .TabStop = False
                .Checked = True
            End With
            With lblSettings(i)
                .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Text = arSettingsLabel(i)
                .Size = New Size(120, 20)
                .Location = New Point(20 + (.Size.Width + 10) * (i Mod 8), 335 + (i \ 8 * 50))
                .TabStop = False
            End With
            With cmbSettings(i)
                .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Size = New Size(120, 20)
                .Text = ""
                .Location = New Point(20 + (.Size.Width + 10) * (i Mod 8), 350 + (i \ 8 * 50))
                .TabStop = False
                .DropDownStyle = ComboBoxStyle.DropDownList
            End With
            TabCH.Controls.Add(cmbSettings(i))
            TabCH.Controls.Add(chkSettings(i))
            TabCH.Controls.Add(lblSettings(i))
        Next

        'DPM60
        For i = 5 To arSettingsLabel.Length - 1
            cmbSettings(i) = New ComboBox
            chkSettings(i) = New CheckBox
            lblSettings(i) = New Label
            With chkSettings(i)
                .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Text = arSettingsLabel(i)
                .Size = New Size(120, 20)
                If i < arSettingsLabel.Length - 1 - 2 Then
                    ' Eight per row, 130 pixels apart; for example, i 13 gives (13 - 5) = 8, so
                    ' column 0 of row 1 at x 20, y 15 + SETMODE_CONTROL_LAYOUT_PARAM.
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 5) Mod 8), 15 + (((i - 5) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM))    'DPM60
                Else
                    ' The last three checkboxes are placed by i - 8 at top 35; i 13 would
                    ' give column 5 at y 35.
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 8) Mod 8), 35 + (((i - 8) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM))
                End If
                .TabStop = False
                .Checked = True
            End With
            ' Only entries below Length - 6 get a positioned combo and label; the last six keep
            ' default-constructed controls, which are still added to the tab below.
            If i < arSettingsLabel.Length - 1 - 5 Then
                With cmbSettings(i)
                    .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Size = New Size(120, 20)
                    .Text = ""
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 5) Mod 8), 35 + (((i - 5) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM))
                    .TabStop = False
                    .DropDownStyle = ComboBoxStyle.DropDownList
                End With

                With lblSettings(i)
                    .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Text = arSettingsLabel(i)
                    .Size = New Size(120, 20)
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 5) Mod 8), 15 + (((i - 5) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM) + 5)    'DPM60
                    .TabStop = False
                End With
            End If
            ' Each index adds its combo, label and checkbox to TabSettings, including controls
            ' left unconfigured above.
            TabSettings.Controls.Add(cmbSettings(i))
            TabSettings.Controls.Add(lblSettings(i))
            TabSettings.Controls.Add(chkSettings(i))
        Next
    End Sub
End Class
