' Loads and saves one model's settings file and handles the settings grids on the form. The Open
' handler reads a Shift-JIS text file line by line and splits each line into a key and a value. It
' stores each value in the matching form-level string and hands it to an Expand routine or a
' control. The Save handler rebuilds the values from the controls through the Make routines and
' writes them in a fixed order between a START line and an END line. The checked model radio
' button sets the file filter, how many channels are read and written, and which grid columns a
' bulk edit fills. The grid handlers open combo dropdowns on entry, commit a dropdown choice as
' soon as it closes, and, when chkAllch is checked, copy a committed value down a whole column.
Imports System.IO
Imports System.IO.Path
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading.Thread

Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "File menu"
    ''' <summary>
    ''' Reads the file in line order, so if a key appears twice the later value wins. Keys that
    ''' match no pattern, such as START and END, are skipped.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim sWork As String
        Dim enc As System.Text.Encoding
        Dim file_name As String
        Dim i, iCH As Integer
        Dim strArray() As String
        Dim data() As String

        ' 変数の初期化  
        enc = System.Text.Encoding.GetEncoding("shift_jis")

        ' If no model button is checked, file_name stays Nothing and the empty-name test below
        ' ends the handler.
        If rdoModelS70.Checked Then
            file_name = SelectOpenFile("S70 files(*.S70)|*.S70")
        ElseIf rdoModelS71.Checked Then
            file_name = SelectOpenFile("S71 files(*.S71)|*.S71")
        ElseIf rdoModelBU70D.Checked Then
            file_name = SelectOpenFile("BU70D files(*.B70)|*.B70")
        ElseIf rdoModelBU71D.Checked Then
            file_name = SelectOpenFile("BU71D files(*.B71)|*.B71")
        ElseIf rdoModelM60.Checked Then
            file_name = SelectOpenFile("M60 files(*.M60)|*.M60")
        ElseIf rdoModelM61.Checked Then
            file_name = SelectOpenFile("M61 files(*.M61)|*.M61")
        ElseIf rdoModelBU60D.Checked Then
            file_name = SelectOpenFile("BU60D files(*.B60)|*.B60")
        ElseIf rdoModelBU61D.Checked Then
            file_name = SelectOpenFile("BU61D files(*.B61)|*.B61")
        End If


        ' An empty or Nothing name ends the handler without touching any state.
        If String.IsNullOrEmpty(file_name) Then
            '文字が入っていない場合は、何もしない
            Exit Sub
        Else
            sWork = file_name
        End If


        Try
            strArray = File.ReadAllLines(sWork, enc)

            For i = 0 To strArray.Length - 1 Step 1
                ' Split with a limit of 2 cuts only at the first colon, so the value keeps any
                ' later colons; for example "CH07:AB:CD" gives the key "CH07" and the value
                ' "AB:CD".
                data = Split(strArray(i), ":", 2)
                'CH 00-63
                If Regex.IsMatch(data(0), "^CH[0123456][0-9]$") Then
                    iCH = Val(Regex.Replace(data(0), "CH", ""))
                    ' BU models take channels 0 to 65 and the others take 0 to 35, so for example
                    ' CH66 is ignored on a BU model.
                    If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
                        If iCH < 66 Then
                            strCh(iCH) = data(1)
                            ExpandCh(iCH)
                        End If
                    Else
                        If iCH < 36 Then
                            strCh(iCH) = data(1)
                            ExpandCh(iCH)
                        End If
                    End If
                ElseIf Regex.IsMatch(data(0), "^SETTINGS$") Then
                    ' SETTINGS and SETTINGS22 each store their own string and then both re-run
                    ' ExpandSettings.
                    strSysAll = data(1)
                    ExpandSettings()
                ElseIf Regex.IsMatch(data(0), "^SETTINGS22$") Then
                    strSys22 = data(1)
                    ExpandSettings()
                ElseIf Regex.IsMatch(data(0), "^DIS_RESET$") Then
                    strDisReset = data(1)
                    ExpandDisReset()
                ElseIf Regex.IsMatch(data(0), "^DIS_ENTSET$") Then
                    strDisEntSet = data(1)
                    ExpandDisEntSet()
                ElseIf Regex.IsMatch(data(0), "^HIDE_SETMODE") Then
                    strHideSetmode = data(1)
                    ExpandHideSetmode()
                ElseIf Regex.IsMatch(data(0), "^OPENING[0123]$") Then
                    iCH = Val(Regex.Replace(data(0), "OPENING", ""))
                    ' OPENING0 to OPENING3 fill strOpen and show the decoded characters in the
                    ' text box of the same index.
                    strOpen(iCH) = data(1)
                    txtOpen(iCH).Text = ExpandHex2characters(strOpen(iCH))
                ElseIf Regex.IsMatch(data(0), "^SMS[0123]$") Then
                    iCH = Val(Regex.Replace(data(0), "SMS", ""))
                    strSMS(iCH) = data(1)
                    ExpandSMS(iCH)
                ElseIf Regex.IsMatch(data(0), "^ID[012][0-9][0-9]$") Then
                    ' IDnnn lands in dgv2 row nnn-1; for example ID001 goes to row 0, and Save
                    ' writes ID001 to ID210.
                    iCH = Val(Regex.Replace(data(0), "ID", ""))
                    strID(iCH) = data(1)
                    dgv2(0, iCH - 1).Value = ExpandHex2characters(strID(iCH))
                ElseIf Regex.IsMatch(data(0), "^PINM$") Then
                    ' The PINM value is a flag in character 1, a four-digit combo index in
                    ' characters 2 to 5 and a one-digit limit index in character 6; for example
                    ' "100123" gives checked, index 12 and limit 3.
                    If Mid(data(1), 1, 1) = "1" Then
                        chkMasterPIN.Checked = True
                    Else
                        chkMasterPIN.Checked = False
                    End If
                    cmbMasterPIN.SelectedIndex = Val(Mid(data(1), 2, &H4))
                    cmbMasterPINlimit.SelectedIndex = Val(Mid(data(1), 6, &H1))
                ElseIf Regex.IsMatch(data(0), "^PINS$") Then
                    ' PINS uses the same first five characters as PINM but has no limit digit.
                    If Mid(data(1), 1, 1) = "1" Then
                        chkSetmodePIN.Checked = True
                    Else
                        chkSetmodePIN.Checked = False
                    End If
                    cmbSetmodePIN.SelectedIndex = Val(Mid(data(1), 2, &H4))
                ElseIf Regex.IsMatch(data(0), "^SCRSP$") Then
                    ' SCRSP is applied only when its checkbox is visible. The value must be 9
                    ' digits followed by 16 hex characters: type (2 digits), group (3), code (2),
                    ' visible flag (2), then the hex name.
                    If chkScrSp.Visible = True Then
                        If Regex.IsMatch(data(1), "^[0-9]{2}[0-9]{3}[0-9]{2}[0-9]{2}[0-9A-F]{16}$") Then
                            chkScrSp.Checked = True
                            '種別
                            iCH = Val(Mid(data(1), 1, 2))
                            ' The stored type runs from 16 to 63 and maps to combo index 0 to 47;
                            ' for example "16" selects index 0. A field out of range clears the
                            ' checkbox, but the later fields are still read.
                            If 16 <= iCH AndAlso iCH <= 63 Then
                                cmbScrSpType.SelectedIndex = (iCH - 16)
                            Else
                                chkScrSp.Checked = False
                            End If
                            'グループ
                            iCH = Val(Mid(data(1), 3, 3))
                            If 1 <= iCH AndAlso iCH <= 511 Then
                                cmbScrSpGrp.SelectedIndex = (iCH - 1)
                            Else
                                chkScrSp.Checked = False
                            End If
                            'コード
                            iCH = Val(Mid(data(1), 6, 2))
                            If 1 <= iCH AndAlso iCH <= 50 Then
                                cmbScrSpCode.SelectedIndex = (iCH - 1)
                            Else
                                chkScrSp.Checked = False
                            End If
                            '表示
                            iCH = Val(Mid(data(1), 8, 2))
                            ' Only 0 and 1 are accepted as the visible flag, and they are used
                            ' directly as the combo index.
                            If iCH <= 1 Then
                                cmbScrSpVisible.SelectedIndex = (iCH)
                            Else
                                chkScrSp.Checked = False
                            End If
                            '名称
                            txtScrSpName.Text = ExpandHex2characters(Mid(data(1), 10))
                        Else
                            ' A value that fails the pattern, such as the "0000000" that Save
                            ' writes for an unchecked entry, leaves the feature unchecked.
                            chkScrSp.Checked = False
                        End If
                    End If
                ElseIf Regex.IsMatch(data(0), "^CSM$") Then
                    ' These five keys are copied into their text boxes unchanged, with no
                    ' checking.
                    txtCSM.Text = data(1)
                ElseIf Regex.IsMatch(data(0), "^SER$") Then
                    txtSER.Text = data(1)
                ElseIf Regex.IsMatch(data(0), "^VER$") Then
                    txtVer.Text = data(1)
                ElseIf Regex.IsMatch(data(0), "^RECEIPT_NO$") Then
                    txtReceiptNo.Text = data(1)
                ElseIf Regex.IsMatch(data(0), "^DISTRIBUTOR2$") Then
                    txtDistributor2.Text = data(1)
                End If
            Next

            ' The title shows the file name only when every line was processed without an
            ' exception.
            TITLE_FILE_NAME = " [" & sWork & "]"
            SetTitleBar()

        Catch ex As Exception
            ' In a Catch block Err holds the caught exception, so its message is shown. Lines
            ' applied before the failure stay applied.
            MessageBox.Show(Err.Description, "ERROR")
        End Try

    End Sub

    ''' <summary>
    ''' WriteAllText creates or overwrites the file with the START line, and every later line is
    ''' appended by reopening the file. The order is: settings, display times, HIDE_SETMODE,
    ''' OPENING0 to 3, SMS0 to 3, channels, ID001 to ID210, PINM, PINS, then the optional SCRSP and
    ''' text fields, and finally END.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim sWork As String
        Dim enc As System.Text.Encoding
        Dim file_name As String
        Dim iCH As Integer
        Dim value As String
        Dim i As Integer
        Dim data() As String

        ' 変数の初期化  
        enc = System.Text.Encoding.GetEncoding("shift_jis")

        ' Same model-to-filter mapping as Open; with no model checked, file_name stays Nothing and
        ' the handler exits.
        If rdoModelS70.Checked Then
            file_name = SelectSaveFile("S70 files(*.S70)|*.S70")
        ElseIf rdoModelS71.Checked Then
            file_name = SelectSaveFile("S71 files(*.S71)|*.S71")
        ElseIf rdoModelBU70D.Checked Then
            file_name = SelectSaveFile("BU70D files(*.B70)|*.B70")
        ElseIf rdoModelBU71D.Checked Then
            file_name = SelectSaveFile("BU71D files(*.B71)|*.B71")
        ElseIf rdoModelM60.Checked Then
            file_name = SelectSaveFile("M60 files(*.M60)|*.M60")
        ElseIf rdoModelM61.Checked Then
            file_name = SelectSaveFile("M61 files(*.M61)|*.M61")
        ElseIf rdoModelBU60D.Checked Then
            file_name = SelectSaveFile("BU60D files(*.B60)|*.B60")
        ElseIf rdoModelBU61D.Checked Then
            file_name = SelectSaveFile("BU61D files(*.B61)|*.B61")
        End If

        If String.IsNullOrEmpty(file_name) Then
            '文字が入っていない場合は、何もしない
            Exit Sub
        Else
            sWork = file_name
        End If

        Try
            If rdoModelS70.Checked Then
                ' The START value names the model that was checked when the file was saved; Open
                ' does not read it back.
                File.WriteAllText(sWork, "START:S70" & vbCrLf, enc)
            ElseIf rdoModelS71.Checked Then
                File.WriteAllText(sWork, "START:S71" & vbCrLf, enc)
            ElseIf rdoModelBU70D.Checked Then
                File.WriteAllText(sWork, "START:BU70D" & vbCrLf, enc)
            ElseIf rdoModelBU71D.Checked Then
                File.WriteAllText(sWork, "START:BU71D" & vbCrLf, enc)
            ElseIf rdoModelM60.Checked Then
                File.WriteAllText(sWork, "START:M60" & vbCrLf, enc)
            ElseIf rdoModelM61.Checked Then
                File.WriteAllText(sWork, "START:M61" & vbCrLf, enc)
            ElseIf rdoModelBU60D.Checked Then
                File.WriteAllText(sWork, "START:BU60D" & vbCrLf, enc)
            ElseIf rdoModelBU61D.Checked Then
                File.WriteAllText(sWork, "START:BU61D" & vbCrLf, enc)
            End If

            'Settinngの書き込み
            File.AppendAllText(sWork, "SETTINGS:" & MakeSettings() & vbCrLf, enc)

            ' Unlike SETTINGS, which is rebuilt by MakeSettings, SETTINGS22 writes strSys22 as it
            ' was last stored.
            File.AppendAllText(sWork, "SETTINGS22:" & strSys22 & vbCrLf, enc)

            'Display reset time
            File.AppendAllText(sWork, "DIS_RESET:" & MakeSettingsDisReset() & vbCrLf, enc)
            'Display entry/settings time
            File.AppendAllText(sWork, "DIS_ENTSET:" & MakeSettingsDisEntSet() & vbCrLf, enc)
            'HIDE_SETMODE
            File.AppendAllText(sWork, "HIDE_SETMODE:" & MakeHideSetmode() & vbCrLf, enc)
            'Opening Message
            For iCH = 0 To 3 Step 1
                ' Encoding the text box also refreshes strOpen, so the stored string matches what
                ' was written.
                strOpen(iCH) = MakeCharacters2hex(txtOpen(iCH).Text)
                File.AppendAllText(sWork, "OPENING" & iCH & ":" & strOpen(iCH) & vbCrLf, enc)
            Next

            For i = 0 To 3 Step 1
                File.AppendAllText(sWork, "SMS" & i & ":" & MakeSMS(i) & vbCrLf, enc)
            Next


            'Ch
            If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
                ' Channels are written from 1, so CH00 is never saved, although Open would accept
                ' it. BU models write 65 channels and the others write 35.
                For iCH = 1 To 65 Step 1
                    'Ch
                    File.AppendAllText(sWork, "CH" & Format(iCH, "00") & ":" & MakeCh(iCH) & vbCrLf, enc)
                Next
            Else
                For iCH = 1 To 35 Step 1
                    'Ch
                    File.AppendAllText(sWork, "CH" & Format(iCH, "00") & ":" & MakeCh(iCH) & vbCrLf, enc)
                Next
            End If

            For i = 1 To 210 Step 1
                ' Each dgv2 first-column cell (rows 0 to 209) is encoded to hex, stored in strID
                ' at index row+1, and written with a three-digit number.
                strID(i) = MakeCharacters2hex(dgv2(0, i - 1).Value)
                File.AppendAllText(sWork, "ID" & Format(i, "000") & ":" & strID(i) & vbCrLf, enc)
            Next

            If chkMasterPIN.Checked Then
                value = "1"
            Else
                value = "0"
            End If
            ' The flag, the zero-padded index and the limit index are joined into one string; for
            ' example checked, index 12 and limit 3 gives "PINM:100123", which is the layout Open
            ' reads.
            File.AppendAllText(sWork, "PINM:" & value & Format(cmbMasterPIN.SelectedIndex, "0000") & cmbMasterPINlimit.SelectedIndex & vbCrLf, enc)

            If chkSetmodePIN.Checked Then
                value = "1"
            Else
                value = "0"
            End If
            File.AppendAllText(sWork, "PINS:" & value & Format(cmbSetmodePIN.SelectedIndex, "0000") & vbCrLf, enc)


            ' SCRSP is written only while its checkbox is both visible and enabled, so otherwise
            ' the key is absent and Open leaves those controls as they are.
            If chkScrSp.Visible = True AndAlso chkScrSp.Enabled = True Then
                If chkScrSp.Checked AndAlso grpScrSp.Visible = True Then
                    ' The five fields reverse the offsets Open applies: type index + 16, group
                    ' index + 1, code index + 1, the visible index as is, and the first 16
                    ' characters of the hex-encoded name.
                    data = New String(4) {}

                    '種別
                    data(0) = Format(cmbScrSpType.SelectedIndex + 16, "00")
                    'グループ
                    data(1) = Format(cmbScrSpGrp.SelectedIndex + 1, "000")
                    'コード
                    data(2) = Format(cmbScrSpCode.SelectedIndex + 1, "00")
                    '表示
                    data(3) = Format(cmbScrSpVisible.SelectedIndex, "00")
                    '名称
                    data(4) = Mid(MakeCharacters2hex(txtScrSpName.Text), 1, 16)
                    value = String.Concat(data)
                Else
                    ' "0000000" marks the feature as off; it fails Open's pattern, so the checkbox
                    ' is cleared on reload.
                    value = "0000000"
                End If
                File.AppendAllText(sWork, "SCRSP:" & value & vbCrLf, enc)
            End If


            ' Each optional field is written only while its text box is visible, so models that
            ' hide a field save no line for it.
            If txtCSM.Visible = True Then
                File.AppendAllText(sWork, "CSM:" & txtCSM.Text & vbCrLf, enc)
            End If
            If txtSER.Visible = True Then
                File.AppendAllText(sWork, "SER:" & txtSER.Text & vbCrLf, enc)
            End If
            If txtVer.Visible = True Then
                File.AppendAllText(sWork, "VER:" & txtVer.Text & vbCrLf, enc)
            End If
            If txtReceiptNo.Visible = True Then
                File.AppendAllText(sWork, "RECEIPT_NO:" & txtReceiptNo.Text & vbCrLf, enc)
            End If
            If txtDistributor2.Visible = True Then
                File.AppendAllText(sWork, "DISTRIBUTOR2:" & txtDistributor2.Text & vbCrLf, enc)
            End If


            ' END closes the record; Open matches no pattern for it and skips it.
            File.AppendAllText(sWork, "END:" & vbCrLf, enc)

            TITLE_FILE_NAME = " [" & sWork & "]"
            SetTitleBar()
        Catch ex As Exception
            MessageBox.Show(Err.Description, "ERROR")
        End Try

    End Sub


#End Region

#Region "Clone"

    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        'クリック時にフォーカスを固定する
        TabControl1.Focus()
    End Sub

#End Region

#Region "Comm"
    Private Sub cmbCom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCom.SelectedIndexChanged

        ' Every change of the port selection is handed to sio.COMM; nothing else is done here.
        sio.COMM = cmbCom.SelectedItem

    End Sub

#End Region

#Region "Menu Bar"
    ''' <summary>
    ''' Shows Model as a modal dialog. Unlike the other handlers in this file, it has no Handles
    ''' clause.
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        Model.ShowDialog()
    End Sub

#End Region

    Private Sub bt00_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt00.Click
        ' Calls MakeHideSetmode and discards its result.
        MakeHideSetmode()
    End Sub

    Private Sub txt1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt1.KeyDown
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub

    ''' <summary>
    ''' When a cell in one of the listed combo columns becomes current, sending F4 opens its
    ''' dropdown, so one click is enough to choose a value.
    ''' </summary>
    Private Sub GridCellEnter1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellEnter

        If sender.Columns(e.ColumnIndex).Name = "pow" _
        OrElse sender.Columns(e.ColumnIndex).Name = "uc" _
        OrElse sender.Columns(e.ColumnIndex).Name = "scrCode" _
        OrElse sender.Columns(e.ColumnIndex).Name = "scrType" _
        OrElse sender.Columns(e.ColumnIndex).Name = "scrEx" _
        OrElse sender.Columns(e.ColumnIndex).Name = "skip" _
        OrElse sender.Columns(e.ColumnIndex).Name = "chAssign" Then
            SendKeys.Send("{F4}")

        End If
    End Sub

    ''' <summary>
    ''' Runs as a typed or chosen value is committed. With chkAllch checked, the value is copied to
    ''' every channel row of the current column.
    ''' </summary>
    Private Sub dgv_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs) Handles dgv.CellParsing
        Dim col, row As Integer
        Dim str As String

        If chkAllch.Checked = False Then
            'All ch を判定しない
            Exit Sub
        End If
        str = e.Value
        ' BU models fill columns 1 to 7 over rows 0 to 64 (65 channels); the other models fill
        ' columns 1 to 6 over rows 0 to 34 (35 channels).
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
            For col = 1 To 7 Step 1
                If dgv.CurrentCell.ColumnIndex = col Then
                    For row = 0 To 64 Step 1
                        dgv(col, row).Value = str
                    Next
                End If
            Next
        Else
            For col = 1 To 6 Step 1
                If dgv.CurrentCell.ColumnIndex = col Then
                    For row = 0 To 34 Step 1
                        dgv(col, row).Value = str
                    Next
                End If
            Next

            'PW
            For row = 31 To 35 Step 1
                dgv(1, row - 1).Value = strPow(0)
            Next
            'UC
            dgv(2, 14).Value = strUC(0)
            dgv(3, 14).Value = strScrCode(0)
            dgv(4, 14).Value = strScrType(0)
            dgv(5, 14).Value = strScrEx(0)

        End If
    End Sub

    Private Sub dgv_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellValueChanged

    End Sub

    Private Sub dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv.KeyDown

    End Sub


    Private Sub dgv_LostFocus(sender As Object, e As EventArgs) Handles dgv.LostFocus

    End Sub

    Private Sub dgv_MouseEnter(sender As Object, e As EventArgs) Handles dgv.MouseEnter

    End Sub

    Private Sub dgv_MouseUp(sender As Object, e As MouseEventArgs) Handles dgv.MouseUp

    End Sub

    ''' <summary>
    ''' The grid can reuse one editing control for many cells, so the handler is removed before it
    ''' is added; this keeps exactly one subscription however often editing starts.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv.EditingControlShowing
        ' 編集のために表示されているコントロールを取得
        Dim cb As DataGridViewComboBoxEditingControl =
            TryCast(e.Control, DataGridViewComboBoxEditingControl)
        If cb Is Nothing Then
            Return
        End If

        ' ドロップダウンリストが閉じたときのイベントハンドラを追加
        RemoveHandler cb.DropDownClosed, AddressOf dataGridViewComboBox_DropDownClosed
        AddHandler cb.DropDownClosed, AddressOf dataGridViewComboBox_DropDownClosed

    End Sub


    ' ドロップダウンリストが閉じたときイベントハンドラ
    Private Sub dataGridViewComboBox_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
        ' The cast succeeds because this handler is attached only to combo editing controls.
        ' Marking the cell dirty and then ending the edit commits the choice through the grid's
        ' parsing, so dgv_CellParsing runs and can spread the value when chkAllch is checked.
        Dim cb As DataGridViewComboBoxEditingControl =
            DirectCast(sender, DataGridViewComboBoxEditingControl)

        ' ComboBoxCellのCellValueChangedイベントを上げる
        ' すぐに値を変更する
        cb.EditingControlDataGridView.NotifyCurrentCellDirty(True)

        '確定して編集を終了する
        cb.EditingControlDataGridView.EndEdit()

        '---------------------------------------------------------------
        'このプロシージャはイベントハンドラですので、変更の停止、確定をイベントが発生した毎に発生させる必要があります。
        '-------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the button being checked and the button being cleared, so the
    ''' check makes ModelChanged run once per switch, for the newly checked button. This handler and
    ''' the BU70D one also run it on a clear while blModelChangedOnceDone is False.
    ''' </summary>
    Private Sub rdoModelS70_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelS70.CheckedChanged
        If rdoModelS70.Checked OrElse blModelChangedOnceDone = False Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub

    Private Sub rdoModelS71_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelS71.CheckedChanged
        If rdoModelS71.Checked Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub

    Private Sub rdoModelBU70D_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelBU70D.CheckedChanged
        If rdoModelBU70D.Checked OrElse blModelChangedOnceDone = False Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub


    Private Sub rdoModelBU71D_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelBU71D.CheckedChanged
        If rdoModelBU71D.Checked Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub

    Private Sub rdoModelM60_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelM60.CheckedChanged
        If rdoModelM60.Checked Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub

    Private Sub rdoModelM61_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelM61.CheckedChanged
        If rdoModelM61.Checked Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub

    Private Sub rdoModelBU60D_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelBU60D.CheckedChanged
        If rdoModelBU60D.Checked Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub

    Private Sub rdoModelBU61D_CheckedChanged(sender As Object, e As EventArgs) Handles rdoModelBU61D.CheckedChanged
        If rdoModelBU61D.Checked Then
            'Modelが変化
            ModelChanged(sender, e)
        End If
    End Sub

End Class
