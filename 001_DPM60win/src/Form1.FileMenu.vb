' Loads and saves a line-based settings file encoded in Shift JIS, where each line is "KEY:value",
' and builds the hex record for each channel row of the grid. Open picks a file filter from the
' checked model radio button, then reads every line and sends it, by a regex match on its key, to
' an Expand routine or straight into a control. Save writes START first, then the settings,
' opening texts, SMS, channel, ID and PIN records and the optional fields, and ends with END.
' Channel, opening and ID records are kept in the shared arrays strCh, strOpen and strID. The
' lookup arrays (strPow, strUC and the others) turn a grid cell's text into the index that is
' stored as hex.
Imports System.ComponentModel


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the record for 1-based channel ch from grid row ch-1. For each column it searches a
    ''' lookup array for the cell's text and writes the matching index as hex at fixed positions in
    ''' strCh(ch). If no entry matches, those positions keep their old characters. The Mid statement
    ''' overwrites in place and never lengthens the string, so strCh(ch) must already be long enough
    ''' for every position written here.
    ''' </summary>
    Private Function MakeCh(ByVal ch As Integer) As String
        Dim i As Integer
        Dim aX As String
        '传播量
        For i = 0 To strPow.Length - 1
            If (dgv.Item(1, ch - 1).Value = strPow(i)) Then
                ' Example: a cell equal to strPow(3) gives Hex(3) = "3", which is padded to "03"
                ' and stored at positions 5-6.
                aX = Hex(i)
                Do While (Len(aX) < 2)
                    aX = "0" & aX
                Loop
                Mid(strCh(ch), 5, 2) = aX
                Exit For
            End If
        Next
        'UC选择
        For i = 0 To strUC.Length - 1
            If (dgv.Item(2, ch - 1).Value = strUC(i)) Then
                aX = Hex(i)
                Do While (Len(aX) < 4)
                    aX = "0" & aX
                Loop
                ' Two-byte fields are stored low byte first. For example, index 300 gives "012C",
                ' so positions 9-10 receive "2C" and positions 11-12 receive "01".
                Mid(strCh(ch), 11, 2) = Mid(aX, 1, 2)
                Mid(strCh(ch), 9, 2) = Mid(aX, 3, 2)
                Exit For
            End If
        Next
        '限制代码
        For i = 0 To strScrCode.Length - 1
            If (dgv.Item(3, ch - 1).Value = strScrCode(i)) Then
                aX = Hex(i)
                Do While (Len(aX) < 4)
                    aX = "0" & aX
                Loop
                Mid(strCh(ch), 15, 2) = Mid(aX, 1, 2)
                Mid(strCh(ch), 13, 2) = Mid(aX, 3, 2)
                Exit For
            End If
        Next
        '限制类型
        For i = 0 To strScrType.Length - 1
            If (dgv.Item(4, ch - 1).Value = strScrType(i)) Then
                aX = Hex(i)
                Do While (Len(aX) < 2)
                    aX = "0" & aX
                Loop
                Mid(strCh(ch), 17, 2) = aX
                Exit For
            End If
        Next
        '限制扩展
        For i = 0 To strScrEx.Length - 1
            If (dgv.Item(5, ch - 1).Value = strScrEx(i)) Then
                ' This field stores the index plus one. The first entry encodes as "0001", which
                ' puts "01" at positions 21-22 and "00" at positions 23-24.
                aX = Hex(i + 1)
                Do While (Len(aX) < 4)
                    aX = "0" & aX
                Loop
                Mid(strCh(ch), 23, 2) = Mid(aX, 1, 2)
                Mid(strCh(ch), 21, 2) = Mid(aX, 3, 2)
                Exit For
            End If
        Next
        '跳过
        For i = 0 To strSkip.Length - 1
            If (dgv.Item(6, ch - 1).Value = strSkip(i)) Then
                aX = Hex(i)
                Do While (Len(aX) < 2)
                    aX = "0" & aX
                Loop
                Mid(strCh(ch), 7, 2) = aX
                Exit For
            End If
        Next
        '频道访问码
        If (rdoModelBU70D.Checked Or rdoModelBU60D.Checked) Then
            For i = 0 To arChAssign.Length - 1
                If (dgv.Item(7, ch - 1).Value = arChAssign(i)) Then
                    ' The last entry of arChAssign encodes as "A5" rather than its index. The
                    ' access code is taken from the grid only for BU70D and BU60D; all other
                    ' models store "00".
                    If (i = arChAssign.Length - 1) Then
                        aX = "A5"
                    Else
                        aX = Hex(i)
                        Do While (Len(aX) < 2)
                            aX = "0" & aX
                        Loop
                    End If
                    Mid(strCh(ch), 3, 2) = aX
                    Exit For
                End If
            Next
        Else
            Mid(strCh(ch), 3, 2) = "00"
        End If
        '名称
        Mid(strCh(ch), 31, 32) = MakeCharacters2hex(dgv.Item(0, ch - 1).Value)

        ' The caller gets back the same string that stays in strCh(ch), so saving also refreshes
        ' the shared array.
        Return strCh(ch)
    End Function

    ''' <summary>
    ''' Returns the chosen path, or "" when the dialog is not confirmed. The menu handlers treat ""
    ''' as a cancel and stop.
    ''' </summary>
    Private Function SelectOpenFile(ByVal filter As String) As String
        Dim dialog As New OpenFileDialog
        Dim result As String = ""
        If (Not String.IsNullOrEmpty(filter)) Then
            dialog.Filter = filter
        End If
        dialog.FilterIndex = 0
        'ダイアログボックスを閉じる前に現在のフォルダを復元するように
        dialog.RestoreDirectory = True
        'すでに存在するファイル名を指定する
        dialog.CheckFileExists = False
        'すでに存在するパスを指定する
        dialog.CheckPathExists = True
        If dialog.ShowDialog() = DialogResult.OK Then
            result = dialog.FileName
        End If
        Return (result)
    End Function

    Private Function SelectSaveFile(ByVal filter As String) As String
        Dim dialog As New SaveFileDialog
        Dim result As String = ""
        ' When the serial field is shown, the suggested file name is the receipt number, followed
        ' by the serial in parentheses if one is set. For example, receipt "R1" with serial "5"
        ' suggests "R1(5)".
        If (txtSER.Visible) Then
            dialog.FileName = txtReceiptNo.Text
            If (txtSER.Text = "") Then
            Else
                dialog.FileName &= "(" + txtSER.Text + ")"
            End If
        End If
        If (Not String.IsNullOrEmpty(filter)) Then
            dialog.Filter = filter
        End If
        dialog.FilterIndex = 0
        'ダイアログボックスを閉じる前に現在のフォルダを復元するように
        dialog.RestoreDirectory = True
        'すでに存在するファイル名を指定する
        dialog.CheckFileExists = False
        'すでに存在するパスを指定する
        dialog.CheckPathExists = True
        If dialog.ShowDialog() = DialogResult.OK Then
            result = dialog.FileName
        End If
        Return (result)
    End Function

    ''' <summary>
    ''' Reads the whole file, then applies each recognised record to the shared strings and
    ''' controls. START, END and unknown keys fall through every branch and are ignored.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        Dim mDir As String
        Dim str1 As Integer
        Dim i As Integer
        Dim ch As Integer
        Dim id As Integer
        Dim openingfile As String
        '文字コードの"Shift JIS"を取得
        Dim enc As System.Text.Encoding
        enc = System.Text.Encoding.GetEncoding("shift_jis")

        '開くファイル選択
        If (rdoModelS70.Checked) Then
            openingfile = SelectOpenFile("S70 files(*.S70)|*.S70")
        ElseIf (rdoModelS71.Checked) Then
            openingfile = SelectOpenFile("S71 files(*.S71)|*.S71")
        ElseIf (rdoModelBU70D.Checked) Then
            openingfile = SelectOpenFile("BU70D files(*.B70)|*.B70")
        ElseIf (rdoModelBU60D.Checked) Then
            openingfile = SelectOpenFile("BU60D files(*.B60)|*.B60")
        Else
            openingfile = SelectOpenFile("M60 files(*.M60)|*.M60")
        End If
        If (String.IsNullOrEmpty(openingfile)) Then
            Exit Sub
        End If
        mDir = openingfile

        Try
            Dim strs() As String
            strs = System.IO.File.ReadAllLines(mDir, enc)

            For i = 0 To strs.Length - 1
                Dim aX22() As String
                ' The limit of 2 splits only at the first colon, so a value may itself contain
                ' colons.
                aX22 = Split(strs(i), ":", 2)

                ' The keys CH00 to CH69 pass the pattern. Only numbers below 66 for BU70D/BU60D,
                ' or below 36 for the other models, are stored, so channels beyond the current
                ' model's count are skipped.
                If (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^CH[0123456][0-9]$")) Then
                    ch = Val(System.Text.RegularExpressions.Regex.Replace(aX22(0), "CH", ""))
                    If (rdoModelBU70D.Checked Or rdoModelBU60D.Checked) Then
                        If (ch < 66) Then
                            strCh(ch) = aX22(1)
                            ExpandCh(ch)
                        End If
                    Else
                        If (ch < 36) Then
                            strCh(ch) = aX22(1)
                            ExpandCh(ch)
                        End If
                    End If
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^SETTINGS$")) Then
                    strSysAll = aX22(1)
                    ExpandSettings()
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^SETTINGS22$")) Then
                    strSys22 = aX22(1)
                    ExpandSettings()
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^DIS_RESET$")) Then
                    strDisReset = aX22(1)
                    ExpandDisReset()
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^DIS_ENTSET$")) Then
                    strDisEntSet = aX22(1)
                    ExpandDisEntSet()
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^HIDE_SETMODE")) Then
                    strHideSetmode = aX22(1)
                    ExpandHideSetmode()
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^OPENING[0123]$")) Then
                    id = Val(System.Text.RegularExpressions.Regex.Replace(aX22(0), "OPENING", ""))
                    strOpen(id) = aX22(1)
                    txtOpen(id).Text = ExpandHex2characters(strOpen(id))
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^SMS[0123]$")) Then
                    id = Val(System.Text.RegularExpressions.Regex.Replace(aX22(0), "SMS", ""))
                    strSMS(id) = aX22(1)
                    ExpandSMS(id)
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^ID[012][0-9][0-9]$")) Then
                    id = Val(System.Text.RegularExpressions.Regex.Replace(aX22(0), "ID", ""))
                    strID(id) = aX22(1)
                    dgv2.Item(0, id - 1).Value = ExpandHex2characters(strID(id))
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^PINM$")) Then
                    ' Layout of the PINM value: character 1 is the enable flag, characters 2-5 are
                    ' the PIN index and character 6 is the limit index. For example, "101233"
                    ' checks the box and selects index 123 with limit 3.
                    If (Mid(aX22(1), 1, 1) = "1") Then
                        chkMasterPIN.Checked = True
                    Else
                        chkMasterPIN.Checked = False
                    End If
                    cmbMasterPIN.SelectedIndex = Val(Mid(aX22(1), 2, 4))
                    cmbMasterPINlimit.SelectedIndex = Val(Mid(aX22(1), 6, 1))
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^PINS$")) Then
                    If (Mid(aX22(1), 1, 1) = "1") Then
                        chkSetmodePIN.Checked = True
                    Else
                        chkSetmodePIN.Checked = False
                    End If
                    cmbSetmodePIN.SelectedIndex = Val(Mid(aX22(1), 2, 4))
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^SCRSP$")) Then
                    If (chkScrSp.Visible) Then
                        ' The value must be 2, 3, 2 and 2 digits followed by 16 hex characters.
                        ' Each field is range-checked in turn. A field out of range unchecks the
                        ' box, but the later fields are still applied. Example: "16" selects type
                        ' index 0 and "001" selects group index 0.
                        If (System.Text.RegularExpressions.Regex.IsMatch(aX22(1), "^[0-9]{2}[0-9]{3}[0-9]{2}[0-9]{2}[0-9A-F]{16}$")) Then
                            chkScrSp.Checked = True
                            str1 = Val(Mid(aX22(1), 1, 2))
                            If (16 <= str1 And str1 <= 63) Then
                                cmbScrSpType.SelectedIndex = str1 - 16
                            Else
                                chkScrSp.Checked = False
                            End If
                            str1 = Val(Mid(aX22(1), 3, 3))
                            If (1 <= str1 And str1 <= 511) Then
                                cmbScrSpGrp.SelectedIndex = str1 - 1
                            Else
                                chkScrSp.Checked = False
                            End If
                            str1 = Val(Mid(aX22(1), 6, 2))
                            If (1 <= str1 And str1 <= 50) Then
                                cmbScrSpCode.SelectedIndex = str1 - 1
                            Else
                                chkScrSp.Checked = False
                            End If
                            str1 = Val(Mid(aX22(1), 8, 2))
                            If (str1 <= 1) Then
                                cmbScrSpVisible.SelectedIndex = str1
                            Else
                                chkScrSp.Checked = False
                            End If
                            ' The special name is everything from character 10 onward, which is
                            ' the 16 hex characters the pattern required.
                            txtScrSpName.Text = ExpandHex2characters(Mid(aX22(1), 10))
                        Else
                            chkScrSp.Checked = False
                        End If
                    End If
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^CSM$")) Then
                    txtCSM.Text = aX22(1)
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^SER$")) Then
                    txtSER.Text = aX22(1)
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^VER$")) Then
                    txtVer.Text = aX22(1)
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^RECEIPT_NO$")) Then
                    txtReceiptNo.Text = aX22(1)
                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(aX22(0), "^DISTRIBUTOR2$")) Then
                    txtDistributor2.Text = aX22(1)
                End If
            Next
            ' The title bar shows the path only after every line has been handled. If an exception
            ' occurs, the message box appears and the title stays unchanged.
            TITLE_FILE_NAME = " [" & mDir & "]"
            SetTitleBar()
        Catch ex As Exception
            MessageBox.Show(Err.Description, "ERROR")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the records in the order Open expects, rebuilding most values from the controls as it
    ''' goes. Any exception ends the save and is reported in a message box.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        Dim mDir As String
        Dim ch As Integer
        Dim id As Integer
        Dim saveingfile As String
        Dim value As String
        '文字コードの"Shift JIS"を取得
        Dim enc As System.Text.Encoding
        enc = System.Text.Encoding.GetEncoding("shift_jis")

        '保存するファイル選択
        If (rdoModelS70.Checked) Then
            saveingfile = SelectSaveFile("S70 files(*.S70)|*.S70")
        ElseIf (rdoModelS71.Checked) Then
            saveingfile = SelectSaveFile("S71 files(*.S71)|*.S71")
        ElseIf (rdoModelBU70D.Checked) Then
            saveingfile = SelectSaveFile("BU70D files(*.B70)|*.B70")
        ElseIf (rdoModelBU60D.Checked) Then
            saveingfile = SelectSaveFile("BU60D files(*.B60)|*.B60")
        Else
            saveingfile = SelectSaveFile("M60 files(*.M60)|*.M60")
        End If
        If (String.IsNullOrEmpty(saveingfile)) Then
            Exit Sub
        End If
        mDir = saveingfile

        Try
            'ファイルを書き込む
            If (rdoModelS70.Checked) Then
                ' WriteAllText creates or truncates the file with the START line. Every later
                ' record is appended, reopening the file for each line.
                System.IO.File.WriteAllText(mDir, "START:S70" & vbCrLf, enc)
            ElseIf (rdoModelS71.Checked) Then
                System.IO.File.WriteAllText(mDir, "START:S71" & vbCrLf, enc)
            ElseIf (rdoModelBU70D.Checked) Then
                System.IO.File.WriteAllText(mDir, "START:BU70D" & vbCrLf, enc)
            ElseIf (rdoModelBU60D.Checked) Then
                System.IO.File.WriteAllText(mDir, "START:BU60D" & vbCrLf, enc)
            Else
                System.IO.File.WriteAllText(mDir, "START:M60" & vbCrLf, enc)
            End If


            System.IO.File.AppendAllText(mDir, "SETTINGS:" & Me.MakeSettings() & vbCrLf, enc)
            ' SETTINGS22 is written from strSys22 exactly as it was last loaded; it is not rebuilt
            ' from controls.
            System.IO.File.AppendAllText(mDir, "SETTINGS22:" & strSys22 & vbCrLf, enc)
            System.IO.File.AppendAllText(mDir, "DIS_RESET:" & Me.MakeSettingsDisReset() & vbCrLf, enc)
            System.IO.File.AppendAllText(mDir, "DIS_ENTSET:" & Me.MakeSettingsDisEntSet() & vbCrLf, enc)
            System.IO.File.AppendAllText(mDir, "HIDE_SETMODE:" & Me.MakeHideSetmode() & vbCrLf, enc)

            For id = 0 To 3
                ' strOpen is refreshed from the text boxes before it is written, so the shared
                ' array matches the saved file.
                strOpen(id) = Me.MakeCharacters2hex(txtOpen(id).Text)
                System.IO.File.AppendAllText(mDir, "OPENING" & id & ":" & strOpen(id) & vbCrLf, enc)
            Next

            For id = 0 To 3
                System.IO.File.AppendAllText(mDir, "SMS" & id & ":" & Me.MakeSMS(id) & vbCrLf, enc)
            Next

            ' The channel counts, 65 for BU70D/BU60D and 35 otherwise, match the limits Open
            ' accepts. Format "00" produces keys such as CH01, which fit the CH pattern.
            If (rdoModelBU70D.Checked Or rdoModelBU60D.Checked) Then
                For ch = 1 To 65
                    System.IO.File.AppendAllText(mDir, "CH" & Format(ch, "00") & ":" & MakeCh(ch) & vbCrLf, enc)
                Next
            Else
                For ch = 1 To 35
                    System.IO.File.AppendAllText(mDir, "CH" & Format(ch, "00") & ":" & MakeCh(ch) & vbCrLf, enc)
                Next
            End If

            ' Writes 210 ID rows as ID001 to ID210, each also stored back into strID.
            For id = 1 To 210
                strID(id) = Me.MakeCharacters2hex(dgv2.Item(0, id - 1).Value)
                System.IO.File.AppendAllText(mDir, "ID" & Format(id, "000") & ":" & strID(id) & vbCrLf, enc)
            Next

            If (chkMasterPIN.Checked) Then
                value = "1"
            Else
                value = "0"
            End If
            ' The limit index is appended without formatting. Open reads only one character for
            ' it, so only indices 0 to 9 round-trip.
            System.IO.File.AppendAllText(mDir, "PINM:" & value & Format(cmbMasterPIN.SelectedIndex, "0000") & cmbMasterPINlimit.SelectedIndex & vbCrLf, enc)

            If (chkSetmodePIN.Checked) Then
                value = "1"
            Else
                value = "0"
            End If
            System.IO.File.AppendAllText(mDir, "PINS:" & value & Format(cmbSetmodePIN.SelectedIndex, "0000") & vbCrLf, enc)

            If (chkScrSp.Visible AndAlso chkScrSp.Enabled) Then
                If (chkScrSp.Checked AndAlso grpScrSp.Visible) Then
                    ' Type is stored as index+16, and group and code as index+1. This reverses the
                    ' subtraction done on load. For example, type 0, group 0, code 4 and visible 1
                    ' give "16001" + "05" + "01", followed by the first 16 characters of the hex
                    ' name.
                    value = Format(cmbScrSpType.SelectedIndex + 16, "00") & Format(cmbScrSpGrp.SelectedIndex + 1, "000") & Format(cmbScrSpCode.SelectedIndex + 1, "00") & Format(cmbScrSpVisible.SelectedIndex, "00") & Mid(Me.MakeCharacters2hex(txtScrSpName.Text), 1, 16)
                Else
                    ' "0000000" does not fit the Open pattern, so reading this file back leaves
                    ' the special box unchecked.
                    value = "0000000"
                End If
                System.IO.File.AppendAllText(mDir, "SCRSP:" & value & vbCrLf, enc)
            End If

            ' Each optional field is saved only while its text box is visible, so the current
            ' model decides which lines the file contains.
            If (txtCSM.Visible) Then
                System.IO.File.AppendAllText(mDir, "CSM:" & txtCSM.Text & vbCrLf, enc)
            End If
            If (txtSER.Visible) Then
                System.IO.File.AppendAllText(mDir, "SER:" & txtSER.Text & vbCrLf, enc)
            End If
            If (txtVer.Visible) Then
                System.IO.File.AppendAllText(mDir, "VER:" & txtVer.Text & vbCrLf, enc)
            End If
            If (txtReceiptNo.Visible) Then
                System.IO.File.AppendAllText(mDir, "RECEIPT_NO:" & txtReceiptNo.Text & vbCrLf, enc)
            End If
            If (txtDistributor2.Visible) Then
                System.IO.File.AppendAllText(mDir, "DISTRIBUTOR2:" & txtDistributor2.Text & vbCrLf, enc)
            End If
            ' Open has no branch for the END marker, so it is skipped when the file is read back.
            System.IO.File.AppendAllText(mDir, "END:" & vbCrLf, enc)

            TITLE_FILE_NAME = " [" & mDir & "]"
            SetTitleBar()
        Catch ex As Exception
            MessageBox.Show(Err.Description, "ERROR")
        End Try
    End Sub


    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        TabControl1.Focus()
    End Sub

    Private Sub cmbCom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCom.SelectedIndexChanged
        ' Copies the selected port item into sio.COMM whenever the combo box selection changes.
        sio.COMM = cmbCom.SelectedItem
    End Sub

    Private Sub bt00_Click(sender As Object, e As EventArgs) Handles bt00.Click
        ' Calls MakeHideSetmode and discards the value it returns.
        MakeHideSetmode()
    End Sub

    Private Sub txt1_KeyDown(sender As Object, e As KeyEventArgs) Handles txt1.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Exit Sub
        End If

    End Sub

    Private Sub HelpToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        Model.ShowDialog()
    End Sub
End Class
