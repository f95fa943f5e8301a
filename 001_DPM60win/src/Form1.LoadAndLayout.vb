' Sets up the main form on load and lays it out again whenever the radio model changes. Form1_Load
' fills the lookup string arrays behind the drop-down lists and loads each model's default setting
' blocks as hex text. It then builds the settings controls at runtime and places them, and shows
' or hides controls by testing the distributor text against patterns. blSkipChangedModel holds
' ModelChanged back until every control exists. After that, toggling the checked radio runs
' ModelChanged once the controls are built. ModelChanged saves the current choices into the
' setting strings with the Make* methods, rebuilds the grid and lists for the new model, and shows
' the strings again with the Expand* methods.
Imports System.IO.Ports
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters. Lookup arrays and default strings come first, then PutControls
    ''' and RefreshControls, and the model radios are toggled only after blSkipChangedModel is
    ''' cleared, so ModelChanged acts on controls that already exist.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim port As String
        Dim i As Integer

        ' Every Regex.IsMatch test later in this method reads this text, so it has to be set
        ' before them.
        txtDistributor.Text = DISTRIBUTER_NAME

        ' Checking the default radio next raises CheckedChanged. With this flag set, ModelChanged
        ' leaves at once, which matters because cmbSettings is only filled later by PutControls.
        blSkipChangedModel = True

        'デフォルトモデル
        rdoModelS70.Checked = True
        rdoModelBU70D.Visible = False     'BU-70D－UHF
        rdoModelBU60D.Visible = False     'BU-60D－VHF
        grpModel.Visible = True

        grpModel.Height = 90

        ' Index 0 of each lookup array is the "off" entry, so a list's SelectedIndex equals its
        ' numeric value; for example, index 123 shows "00123".
        strScrCode(0) = "オフ"
        For i = 1 To 32767
            strScrCode(i) = Format$(i, "00000")
        Next i

        strUC(0) = "オフ"
        ' Unit codes 1 to 511 show as three digits, for example 7 becomes "007".
        For i = 1 To 511
            strUC(i) = Format$(i, "000")
        Next i

        ' Index 0 is receive only and indices 1 to 3 are the output levels, so a stored power
        ' value is used directly as the list index.
        strPow(0) = "受信のみ"
        strPow(1) = "1W"
        strPow(2) = "2W"
        strPow(3) = "5W"

        strScrType(0) = "標準秘話"
        ' i = 1 to 15 gives "強化秘話01" to "強化秘話15", and index 0 is the standard type.
        For i = 1 To 15
            strScrType(i) = "強化秘話" + Format$(i, "00")
        Next i

        ' Unlike the arrays above, this one has no "off" entry: index 0 shows "01" and index 49
        ' shows "50", so the shown number is the index plus one.
        For i = 0 To 49
            strScrEx(i) = Format$(i + 1, "00")
        Next i

        strSkip(0) = "オフ"
        strSkip(1) = "オン"

        ' These are the 35 channel row labels for the non-BU models. Index 14 (row 15) is then
        ' renamed, and indices 30 to 34 become 上空S1 to 上空S5; for example, i = 30 gives 30 + 1 - 30
        ' = 1. RefreshControls greys out cells on exactly these rows.
        For i = 0 To 29
            strChNumberDP(i) = "CH" & Format$(i + 1, "00")
        Next i
        strChNumberDP(14) = "呼出15"
        For i = 30 To 34
            strChNumberDP(i) = "上空S" & Format$(i + 1 - 30, "0")
        Next i

        ' BU models use 65 plain labels, CH01 to CH65, with no renamed rows.
        For i = 0 To 64
            strChNumberBU(i) = "CH" & Format$(i + 1, "00")

        Next i
        ' The SMS and open text boxes are put into arrays so they can be reached by index.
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

        'get list of available com ports
        For Each port In My.Computer.Ports.SerialPortNames
            cmbCom.Items.Add(port)
        Next
        ' Index 0 is a fallback. Assigning the saved name to SelectedItem leaves the index
        ' unchanged when that name is not in the list, so the first port stays chosen. With no
        ' ports at all, COMM ends up as Nothing.
        If cmbCom.Items.Count > 0 Then cmbCom.SelectedIndex = 0

        'retrieve previously selected port
        cmbCom.SelectedItem = My.Settings.comm

        'set in sio
        COMM = cmbCom.SelectedItem

        ' The default blocks are hex text with two characters per byte. The four blocks are joined
        ' in the order Sys, Sys1, Sys2, Lis, so a Mid position in strSysAll counts across all
        ' four.
        strSysS70 = "A5020608010300000001001400000300010001010000000306000600000003010000000102050000000105008905000001010105070000010000000001000000"
        strSys1S70 = "A50000100020000000000101040000010400000101000000000000010404000414000000000001010A000000000000000100090000000101010205083A0600FF"
        strSys2S70 = "A502050000FF000000000002000005000000010100040000000000FF050004010000000001000000000000050517170117000200005D5D5D0A00000008000101"
        strLisS70 = "A500003C070100051E0100001E000000000000040103030000020102FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        strSysAllS70 = strSysS70 & strSys1S70 & strSys2S70 & strLisS70
        ' This block is kept apart from strSysAll, and the M60 version further down is shorter.
        strSys22S70 = "5AA5010000000000E40CFF032C013200F40100002C010100000064000002"

        strSysM60 = "A502060801040000000100140000030001000105000000030C000C000000031E0000000102050000000105008909000001010105070000010000000001000000"
        strSys1M60 = "A5000015002A00000000010104000001040000010100000000000001040400041400000000000101FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        strSys2M60 = "A502050000FF000000000002000005000000010100040000000000FF000004010000000001000000000000050517170117000200005D5D5D0A00000008000101"
        strLisM60 = "A500003C070100061E0100001E0000000000FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        strSysAllM60 = strSysM60 & strSys1M60 & strSys2M60 & strLisM60
        strSys22M60 = "5AA5010000000000E40CFF032C013200F40100002C01"


        'check box off
        strSysMinS70 = "00000001000000000001000000000000010000000000000000000000000000000000000101010000000005000905000001010100000000000000000000000000"
        strSys1MinS70 = "000000000000000000000101010000000100000101000000000000000000000114000000000001000000000000000000000000000000000000010101010000FF"
        strSys2MinS70 = "00000000000000000000000000000000000001010002000000000001000002000000000000000000000000000000000001000000000000000000000001000101"
        strLisMinS70 = "00000000030000010000000000000000000000010001010000020102FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        ' This is joined in the same order as strSysAll, so a given position names the same byte
        ' in both strings.
        strMinAllS70 = strSysMinS70 & strSys1MinS70 & strSys2MinS70 & strLisMinS70

        strSysMinM60 = "00000001010000000001000000000000010000000000000000000000000000010000000101010000000005000901000001010100000000000000000000000000"
        strSys1MinM60 = "00000000000000000000010101000000010000010100000000000000000000011400000000000100FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        strSys2MinM60 = "00000000000000000000000000000000000001010002000000000001000002000000000000000000000000000000000001000000000000000000000001000101"

        strLisMinM60 = "000000000300000100000000000000000000FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"

        strMinAllM60 = strSysMinM60 & strSys1MinM60 & strSys2MinM60 & strLisMinM60

        ' These start as a single byte and are shown by ExpandDisReset and ExpandDisEntSet further
        ' down.
        strDisReset = "00"
        strDisEntSet = "00"

        ' The working strings start as the S70 defaults to match the radio checked above.
        ' ModelChanged later patches the bytes that differ by model.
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

        PutControls()
        ' Only list 0 gets this handler, because it is the list that switches lists 1 to 4 on and
        ' off.
        AddHandler cmbSettings(0).SelectedIndexChanged, AddressOf cmb_Changed
        ' With S70 checked, this builds the 35 channel rows and resets each channel through
        ' InitChData.
        RefreshControls()
        InitSetmodeCombobox()

        blSkipChangedModel = False

        ' Unchecking and rechecking raises CheckedChanged even though the radio ends up as it was,
        ' so ModelChanged now runs for the checked model. Only one radio is checked, so only one
        ' of these blocks takes effect.
        If rdoModelBU70D.Checked = True Then
            rdoModelBU70D.Checked = False
            rdoModelBU70D.Checked = True
        End If

        If rdoModelBU60D.Checked = True Then
            rdoModelBU60D.Checked = False
            rdoModelBU60D.Checked = True
        End If

        If rdoModelS70.Checked = True Then
            rdoModelS70.Checked = False
            rdoModelS70.Checked = True
        End If

        If rdoModelM60.Checked = True Then
            rdoModelM60.Checked = False
            rdoModelM60.Checked = True
        End If

        If rdoModelS71.Checked = True Then
            rdoModelS71.Checked = False
            rdoModelS71.Checked = True
        End If

        'populate combo list

        pow.Items.AddRange(strPow)
        ' Each drop-down list takes its lookup array in order, so an item's index keeps the
        ' meaning given where the array was built.
        uc.Items.AddRange(strUC)

        scrCode.Items.AddRange(strScrCode)
        scrType.Items.AddRange(strScrType)
        scrEx.Items.AddRange(strScrEx)
        skip.Items.AddRange(strSkip)


        For Each assign As String In arChAssign
            chAssign.Items.Add(assign)
        Next
        ' The lists are filled by this point, so the stored strings can now be shown in the
        ' controls.
        ExpandSettings()
        ExpandDisReset()
        ExpandDisEntSet()

        dgv.TopLeftHeaderCell.Value = "CH"
        dgv.RowHeadersWidth = 100

        dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' This gives 210 rows: rows 1 to 200 are labelled "001" to "200", and the last ten are
        ' groups; for example, i = 203 gives "GRP03".
        For i = 1 To 210
            dgv2.Rows.Add()
            If i <= 200 Then
                dgv2.Rows(i - 1).HeaderCell.Value = Format$(i, "000")
            Else
                dgv2.Rows(i - 1).HeaderCell.Value = "GRP" + Format$(i - 200, "00")
            End If
        Next
        dgv2.TopLeftHeaderCell.Value = "ID"
        dgv2.RowHeadersWidth = 100

        dgv2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv2.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


        TabControl1.Width = 1085
        TabControl1.Height = 620
        ' The side controls sit 10 pixels to the right of the tab control: its left edge plus 1085
        ' plus 10.
        btChkAll.Left = TabControl1.Left + TabControl1.Width + 10
        btChkAll.Top = TabControl1.Top + 285 + 20 + 20

        cmbCom.Left = TabControl1.Left + TabControl1.Width + 10
        cmbCom.Top = 153

        btRead.Left = cmbCom.Left
        btRead.Top = 179

        btWrite.Left = cmbCom.Left
        btWrite.Top = 208

        grpModel.Left = cmbCom.Left
        grpModel.Top = 230

        Me.Width = TabControl1.Width + 120
        Me.Height = 715
        ' The progress bar stops 100 pixels short of the tab control's right edge, whatever its
        ' own left offset is.
        pbar.Width = TabControl1.Width - (pbar.Left - TabControl1.Left) - 100


        TabControl1.SelectedIndex = 0

        ' Each default message is padded with trailing full-width spaces.
        txtSMS0.Text = "了解しました　　　　　　　　　　　　　　　　　　　　　　　　　　"
        txtSMS1.Text = "連絡ください　　　　　　　　　　　　　　　　　　　　　　　　　　"
        txtSMS2.Text = "出発します　　　　　　　　　　　　　　　　　　　　　　　　　　　"
        txtSMS3.Text = "到着しました　　　　　　　　　　　　　　　　　　　　　　　　　　"

        TITLE_FILE_NAME = ""
        SetTitleBar()

        ' Secure configuration
        cmbMasterPIN.Items.Clear()
        cmbSetmodePIN.Items.Clear()
        ' --- pin code items
        For i = 0 To 9999
            cmbMasterPIN.Items.Add(Format(i, "0000"))
            cmbSetmodePIN.Items.Add(Format(i, "0000"))
        Next
        ' --- limit items
        cmbMasterPINlimit.Items.Clear()
        cmbMasterPINlimit.Items.Add("制限なし")
        ' Index 0 means no limit, and index n stands for n tries, for n from 1 to 9.
        For i = 1 To 9
            cmbMasterPINlimit.Items.Add(CType(i, String) & "回")
        Next
        cmbMasterPINlimit.SelectedIndex = 0
        'set default selection...
        cmbMasterPIN.SelectedIndex = 0
        cmbSetmodePIN.SelectedIndex = 0
        ' End Of Secure

        'Sp tab
        cmbScrSpType.Items.Clear()
        ' This list starts at 16, so the value is the index plus 16; the group and code lists
        ' below start at 1, so their values are the index plus 1.
        For i = 16 To 31
            cmbScrSpType.Items.Add(Format(i, "00"))
        Next

        cmbScrSpGrp.Items.Clear()
        For i = 1 To 511
            cmbScrSpGrp.Items.Add(Format(i, "000"))
        Next

        cmbScrSpCode.Items.Clear()
        For i = 1 To 50
            cmbScrSpCode.Items.Add(Format(i, "00"))
        Next

        cmbScrSpVisible.Items.Clear()
        Dim visible_list() = {"オフ", "オン"}
        For Each visible As String In visible_list
            cmbScrSpVisible.Items.Add(visible)
        Next

        cmbScrSpType.SelectedIndex = 0
        cmbScrSpGrp.SelectedIndex = 0
        cmbScrSpCode.SelectedIndex = 0
        cmbScrSpVisible.SelectedIndex = 0


        txtDistributor.Left = 1062
        txtDistributor.Top = 4
        txtDistributor2.Left = 1062
        txtDistributor2.Top = 29
        txtDistributor2.Top = 4

        '' set hide setmode
        strHideSetmode = ""
        ' This builds a string of 256 "F" characters.
        While (Len(strHideSetmode) < 256)
            strHideSetmode = strHideSetmode & "F"
        End While


        'control toyama specific controls
        If (Regex.IsMatch(txtDistributor.Text, "^\*(サンプル)?富山")) Then
            ' The pattern needs a leading asterisk, then an optional サンプル, then 富山. Both "*富山..."
            ' and "*サンプル富山..." turn these controls on.
            SetToyamaControl(True)
        Else
            SetToyamaControl(False)
        End If

        btReadPIN.Left = TabControl1.Left + TabControl1.Width + 10
        btReadPIN.Top = TabControl1.Top + 315 + 20 + 20

        'show "read setmode pin" depend on user name
        If Regex.IsMatch(txtDistributor.Text, "^\*俺") Then
            ' The read-PIN button shows only when the text starts with an asterisk followed by one
            ' particular word.
            btReadPIN.Visible = True
        Else
            btReadPIN.Visible = False
        End If

        ' This runs after SetToyamaControl, so for the listed prefixes it can only turn the
        ' special scramble controls on, never off.
        If (Regex.IsMatch(txtDistributor.Text, "^\*(俺|田中|鈴木|サービス|KSサービス)")) Then
            chkScrSp.Visible = True
            chkScrSp.Enabled = True
            grpScrSp.Enabled = True
        End If
        If (Regex.IsMatch(txtDistributor.Text, "^\*(俺|田中|鈴木|サービス|KSサービス)")) Then
            txtVer.Visible = True
        End If

        TITLE_FILE_NAME = ""
        SetTitleBar()

        ' Unless both BU radios are disabled, an empty distributor text ends start-up with an
        ' error box and closes the form.
        If rdoModelBU70D.Enabled = False AndAlso rdoModelBU60D.Enabled = False Then
            ' do nothing
        ElseIf txtDistributor.Text = "" Then
            MessageBox.Show("起動できません", "ERROR")
            Me.Close()
        End If

        ' Only an exact match hides the port list, the read button and the write menu item.
        If Regex.IsMatch(txtDistributor.Text, "^データ作成ツール$") Then
            WriteToolStripMenuItem.Visible = False
            btRead.Visible = False
            cmbCom.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Form1_Load calls this with the result of the distributor pattern test, and it sets every
    ''' listed control's visibility to that one value.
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

    ''' <summary>
    ''' CH通信設定: 各CHで個別設定 (index 1) greys out the common UC, scramble and power choices.
    ''' </summary>
    Private Sub cmb_Changed(sender As Object, e As EventArgs)
        ' Any index other than 1, including -1 when nothing is chosen, enables lists 1 to 4 again.
        If cmbSettings(0).SelectedIndex = 1 Then
            cmbSettings(1).Enabled = False
            cmbSettings(2).Enabled = False
            cmbSettings(3).Enabled = False
            cmbSettings(4).Enabled = False
            lblSeparate.Text = "「各CHで個別設定」の場合、UC/秘話/出力等は上の表の内部の値が適用される"
        Else
            cmbSettings(1).Enabled = True
            cmbSettings(2).Enabled = True
            cmbSettings(3).Enabled = True
            cmbSettings(4).Enabled = True
            lblSeparate.Text = "「全CHで共通設定」の場合、UC/秘話/出力等はここに並んでる選択肢の値が適用される"
        End If
    End Sub

    Private Sub dgv_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgv.CellPainting
    End Sub

    ''' <summary>
    ''' ch is 1-based, since RefreshControls passes 1 to 35 or 1 to 65. The channel record is reset
    ''' to a fixed hex template, and ExpandCh then shows it in the grid.
    ''' </summary>
    Private Sub InitChData(ByVal ch As Integer)

        strCh(ch) = "A500030000000000000000000000000000000000000000000000000000000000"

        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True Then
            'EMPTY
        ElseIf ch >= 31 Then
            ' Mid counts from 1, so characters 5 and 6 are the third byte, which is "03" in the
            ' template. For example, channel 33 on an S70 gets "00" there.
            Mid(strCh(ch), 5, 2) = "00"
        End If
        ExpandCh(ch)

    End Sub

    ''' <summary>
    ''' This creates all the settings controls. Entries 0 to 4 go in one row on TabCH. The rest go
    ''' on TabSettings in rows of eight, spaced SETMODE_CONTROL_LAYOUT_PARAM apart.
    ''' </summary>
    Private Sub PutControls()
        Dim i As Integer

        For i = 0 To 4
            cmbSettings(i) = New ComboBox
            chkSettings(i) = New CheckBox()
            lblSettings(i) = New Label()

            'check box

            With chkSettings(i)
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                .Text = arSettingsLabel(i)
                .Size = New Size(120, 20)
                ' x = 20 + 130 × (i mod 8); for example, i = 3 gives x = 410. On TabCH, i \ 8 is
                ' 0, so check boxes sit at y 330, labels at 335 and lists at 350.
                .Location = New Point(20 + (.Size.Width + 10) * (i Mod 8), 330 + i \ 8 * 50)
                .TabStop = False
                .Checked = True
            End With

            With lblSettings(i)
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                .Text = arSettingsLabel(i)
                .Size = New Size(120, 20)
                .Location = New Point(20 + (.Size.Width + 10) * (i Mod 8), 335 + i \ 8 * 50)
                .TabStop = False
            End With

            'combo box
            With cmbSettings(i)
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                .Size = New Size(120, 20)
                .Text = ""
                .Location = New Point(20 + (.Size.Width + 10) * (i Mod 8), 350 + i \ 8 * 50)
                .TabStop = False
                .DropDownStyle = ComboBoxStyle.DropDownList
            End With


            TabCH.Controls.Add(cmbSettings(i))
            TabCH.Controls.Add(chkSettings(i))
            TabCH.Controls.Add(lblSettings(i))

        Next
        For i = 5 To arSettingsLabel.Length - 1

            cmbSettings(i) = New ComboBox
            chkSettings(i) = New CheckBox()
            lblSettings(i) = New Label()
            With chkSettings(i)
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                .Text = arSettingsLabel(i)
                .Size = New Size(120, 20)
                ' The last three check boxes use i - 8 instead of i - 5 at the list row's height.
                ' This puts each one where the list of the entry three before it would sit, and
                ' those lists, among the last six, stay unplaced and hidden.
                If i < arSettingsLabel.Length - 1 - 2 Then
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 5) Mod 8), 15 + ((i - 5) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM)
                Else
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 8) Mod 8), 35 + ((i - 8) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM)
                End If
                .TabStop = False
                .Checked = True
            End With

            ' The last six entries keep their list and label with default properties.
            ' RefreshControls hides both and shows only their check boxes, and only on BU models.
            If i < arSettingsLabel.Length - 1 - 5 Then ' skip label of setmode to master
                With cmbSettings(i)
                    .Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                    .Size = New Size(120, 20)
                    .Text = ""
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 5) Mod 8), 35 + ((i - 5) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM)
                    .TabStop = False
                    .DropDownStyle = ComboBoxStyle.DropDownList
                End With


                With lblSettings(i)
                    .Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                    .Text = arSettingsLabel(i)
                    .Size = New Size(120, 20)
                    .Location = New Point(20 + (.Size.Width + 10) * ((i - 5) Mod 8), 15 + ((i - 5) \ 8) * SETMODE_CONTROL_LAYOUT_PARAM + 5)
                    .TabStop = False
                End With

            End If

            TabSettings.Controls.Add(cmbSettings(i))
            TabSettings.Controls.Add(lblSettings(i))
            TabSettings.Controls.Add(chkSettings(i))
        Next

    End Sub

    Private Sub rdoModelS70_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelS70.CheckedChanged
        ' Until the first layout is done this runs on unchecking too, as Form1_Load does.
        If rdoModelS70.Checked = True OrElse blModelChangedOnceDone = False Then ModelChanged()
    End Sub

    Private Sub rdoModelS71_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelS71.CheckedChanged
        ' Only the newly checked radio triggers a new layout. Once the first layout is done, the
        ' radio being unchecked does nothing here.
        If rdoModelS71.Checked = True Then ModelChanged()
    End Sub

    Private Sub rdoModelM60_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelM60.CheckedChanged
        If rdoModelM60.Checked = True Then ModelChanged()
    End Sub

    Private Sub rdoModelBU70D_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelBU70D.CheckedChanged
        ' Until the first layout is done this runs on unchecking too, as Form1_Load does.
        If rdoModelBU70D.Checked = True OrElse blModelChangedOnceDone = False Then ModelChanged()
    End Sub

    Private Sub rdoModelBU60D_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelBU60D.CheckedChanged
        If rdoModelBU60D.Checked = True Then ModelChanged()
    End Sub

    ''' <summary>
    ''' Lays the form out for the checked model. The settings are carried over through
    ''' MakeSettings and shown again through ExpandSettings once the model's lists are rebuilt.
    ''' </summary>
    Private Sub ModelChanged()
        Dim i As Integer
        Dim shown, withChk As Boolean

        ' This returns early while Form1_Load is still building the controls.
        If blSkipChangedModel = True Then Exit Sub
        ' Once this is set, the S70 and BU70D handlers stop reacting to being unchecked.
        blModelChangedOnceDone = True

        ' All lists from entry 5 up are shown first. RefreshControls and the ShowSetting calls
        ' below then hide the ones this model lacks.
        For i = 5 To arSettingsLabel.Length - 1
            cmbSettings(i).Visible = True
        Next
        ' The text box is hidden, but its Text is still used by the pattern tests below.
        txtDistributor.Visible = False

        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True Then
            dgv.Width = 789
            chAssign.Visible = True
            dgv.Left = 15
            dgv2.Left = 820
            txtDistributor2.Visible = Regex.IsMatch(txtDistributor.Text, "^\*")
            btChkAll.Visible = True
        Else
            dgv.Width = 689
            chAssign.Visible = False
            dgv.Left = 32
            dgv2.Left = 800
            txtDistributor2.Visible = False
            btChkAll.Visible = False
        End If

        '富山のみ EXスキャン
        If Not Regex.IsMatch(txtDistributor.Text, "^\*(サンプル)?富山") Then
            ' Unless the pattern matches, the grid loses 60 pixels when this column is hidden: BU
            ' 789 becomes 729, and the others go from 689 to 629.
            scrEx.Visible = False
            dgv.Width -= 60
        End If

        '設定を引き継ぐ
        MakeSettings()
        MakeSettingsDisReset()
        MakeSettingsDisEntSet()

        ' The grid is rebuilt only when its row count changes (35 or 65). Switching among S70, S71
        ' and M60 keeps the channel rows, while a switch to or from a BU model resets every
        ' channel through InitChData.
        RefreshControls()

        If rdoModelS70.Checked = True OrElse rdoModelBU70D.Checked = True OrElse rdoModelS71.Checked = True Then
            ' Five labels are renamed by model, and the loop copies each name to its check box,
            ' which is what shows instead of the label on BU models.
            lblSettings(15).Text = "▼／▲キー動作"
            lblSettings(20).Text = "内部マイク感度"
            lblSettings(37).Text = "受信ゲイン"
            lblSettings(63).Text = "短縮キー動作"
            lblSettings(91).Text = "警報音量(内部)"
        Else
            lblSettings(15).Text = "ダイヤル動作"
            lblSettings(20).Text = "マイク感度"
            lblSettings(37).Text = "アッテネーター"
            lblSettings(63).Text = "短縮動作"
            lblSettings(91).Text = "警報音量"
        End If
        For Each i In New Integer() {15, 20, 37, 63, 91}
            chkSettings(i).Text = lblSettings(i).Text
        Next

        'S70/S71/BU70Dのみ
        shown = rdoModelS70.Checked OrElse rdoModelS71.Checked OrElse rdoModelBU70D.Checked
        withChk = rdoModelBU70D.Checked
        For Each i In New Integer() {14, 21, 24, 25, 27, 41, 44, 58, 64, 66, 92, 45, 71, 72, 73, 74, 75}
            ShowSetting(i, shown, withChk)
        Next
        'BU以外
        ShowSetting(60, rdoModelS70.Checked OrElse rdoModelM60.Checked OrElse rdoModelS71.Checked, False)
        'BUのみ
        shown = rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked
        ' The same value is passed twice, so on BU models setting 31 shows with its check box.
        ShowSetting(31, shown, shown)
        'M60/BU60Dのみ
        shown = rdoModelM60.Checked OrElse rdoModelBU60D.Checked
        withChk = rdoModelBU60D.Checked
        For Each i In New Integer() {47, 48, 50, 61, 82}
            ShowSetting(i, shown, withChk)
        Next
        'S71のみ
        ShowSetting(26, rdoModelS71.Checked, False)
        ShowSetting(76, rdoModelS71.Checked, False)

        'モデル別の選択肢: a list keeps its choice where it still has it, so a setting the model
        ' lacks comes back unchanged on the next model that has it
        Dim kept() As Integer = cmbSettings.Select(Function(c) c.SelectedIndex).ToArray()
        ' The captured indexes are taken before the lists are rebuilt here and the model-specific
        ' lists are replaced below.
        InitSetmodeCombobox()
        If rdoModelM60.Checked = True OrElse rdoModelBU60D.Checked = True Then
            'M60/BU60D - AGCスレッショルド / 受信ゲイン / 警報音量 / タイマー / 短縮キー / 検出方向
            SetItems(55, "オフ", "ボリューム連動", "レベル1", "レベル2", "レベル3", "レベル4", "レベル5",
                     "レベル6", "レベル7", "レベル8", "レベル9", "レベル10")
            ' On these models setting 37 has only two choices. A kept index of 2 or more is
            ' therefore not restored, and the list stays with no selection after SetItems cleared
            ' it.
            SetItems(37, "オフ", "オン")
            For Each i In New Integer() {91, 92}
                SetItems(i, "ビープ音量と同じ", "ボリューム連動", "レベル1", "レベル2", "レベル3", "レベル4", "レベル5",
                         "レベル6", "レベル7", "レベル8", "レベル9", "レベル10", "最大")
            Next
            SetItems(59, "オフ", "30分", "1時間", "2時間", "3時間", "4時間", "5時間", "6時間", "7時間",
                     "8時間", "9時間", "10時間", "11時間", "12時間")
            ' The codes of サブPTT and 直通個別PTT are skipped on these models (see MakeSettings).
            SetItems(63, "オフ", "モニター", "スキャン", "送信出力切替", "緊急", "プライベートCH",
                     "音量　固定・連動", "最終録音再生")
            SetItems(94, "上下", "左右", "左右＋上下", "前後", "前後＋上下", "左右＋前後", "全方向")
            ' エンドピピ is for the 70 models only.
            cmbSettings(57).Items.Remove("エンドピピ")
        End If
        ' The restore checks only the upper bound. A kept -1 is less than any count, so it sets
        ' the index to -1, which clears the selection again.
        For i = 0 To kept.Length - 1
            If kept(i) < cmbSettings(i).Items.Count Then cmbSettings(i).SelectedIndex = kept(i)
        Next

        ' The values are shown in the new lists, then written back from the controls as they now
        ' stand, before the model-specific bytes are patched and shown again.
        ExpandSettings()
        ExpandDisReset()
        ExpandDisEntSet()
        MakeSettings()
        MakeSettingsDisReset()
        MakeSettingsDisEntSet()

        ' The bytes that differ by model come from the model's defaults.
        For Each i In New Integer() {11, 313, 49, 53, 13, 379, 399, 135, 139, 137, 39}
            ' Each position is a 1-based character position in the hex text, and an odd position
            ' starts a byte. For example, 11 covers characters 11 and 12, which is byte index 5.
            ' These bytes always come from the model's defaults, whatever was chosen before.
            If rdoModelM60.Checked = True OrElse rdoModelBU60D.Checked = True Then
                ' The Mid statement changes only strSysAll, because strings are immutable and the
                ' default strings stay as they are.
                Mid(strSysAll, i, 2) = Mid(strSysAllM60, i, 2)
            Else
                Mid(strSysAll, i, 2) = Mid(strSysAllS70, i, 2)
            End If
        Next
        ' Position 19 takes the S70 default on every model, M60 and BU60D included.
        Mid(strSysAll, 19, 2) = Mid(strSysAllS70, 19, 2)

        ExpandSettings()
        ExpandDisReset()
        ExpandDisEntSet()
    End Sub

    ''' <summary>
    ''' Shows setting i for the model or hides it; a shown setting has its check box on the BU
    ''' models (showChk) and its label on the others.
    ''' </summary>
    Private Sub ShowSetting(ByVal i As Integer, ByVal show As Boolean, ByVal showChk As Boolean)
        cmbSettings(i).Visible = show
        chkSettings(i).Visible = show AndAlso showChk
        lblSettings(i).Visible = show AndAlso Not showChk
    End Sub

    ''' <summary>
    ''' Clearing the items leaves SelectedIndex at -1 until ModelChanged restores it from the
    ''' captured indexes.
    ''' </summary>
    Private Sub SetItems(ByVal i As Integer, ByVal ParamArray items() As String)
        cmbSettings(i).Items.Clear()
        cmbSettings(i).Items.AddRange(items)
    End Sub

    Private Sub RefreshControls()
        Dim i, j As Integer

        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True Then
            ' The rows are rebuilt only when the count differs, so refreshing within the same
            ' family keeps any channel edits.
            If dgv.RowCount <> 65 Then
                dgv.Rows.Clear()

                For i = 1 To 65
                    dgv.Rows.Add()
                    dgv.Rows(i - 1).HeaderCell.Value = strChNumberBU(i - 1)
                    InitChData(i)
                Next
            End If
        ElseIf rdoModelS70.Checked = True OrElse rdoModelM60.Checked = True OrElse rdoModelS71.Checked = True Then
            If dgv.RowCount <> 35 Then
                dgv.Rows.Clear()

                For i = 1 To 35
                    dgv.Rows.Add()
                    dgv.Rows(i - 1).HeaderCell.Value = strChNumberDP(i - 1)
                    InitChData(i)
                Next

                ' Grid row indices 30 to 34 are the 上空S rows; column 1 of each is made read-only
                ' and grey.
                For j = 31 To 35
                    With dgv
                        .Item(1, j - 1).ReadOnly = True
                        .Item(1, j - 1).Style.BackColor = Color.Gray
                    End With
                Next
                With dgv
                    ' Row index 14, labelled 呼出15, has columns 2 to 5 locked.
                    .Item(2, 14).ReadOnly = True
                    .Item(3, 14).ReadOnly = True
                    .Item(4, 14).ReadOnly = True
                    .Item(5, 14).ReadOnly = True
                    .Item(2, 14).Style.BackColor = Color.Gray
                    .Item(3, 14).Style.BackColor = Color.Gray
                    .Item(4, 14).Style.BackColor = Color.Gray
                    .Item(5, 14).Style.BackColor = Color.Gray
                End With
            End If
        End If
        dgv.Visible = True

        'settings
        For i = 0 To arSettingsLabel.Length - 1 - 6
            If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True Then
                chkSettings(i).Visible = True
                lblSettings(i).Visible = False
            Else
                chkSettings(i).Visible = False
                lblSettings(i).Visible = True
            End If
        Next

        For i = arSettingsLabel.Length - 1 - 5 To arSettingsLabel.Length - 1
            cmbSettings(i).Visible = False
            lblSettings(i).Visible = False

            If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True Then
                chkSettings(i).Visible = True
            Else
                chkSettings(i).Visible = False
            End If

        Next

        ' Entries 101 to 105 always show their label and never their check box, on every model.
        chkSettings(101).Visible = False
        chkSettings(102).Visible = False
        chkSettings(103).Visible = False
        chkSettings(104).Visible = False
        chkSettings(105).Visible = False

        lblSettings(101).Visible = True
        lblSettings(102).Visible = True
        lblSettings(103).Visible = True
        lblSettings(104).Visible = True
        lblSettings(105).Visible = True


        If rdoModelS71.Checked = True Then
            ' Removing the page before adding it means the Bluetooth page is added only once and
            ' always sits last.
            TabControl1.TabPages.Remove(TabBluetooth)
            TabControl1.TabPages.Add(TabBluetooth)

        Else
            If TabControl1.SelectedIndex = 2 Then
                TabControl1.SelectedIndex = 1
            End If
            TabControl1.TabPages.Remove(TabBluetooth)


        End If
    End Sub


End Class
