' Reads a radio's settings over the serial link into the form and writes them back. Both handlers
' keep the same order: lock the controls with SetControl(False), set the baud rate, log in with
' SendLogin, run the distributor check when one of the four rdoModelBU options is checked, then
' move fixed-size blocks of hex text. The read splits each reply into shared strings such as
' strSys, strCh and strID and fills the controls through the Expand routines. The write rebuilds
' the same blocks with the Make routines and sends them one after another. Each path ends at
' BlockExit, which closes the port and unlocks the controls.
Option Strict On

Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Locks or unlocks the controls that could start another transfer or change the port while one
    ''' is running. Both handlers call it with False first and with True at BlockExit.
    ''' </summary>
    Private Sub SetControl(val As Boolean)
        WriteToolStripMenuItem.Enabled = val
        FileToolStripMenuItem.Enabled = val
        btRead.Enabled = val
        TabControl1.Enabled = val
        cmbCom.Enabled = val
    End Sub

    ''' <summary>
    ''' Builds the 4-digit hex address of channel ch, 32 bytes per channel. With baseAdr &amp;H2000
    ''' and ch 1 the sum is &amp;H2020, giving "2020". With ch 65 the sum is &amp;H2820.
    ''' </summary>
    Private Function MakeChAdr(baseAdr As Long, ch As Integer) As String
        ' Hex gives upper-case digits with no leading zeros, so a sum of &H20 comes back as "20"
        ' and is padded below to "0020". A sum above &HFFFF stays longer than 4 digits.
        Dim adr As String = Hex(baseAdr + 32 * ch)

        While (adr.Length < 4)
            adr = "0" & adr
        End While
        Return adr
    End Function

    ''' <summary>
    ''' Same as MakeChAdr, but with 16 bytes per ID. With baseAdr &amp;H1000, id 1 gives "1010" and
    ''' id 210 gives "1D20".
    ''' </summary>
    Private Function MakeIDadr(baseAdr As Long, id As Integer) As String
        Dim adr As String = Hex(baseAdr + 16 * id)

        While (adr.Length < 4)
            adr = "0" & adr
        End While
        Return adr
    End Function

    ''' <summary>
    ''' Sends the checked model's login and returns the reply. With no model selected nothing is
    ''' sent and the reply is "", so the read or write ends with the ERROR box.
    ''' </summary>
    Private Function SendLogin() As String
        ' Every login waits 100 for its reply, the shortest timeout used in this file.
        Dim stmp As String = ""

        If (rdoModelS70.Checked = True) Then
            stmp = sio.SioSendData("AL~DJ-DPS70", 100)

        ElseIf (rdoModelBU70D.Checked = True) Then
            stmp = sio.SioSendData("AL~DJ-BU70D", 100)

        ElseIf (rdoModelBU71D.Checked = True) Then
            stmp = sio.SioSendData("AL~DJ-BU71D", 100)

        ElseIf (rdoModelM60.Checked = True) Then
            stmp = sio.SioSendData("AL~DR-DPM60", 100)

        ElseIf (rdoModelM61.Checked = True) Then
            stmp = sio.SioSendData("AL~DR-DPM61", 100)

        ElseIf (rdoModelBU60D.Checked = True) Then
            stmp = sio.SioSendData("AL~DR-BU60D", 100)

        ElseIf (rdoModelBU61D.Checked = True) Then
            stmp = sio.SioSendData("AL~DR-BU61D", 100)

        ElseIf (rdoModelS71.Checked = True) Then
            stmp = sio.SioSendData("AL~DJ-DPS71", 100)
        End If
        Return stmp
    End Function

    ''' <summary>
    ''' Reads every block from the radio into the shared strings and the form. Each reply must have
    ''' the exact length checked for it, or the read jumps to ErrorAction.
    ''' </summary>
    Private Sub btRead_Click(sender As Object, e As System.EventArgs) Handles btRead.Click
        Dim i As Integer
        Dim stmp As String
        Dim tItem As Integer
        Dim tmp As Integer
        Dim iGrp As Integer
        Dim iCode As Integer
        Dim iVisible As Integer

        SetControl(False)

        ' The rate is set before the login so the whole exchange runs at BR_NML.
        sio.BAUD_RATE = BR_NML

        stmp = SendLogin()

        ' Only an exact "OK" goes on. "Locked" shows its own message and skips the ERROR box.
        If String.IsNullOrEmpty(stmp) = True Then
            GoTo ErrorAction
        ElseIf stmp = "Locked" Then
            MsgBox("無線機のロックを解除してください")

            GoTo BlockExit
        ElseIf stmp <> "OK" Then
            GoTo ErrorAction
        End If

        ' Each of these identity fields is queried only when its text box is visible, so hidden
        ' fields cost no round trip. An empty reply counts as a failure.
        If txtCSM.Visible = True Then
            stmp = sio.SioSendData("AL~CSM", 100)
            If String.IsNullOrEmpty(stmp) = True Then
                GoTo ErrorAction
            End If
            txtCSM.Text = stmp
        End If

        If txtSER.Visible = True Then
            stmp = sio.SioSendData("AL~SER", 100)
            If String.IsNullOrEmpty(stmp) = True Then
                GoTo ErrorAction
            End If
            txtSER.Text = stmp
        End If

        If txtVer.Visible = True Then
            stmp = sio.SioSendData("AL~VER", 100)
            If String.IsNullOrEmpty(stmp) = True Then
                GoTo ErrorAction
            End If

            txtVer.Text = stmp
        End If

        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True _
        OrElse rdoModelBU71D.Checked = True OrElse rdoModelBU61D.Checked = True Then

            ' The distributor field is the first &H20 hex characters of a &H80-character block.
            stmp = sio.SioSendData("AL~F0450R", 1000)
            If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H80) Then
            Else
                GoTo ErrorAction
            End If

            Dim s As String = ExpandHex2characters(Mid(stmp, 1, &H20))
            ' A distributor text that begins with "*" skips the check and only shows the radio's
            ' value in txtDistributor2.
            If Regex.IsMatch(txtDistributor.Text, "^\*") = True Then
                txtDistributor2.Text = s
            Else
                ' A decoded value that is non-empty and does not begin with "*" passes. Otherwise
                ' the form's distributor, converted to hex, must equal the raw field, or the read
                ' stops with a message and without the ERROR box.
                If (Regex.IsMatch(s, "^\*") = False) AndAlso (s <> "") Then
                    '初めて書き込みした無線機ならば
                Else
                    If (MakeCharacters2hex(txtDistributor.Text) <> Mid(stmp, 1, &H20)) Then
                        MsgBox("別のライターで書き込まれた無線機にはアクセスできません")
                        GoTo BlockExit
                    End If
                End If
            End If
        End If

        pbar.Value = 0
        ' There are 17 steps for the common blocks and 2 more for the two blocks that only the BU
        ' models read. Each step below adds 2 and takes 1, a net change of one.
        pbar.Maximum = 17
        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True _
        OrElse rdoModelBU71D.Checked = True OrElse rdoModelBU61D.Checked = True Then
            '機能アイコン有り
            pbar.Maximum += 2
        End If
        pbar.Visible = True
        pbar.Value += 2
        pbar.Value -= 1

        stmp = sio.SioSendData("AL~F0000M", 1000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H200) Then
        Else
            GoTo ErrorAction
        End If


        pbar.Value += 2
        pbar.Value -= 1

        strSysAll = stmp

        ' The &H200-character reply is split into four &H80 pieces at 1, &H81, &H101 and &H181.
        strSys = Mid(strSysAll, 1, &H80)
        strSys1 = Mid(strSysAll, &H81, &H80)
        strSys2 = Mid(strSysAll, &H101, &H80)
        strLis = Mid(strSysAll, &H181, &H80)

        stmp = sio.SioSendData("AL~F0180R", 1000)

        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H80) Then
        Else
            GoTo ErrorAction
        End If
        pbar.Value += 2
        pbar.Value -= 1

        strSys22 = stmp

        ' ExpandSettings is called only after strSys, strSys1, strSys2, strLis and strSys22 have
        ' all been assigned.
        ExpandSettings()

        stmp = sio.SioSendData("AL~F0204R", 1000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H80) Then
        Else
            GoTo ErrorAction
        End If
        pbar.Value += 2
        pbar.Value -= 1

        ' Only the first two hex characters of these &H80 replies are kept.
        strDisEntSet = Mid(stmp, 1, 2)
        ExpandDisEntSet()

        stmp = sio.SioSendData("AL~F0205R", 1000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H80) Then
        Else
            GoTo ErrorAction
        End If
        pbar.Value += 2
        pbar.Value -= 1

        strDisReset = Mid(stmp, 1, 2)
        ExpandDisReset()


        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True _
        OrElse rdoModelBU71D.Checked = True OrElse rdoModelBU61D.Checked = True Then
            stmp = sio.SioSendData("AL~F0100M", 1000)
            If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H200) Then
            Else
                GoTo ErrorAction
            End If

            pbar.Value += 2
            pbar.Value -= 1

            ' Only the first half (&H100 characters) of the &H200-character reply is kept.
            strHideSetmode = Mid(stmp, 1, &H100)
            ExpandHideSetmode()
        End If

        stmp = sio.SioSendData("AL~F0400R", 1000)

        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H80) Then
        Else
            GoTo ErrorAction
        End If
        pbar.Value += 2
        pbar.Value -= 1

        ' Four &H20-character pieces, each decoded into one of the four txtOpen boxes.
        strOpen(0) = Mid(stmp, 1, &H20)
        strOpen(1) = Mid(stmp, &H21, &H20)
        strOpen(2) = Mid(stmp, &H41, &H20)
        strOpen(3) = Mid(stmp, &H61, &H20)
        For tmp = 0 To 3
            txtOpen(tmp).Text = ExpandHex2characters(strOpen(tmp))
        Next

        stmp = sio.SioSendData("AL~F0900M", 1000)

        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H200) Then
        Else
            GoTo ErrorAction
        End If

        pbar.Value += 2
        pbar.Value -= 1

        strSMS(0) = Mid(stmp, 1, &H80)
        strSMS(1) = Mid(stmp, &H81, &H80)
        strSMS(2) = Mid(stmp, &H101, &H80)
        strSMS(3) = Mid(stmp, &H181, &H80)

        ExpandSMS(0)
        ExpandSMS(1)
        ExpandSMS(2)
        ExpandSMS(3)
        'チャンネルリスト１
        'Bank 0-31 (32Bank)
        stmp = sio.SioSendData("AL~F2000L", 2000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H800) Then
        Else
            GoTo ErrorAction
        End If


        pbar.Value += 2
        pbar.Value -= 1

        ' Each pass takes the first &H40 characters and drops them from stmp. The &H800 characters
        ' give exactly 32 channel strings, indexes 0 to 31.
        For i = 0 To 31
            strCh(i) = Mid(stmp, 1, &H40)
            stmp = Mid(stmp, &H41)
        Next

        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True _
        OrElse rdoModelBU71D.Checked = True OrElse rdoModelBU61D.Checked = True Then
            stmp = sio.SioSendData("AL~F2400L", 2000)
            If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H800) Then
            Else
                GoTo ErrorAction
            End If

            pbar.Value += 2
            pbar.Value -= 1

            For i = 32 To 63
                strCh(i) = Mid(stmp, 1, &H40)
                stmp = Mid(stmp, &H41)
            Next

            stmp = sio.SioSendData("AL~F2800R", 1000)
            If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H80) Then
            Else
                GoTo ErrorAction
            End If

            pbar.Value += 2
            pbar.Value -= 1

            ' The &H80-character reply holds two more channels, 64 and 65.
            For i = 64 To 65
                strCh(i) = Mid(stmp, 1, &H40)
                stmp = Mid(stmp, &H41)
            Next
            ' Channels 1 to 65 are expanded on BU models and 1 to 35 on the other models. The
            ' write sends the same ranges.
            For i = 1 To 65
                ExpandCh(i)
            Next
        Else
            ' Non-BU models read one &H200-character block, which gives four channels, 32 to 35.
            stmp = sio.SioSendData("AL~F2400M", 1000)
            If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H200) Then
            Else
                GoTo ErrorAction
            End If

            pbar.Value += 2
            pbar.Value -= 1

            For i = 32 To 35
                strCh(i) = Mid(stmp, 1, &H40)
                stmp = Mid(stmp, &H41)
            Next

            For i = 1 To 35
                ExpandCh(i)
            Next
        End If

        stmp = sio.SioSendData("AL~F1000L", 2000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H800) Then
        Else
            GoTo ErrorAction
        End If

        pbar.Value += 2
        pbar.Value -= 1

        ' ID strings are &H20 characters each, so each &H800 block holds 64 of them.
        For i = 0 To 63
            strID(i) = Mid(stmp, 1, &H20)
            stmp = Mid(stmp, &H21)
        Next

        stmp = sio.SioSendData("AL~F1400L", 2000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H800) Then
        Else
            GoTo ErrorAction
        End If
        pbar.Value += 2
        pbar.Value -= 1

        For i = 64 To 127
            strID(i) = Mid(stmp, 1, &H20)
            stmp = Mid(stmp, &H21)
        Next

        stmp = sio.SioSendData("AL~F1800L", 2000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H800) Then
        Else
            GoTo ErrorAction
        End If

        pbar.Value += 2
        pbar.Value -= 1

        For i = 128 To 191
            strID(i) = Mid(stmp, 1, &H20)
            stmp = Mid(stmp, &H21)
        Next

        stmp = sio.SioSendData("AL~F1C00L", 2000)
        If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H800) Then
        Else
            GoTo ErrorAction
        End If
        pbar.Value += 2
        pbar.Value -= 1

        ' Only 19 entries (192 to 210) are taken from the last block, and the rest of the reply is
        ' ignored.
        For i = 192 To (191 + 19)
            strID(i) = Mid(stmp, 1, &H20)
            stmp = Mid(stmp, &H21)
        Next

        ' Row r of dgv2 shows strID(r + 1), which covers 210 rows.
        For i = 1 To 19 + 191
            dgv2.Item(0, i - 1).Value = ExpandHex2characters(strID(i))
        Next

        ' A PIN reply of exactly five digits sets the box. The first four digits give the PIN
        ' index and the fifth gives the limit index, so "01233" selects 123 and 3. Any other
        ' non-empty reply unticks the box.
        stmp = sio.SioSendData("AL~PINM", 1000)

        ' An empty reply here skips the later steps and falls through to ErrorAction. Only the
        ' path through a non-empty PINS reply jumps straight to BlockExit.
        If (String.IsNullOrEmpty(stmp) = True) Then
            chkMasterPIN.Checked = False
        Else
            pbar.Value += 2
            pbar.Value -= 1

            If (Regex.IsMatch(stmp, "^[0-9]{5}$") = True) Then
                chkMasterPIN.Checked = True
                cmbMasterPIN.SelectedIndex = CInt(Val(Mid(stmp, 1, 4)))
                cmbMasterPINlimit.SelectedIndex = CInt(Val(Mid(stmp, 5, 1)))
            Else
                chkMasterPIN.Checked = False
            End If

            stmp = sio.SioSendData("AL~PINS", 1000)
            If (String.IsNullOrEmpty(stmp) = True) Then
                chkSetmodePIN.Checked = False
            Else
                pbar.Value += 2
                pbar.Value -= 1

                If (Regex.IsMatch(stmp, "^[0-9]{5}$") = True) Then
                    chkSetmodePIN.Checked = True
                    cmbSetmodePIN.SelectedIndex = CInt(Val(Mid(stmp, 1, 4)))
                Else
                    chkSetmodePIN.Checked = False
                End If

                If chkScrSp.Visible = True Then
                    stmp = sio.SioSendData("AL~SCREX", 1000)
                    If String.IsNullOrEmpty(stmp) = True Then
                        GoTo ErrorAction
                    End If

                    ' The pattern needs 25 characters: type (2 digits), group (3), code (2),
                    ' visible flag (2), then 16 hex characters of name.
                    If Regex.IsMatch(stmp, "^[0-9]{2}[0-9]{3}[0-9]{2}[0-9]{2}[0-9A-F]{16}$") = True Then
                        chkScrSp.Checked = True
                        ' The digits are read as decimal but range-checked against hex bounds, 16
                        ' to 63. A type of "16" selects index 0. The write adds 16 back to the
                        ' index.
                        tItem = CInt(Val(Mid(stmp, 1, 2)))
                        If (tItem >= &H10) AndAlso (tItem <= &H3F) Then
                            cmbScrSpType.SelectedIndex = tItem - &H10
                        Else
                            chkScrSp.Checked = False
                        End If

                        iGrp = CInt(Val(Mid(stmp, 3, 3)))
                        ' The group must be 1 to 511 and the code 1 to 50, and each is stored as
                        ' index value - 1. Any field out of range unticks the box but leaves the
                        ' other fields as set.
                        If (iGrp >= &H1) AndAlso (iGrp <= &H1FF) Then
                            cmbScrSpGrp.SelectedIndex = iGrp - &H1
                        Else
                            chkScrSp.Checked = False
                        End If

                        iCode = CInt(Val(Mid(stmp, 6, 2)))
                        If (iCode >= &H1) AndAlso (iCode <= &H32) Then
                            cmbScrSpCode.SelectedIndex = iCode - &H1
                        Else
                            chkScrSp.Checked = False
                        End If

                        iVisible = CInt(Val(Mid(stmp, 8, 2)))
                        If iVisible <= 1 Then
                            cmbScrSpVisible.SelectedIndex = iVisible
                        Else
                            chkScrSp.Checked = False
                        End If

                        txtScrSpName.Text = ExpandHex2characters(Mid(stmp, 10))

                    Else
                        chkScrSp.Checked = False
                    End If
                End If

                pbar.Value += 2
                pbar.Value -= 1

                ' When the bar ends one short of its maximum, the maximum is lowered so the bar
                ' shows as full.
                If pbar.Value = pbar.Maximum - 1 Then
                    pbar.Maximum -= 1
                End If


                ' The form now shows data read from the radio, so the title no longer names a
                ' file.
                TITLE_FILE_NAME = ""
                SetTitleBar()

                GoTo BlockExit
            End If
        End If


' Falls through into BlockExit, so the port is closed and the controls are unlocked after the
' ERROR box too.
ErrorAction:
        MsgBox("ERROR")

BlockExit:
        sio.SioClose()

        pbar.Visible = False
        SetControl(True)
    End Sub

    ''' <summary>
    ''' Writes the form to the selected model, the mirror of btRead_Click: the same login and
    ''' distributor check, then every block that the read reads back. The first reply that is not
    ''' OK stops it with the ERROR box; every exit reaches BlockExit.
    ''' </summary>
    Private Sub btWrite_Click(sender As Object, e As System.EventArgs) Handles btWrite.Click, WriteALLDataToolStripMenuItem.Click
        Dim i As Integer
        Dim stmp As String
        Dim cmds As New List(Of String)
        ' Decided once, so every BU-only block below follows the same choice.
        Dim isBU As Boolean = rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked _
        OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked

        SetControl(False)

        sio.BAUD_RATE = BR_NML

        stmp = SendLogin()

        If String.IsNullOrEmpty(stmp) = True Then
            GoTo ErrorAction
        ElseIf stmp = "Locked" Then
            MsgBox("無線機のロックを解除してください")
            GoTo BlockExit
        ElseIf stmp <> "OK" Then
            GoTo ErrorAction
        End If

        If isBU Then
            stmp = sio.SioSendData("AL~F0450R", 1000)
            If (String.IsNullOrEmpty(stmp) = False) AndAlso (stmp.Length = &H80) Then
            Else
                GoTo ErrorAction
            End If

            Dim s As String = ExpandHex2characters(Mid(stmp, 1, &H20))
            ' Unlike the read, a distributor that begins with "*" only skips the check, and
            ' nothing is copied to txtDistributor2.
            If Regex.IsMatch(txtDistributor.Text, "^\*") = False Then
                If (Regex.IsMatch(s, "^\*") = False) AndAlso (s <> "") Then
                    '初めて書き込みした無線機ならば
                Else
                    If (MakeCharacters2hex(txtDistributor.Text) <> Mid(stmp, 1, &H20)) Then
                        MsgBox("別のライターで書き込まれた無線機にはアクセスできません")
                        GoTo BlockExit
                    End If
                End If
            End If
            ' The form's distributor is always written, so the check on the next access compares
            ' against this value.
            cmds.Add("AL~F0450W" & MakeCharacters2hex(txtDistributor.Text))
        End If

        ' Every block is built before anything is sent, so no reply can arrive halfway through
        ' building a block.
        cmds.Add("AL~F0000W" & MakeSettings())
        cmds.Add("AL~F0180W" & strSys22)
        cmds.Add("AL~F0204W" & MakeSettingsDisEntSet())
        cmds.Add("AL~F0205W" & MakeSettingsDisReset())
        If isBU Then
            cmds.Add("AL~F0100W" & MakeHideSetmode())
        End If
        stmp = ""
        For i = 0 To 3
            stmp &= MakeCharacters2hex(txtOpen(i).Text)
        Next
        cmds.Add("AL~F0400W" & stmp)
        cmds.Add("AL~F0900W" & MakeSMS(0) & MakeSMS(1) & MakeSMS(2) & MakeSMS(3))
        ' One command per channel, each at its own 32-byte address: channel 1 goes to 2020 and
        ' channel 65 goes to 2820.
        For i = 1 To If(isBU, 65, 35)
            cmds.Add("AL~F" & MakeChAdr(&H2000, i) & "W" & MakeCh(i))
        Next
        ' Row i - 1 of dgv2 goes to ID address &H1000 + 16 * i, from 1010 up to 1D20.
        For i = 1 To 210
            cmds.Add("AL~F" & MakeIDadr(&H1000, i) & "W" & MakeCharacters2hex(CStr(dgv2(0, i - 1).Value)))
        Next

        ' The PINs in the form the read accepts; an unticked box clears the radio's.
        If chkMasterPIN.Checked Then
            ' Rebuilds the five digits the read parses: index 123 and limit 3 give "01233".
            cmds.Add("AL~PINMW" & Format(cmbMasterPIN.SelectedIndex, "0000") & CStr(cmbMasterPINlimit.SelectedIndex))
        Else
            cmds.Add("AL~PINMW")
        End If
        If chkSetmodePIN.Checked Then
            cmds.Add("AL~PINSW" & Format(cmbSetmodePIN.SelectedIndex, "0000") & "0")
        Else
            cmds.Add("AL~PINSW")
        End If
        If chkScrSp.Visible = True Then
            If chkScrSp.Checked Then
                ' Reverses the read's offsets. Type index 0 is sent as "16", and group and code
                ' are sent as index + 1, so the read maps them back to the same items. The name is
                ' cut to 16 hex characters to fit the read's pattern.
                cmds.Add("AL~SCREXW" & Format(cmbScrSpType.SelectedIndex + 16, "00") & Format(cmbScrSpGrp.SelectedIndex + 1, "000") _
                         & Format(cmbScrSpCode.SelectedIndex + 1, "00") & Format(cmbScrSpVisible.SelectedIndex, "00") _
                         & Mid(MakeCharacters2hex(txtScrSpName.Text), 1, 16))
            Else
                cmds.Add("AL~SCREXW")
            End If
        End If

        pbar.Value = 0
        ' One bar step per command, so the bar's maximum matches the number of commands.
        pbar.Maximum = cmds.Count
        pbar.Visible = True
        For Each stmp In cmds
            ' The reply must be exactly "OK". On the first other reply the loop stops, but the
            ' commands already sent stay applied on the radio.
            If sio.SioSendData(stmp, 1000) <> "OK" Then
                GoTo ErrorAction
            End If
            pbar.Value += 1
        Next
        GoTo BlockExit

ErrorAction:
        MsgBox("ERROR")

BlockExit:
        ' Every exit path of the write reaches this point, so the port is closed even after an
        ' error.
        sio.SioClose()

        pbar.Visible = False
        SetControl(True)
    End Sub

End Class
