' Transfers a radio's configuration over the serial link held in sio, in either direction. Both
' directions start the same way: SetControl(False) locks the form, SendLogin sends the checked
' model's login, a Locked reply stops with a prompt and any other reply but OK stops with ERROR,
' and for the two BU models the radio's distributor ID is then compared with txtDistributor.
' btRead_Click then fetches each memory block in turn, checks the reply length, slices it into the
' shared strings and arrays (strSysAll, strCh, strID and others) and hands them to the Expand
' routines. btWrite_Click instead builds every write command from the controls with the Make
' routines before sending any, then sends them one by one. Both leave through the same two labels,
' which close the port, hide the progress bar and unlock the controls.
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "変数の定義など"
    '無線機との通信結果

#End Region

    ''' <summary>
    ''' Called with False before any serial traffic and with True at both exit labels, so no second
    ''' transfer, file action or port change can start while one is running.
    ''' </summary>
    Private Sub SetControl(val As Boolean)
        WriteToolStripMenuItem.Enabled = val
        FileToolStripMenuItem.Enabled = val
        btRead.Enabled = val
        TabControl1.Enabled = val
        cmbCom.Enabled = val
    End Sub

    ''' <summary>
    ''' Gives the 4-digit hex address of channel ch as baseAdr + 32*ch, left-padded with zeros and
    ''' never cut. For example, &amp;H2000 and channel 1 give &amp;H2020, or "2020", and channel 65
    ''' gives "2820". The address step of 32 is half of a channel's 64 hex characters, which keeps
    ''' the mapping used by the read: strCh(32) came from the block at F2400.
    ''' </summary>
    Private Function MakeChAdr(baseAdr As Long, ch As Integer) As String
        Dim rtn As String

        rtn = Hex(baseAdr + 32 * ch)
        While rtn.Length < 4
            rtn = "0" & rtn
        End While

        Return rtn
    End Function

    ''' <summary>
    ''' Same scheme as MakeChAdr with a step of 16, half of an ID entry's 32 hex characters. For
    ''' example, &amp;H1000 and id 1 give "1010", and id 210 (16*210 = &amp;HD20) gives "1D20".
    ''' strID(64), read from F1400, maps back to &amp;H1400.
    ''' </summary>
    Private Function MakeIDadr(baseAdr As Long, id As Integer) As String
        Dim rtn As String

        rtn = Hex(baseAdr + 16 * id)
        While rtn.Length < 4
            rtn = "0" & rtn
        End While

        Return rtn
    End Function

    ''' <summary>
    ''' Sends the checked model's login and returns the reply. With no model selected nothing is
    ''' sent and the reply is "", so the read or write ends with ERROR.
    ''' </summary>
    Private Function SendLogin() As String
        Dim retStr As String = ""

        ' The radio buttons are tested in this order, and only the first checked one sends a
        ' login.
        If (rdoModelS70.Checked = True) Then
            retStr = sio.SioSendData("AL~DJ-DPS70", 100)
        ElseIf (rdoModelBU70D.Checked = True) Then
            retStr = sio.SioSendData("AL~DJ-BU70D", 100)
        ElseIf (rdoModelM60.Checked = True) Then
            retStr = sio.SioSendData("AL~DR-DPM60", 100)
        ElseIf (rdoModelBU60D.Checked = True) Then
            retStr = sio.SioSendData("AL~DR-BU60D", 100)
        ElseIf (rdoModelS71.Checked = True) Then
            retStr = sio.SioSendData("AL~DJ-DPS71", 100)
        End If
        Return retStr
    End Function

    Private Sub btRead_Click(sender As System.Object, e As System.EventArgs) Handles btRead.Click
        Dim retStr As String
        Dim i As Integer
        Dim retID As String

        '------------------------------開始----------------------------------------
        SetControl(False)

        sio.BAUD_RATE = BR_NML

        'モデル名,Login
        retStr = SendLogin()

        ' An empty reply means ERROR. "Locked" gets its own prompt and leaves without ERROR. Any
        ' other text but OK also means ERROR.
        If String.IsNullOrEmpty(retStr) Then GoTo EXIT_WITH_ERROR
        If (retStr = "Locked") Then
            MsgBox("無線機のロックを解除してください")
            GoTo EXIT_NO_MSG
        End If
        If (retStr <> "OK") Then GoTo EXIT_WITH_ERROR

        'CSM
        If (txtCSM.Visible = True) Then
            retStr = sio.SioSendData("AL~CSM", 100)
            If String.IsNullOrEmpty(retStr) Then GoTo EXIT_WITH_ERROR
            txtCSM.Text = retStr
        End If

        'シリアルNo
        If (txtSER.Visible = True) Then
            retStr = sio.SioSendData("AL~SER", 100)
            If String.IsNullOrEmpty(retStr) Then GoTo EXIT_WITH_ERROR
            txtSER.Text = retStr
        End If

        'バージョン
        If (txtVer.Visible = True) Then
            retStr = sio.SioSendData("AL~VER", 100)
            If String.IsNullOrEmpty(retStr) Then GoTo EXIT_WITH_ERROR
            txtVer.Text = retStr
        End If

        'ディストリビュータチェック
        If (rdoModelBU70D.Checked = True Or rdoModelBU60D.Checked = True) Then
            ' Only the first 32 hex characters of the 128-character reply are decoded as the
            ' radio's distributor ID. If the form's own ID starts with "*", the radio's ID is just
            ' copied into txtDistributor2. Otherwise access is refused only when the radio's ID is
            ' non-blank, does not start with "*" and differs: form "ABC" against radio "XYZ" stops
            ' here, while radio "" or "*..." goes on.
            retStr = sio.SioSendData("AL~F0450R", 1000)
            If Not String.IsNullOrEmpty(retStr) Then
                If (retStr.Length <> 128) Then GoTo EXIT_WITH_ERROR
                retID = ExpandHex2characters(Mid(retStr, 1, 32))
                If (Regex.IsMatch(txtDistributor.Text, "^\*")) Then
                    '未書き込みの場合
                    txtDistributor2.Text = retID
                Else
                    '書き込み済みの場合
                    If (Regex.IsMatch(retID, "^\*") = False) And
                        (retID <> "") Then
                        If (retID <> txtDistributor.Text) Then
                            MsgBox("別のライターで書き込まれた無線機にはアクセスできません")
                            GoTo EXIT_NO_MSG
                        End If
                    End If
                End If
            Else
                GoTo EXIT_WITH_ERROR
            End If
        End If

        '初期化
        pbar.Value = 0
        ' Counting the net +1 per step gives 16 steps in total: 1 at the start and 1 for each
        ' block and PIN reply. The BU models have 2 more, one for F0100M and one for F2400L plus
        ' F2800R instead of F2400M. So Maximum is 17 (or 19) and the bar ends at 16 (or 18). The
        ' check before the end lowers Maximum by one to match, so the bar shows full. Each +2 must
        ' stay within Maximum: the last one goes from 15 to 17.
        pbar.Maximum = 4 * 4 + 1
        If (rdoModelBU70D.Checked = True Or rdoModelBU60D.Checked = True) Then
            pbar.Maximum = pbar.Maximum + 2
        End If
        pbar.Visible = True

        '分母が奇数の場合，最後まで行かないため
        pbar.Value = pbar.Value + 2
        pbar.Value -= 1

        '------------------------------システム/リストテーブル----------------------------------------
        retStr = sio.SioSendData("AL~F0000M", 1000)
        If Not String.IsNullOrEmpty(retStr) Then
            ' Every block reply is length-checked before use. Commands ending in R must return 128
            ' characters, M 512 and L 2048, and a wrong length or an empty reply goes to ERROR.
            If (retStr.Length <> 512) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        strSysAll = retStr
        ' Mid is 1-based, so the 512 characters split into four 128-character pieces: 1–128,
        ' 129–256, 257–384 and 385–512.
        strSys = Mid(strSysAll, 1, 128)
        strSys1 = Mid(strSysAll, 129, 128)
        strSys2 = Mid(strSysAll, 257, 128)
        strLis = Mid(strSysAll, 385, 128)

        retStr = sio.SioSendData("AL~F0180R", 1000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 128) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        strSys22 = retStr

        '機能設定
        ExpandSettings()


        'Disable パス有効/無効化，リセット
        retStr = sio.SioSendData("AL~F0204R", 1000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 128) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        ' Only the first 2 characters of the 128-character reply are kept. F0205R below is handled
        ' the same way.
        strDisEntSet = Mid(retStr, 1, 2)
        ExpandDisEntSet()

        'Disable パスリセット
        retStr = sio.SioSendData("AL~F0205R", 1000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 128) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        strDisReset = Mid(retStr, 1, 2)
        ExpandDisReset()

        'モード設定
        If (rdoModelBU70D.Checked = True Or rdoModelBU60D.Checked = True) Then
            retStr = sio.SioSendData("AL~F0100M", 1000)
            If Not String.IsNullOrEmpty(retStr) Then
                If (retStr.Length <> 512) Then GoTo EXIT_WITH_ERROR
                pbar.Value = pbar.Value + 2
                pbar.Value -= 1
            Else
                GoTo EXIT_WITH_ERROR
            End If

            ' Only the first 256 of the 512 characters are kept.
            strHideSetmode = Mid(retStr, 1, 256)
            ExpandHideSetmode()
        End If


        'オープンメッセージ
        retStr = sio.SioSendData("AL~F0400R", 1000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 128) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        strOpen(0) = Mid(retStr, 1, 32)     '16文字
        strOpen(1) = Mid(retStr, 33, 32)
        strOpen(2) = Mid(retStr, 65, 32)
        strOpen(3) = Mid(retStr, 97, 32)

        For i = 0 To 3
            txtOpen(i).Text = ExpandHex2characters(strOpen(i))
        Next

        'SMS
        retStr = sio.SioSendData("AL~F0900M", 1000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 512) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        strSMS(0) = Mid(retStr, 1, 128)
        strSMS(1) = Mid(retStr, 129, 128)
        strSMS(2) = Mid(retStr, 257, 128)
        strSMS(3) = Mid(retStr, 385, 128)

        ExpandSMS(0)
        ExpandSMS(1)
        ExpandSMS(2)
        ExpandSMS(3)

        '------------------------------チャンネルテーブル----------------------------------------
        'チャンネルテーブル
        retStr = sio.SioSendData("AL~F2000L", 2000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 2048) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        ' Each pass takes 64 characters off the front of retStr and shortens it, so 2048
        ' characters fill strCh(0) to strCh(31) in order.
        For i = 0 To 31
            strCh(i) = Mid(retStr, 1, 64)
            retStr = Mid(retStr, 65)
        Next

        If (rdoModelBU70D.Checked = True Or rdoModelBU60D.Checked = True) Then
            'チャンネルテーブル2(BU70D/BU60Dのみ)
            retStr = sio.SioSendData("AL~F2400L", 2000)
            If Not String.IsNullOrEmpty(retStr) Then
                If (retStr.Length <> 2048) Then GoTo EXIT_WITH_ERROR
                pbar.Value = pbar.Value + 2
                pbar.Value -= 1
            Else
                GoTo EXIT_WITH_ERROR
            End If

            ' The BU models take 32 more entries from F2400L and 2 from the 128-character F2800R,
            ' which makes indices up to 65. The other models take only 4 entries from the
            ' 512-character F2400M, up to index 35. ExpandCh then runs from 1 to that top index.
            For i = 32 To 63
                strCh(i) = Mid(retStr, 1, 64)
                retStr = Mid(retStr, 65)
            Next

            'チャンネルテーブル3(BU70D/BU60Dのみ)
            retStr = sio.SioSendData("AL~F2800R", 1000)
            If Not String.IsNullOrEmpty(retStr) Then
                If (retStr.Length <> 128) Then GoTo EXIT_WITH_ERROR
                pbar.Value = pbar.Value + 2
                pbar.Value -= 1
            Else
                GoTo EXIT_WITH_ERROR
            End If

            For i = 64 To 65
                strCh(i) = Mid(retStr, 1, 64)
                retStr = Mid(retStr, 65)
            Next

            For i = 1 To 65
                ExpandCh(i)
            Next
        Else
            'チャンネルテーブル2~5(BU70D/BU60D以外)
            retStr = sio.SioSendData("AL~F2400M", 1000)
            If Not String.IsNullOrEmpty(retStr) Then
                If (retStr.Length <> 512) Then GoTo EXIT_WITH_ERROR
                pbar.Value = pbar.Value + 2
                pbar.Value -= 1
            Else
                GoTo EXIT_WITH_ERROR
            End If

            For i = 32 To 35
                strCh(i) = Mid(retStr, 1, 64)
                retStr = Mid(retStr, 65)
            Next

            For i = 1 To 35
                ExpandCh(i)
            Next
        End If
        '------------------------------IDコード履歴テーブル----------------------------------------
        'IDコード履歴テーブル
        retStr = sio.SioSendData("AL~F1000L", 2000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 2048) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        ' ID entries are 32 characters each, so the first three blocks fill 64 entries apiece
        ' (0–63, 64–127, 128–191). From F1C00L only the first 19 entries are taken (192–210).
        For i = 0 To 63
            strID(i) = Mid(retStr, 1, 32)
            retStr = Mid(retStr, 33)
        Next

        'IDコードテーブル 1
        retStr = sio.SioSendData("AL~F1400L", 2000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 2048) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        For i = 64 To 127
            strID(i) = Mid(retStr, 1, 32)
            retStr = Mid(retStr, 33)
        Next


        'IDコードテーブル 2
        retStr = sio.SioSendData("AL~F1800L", 2000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 2048) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        For i = 128 To 191
            strID(i) = Mid(retStr, 1, 32)
            retStr = Mid(retStr, 33)
        Next

        'IDコードテーブル 3
        retStr = sio.SioSendData("AL~F1C00L", 2000)
        If Not String.IsNullOrEmpty(retStr) Then
            If (retStr.Length <> 2048) Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1
        Else
            GoTo EXIT_WITH_ERROR
        End If

        For i = 192 To 210
            strID(i) = Mid(retStr, 1, 32)
            retStr = Mid(retStr, 33)
        Next

        'IDコードテーブル
        For i = 1 To 210
            ' Grid row i-1 shows strID(i), so the 210 rows hold entries 1 to 210.
            dgv2.Item(0, i - 1).Value = ExpandHex2characters(strID(i))
        Next

        'MasterPIN
        retStr = sio.SioSendData("AL~PINM", 1000)
        ' An empty MasterPIN reply only unticks the box. The success exit is reached only inside
        ' both Else branches, so an empty PINM or PINS reply still falls through to ERROR.
        If (String.IsNullOrEmpty(retStr)) Then
            '2016/3/3追加
            chkMasterPIN.Checked = False
        Else
            pbar.Value = pbar.Value + 2
            pbar.Value -= 1

            '2016/3/3追加
            If (Regex.IsMatch(retStr, "^[0-9]{5}$")) Then
                chkMasterPIN.Checked = True
                cmbMasterPIN.SelectedIndex = Val(Mid(retStr, 1, 4))
                cmbMasterPINlimit.SelectedIndex = Val(Mid(retStr, 5, 1))
            Else
                chkMasterPIN.Checked = False
            End If

            'SetmodePIN
            retStr = sio.SioSendData("AL~PINS", 1000)
            If String.IsNullOrEmpty(retStr) Then
                '2016/3/3追加
                chkSetmodePIN.Checked = False
            Else
                pbar.Value = pbar.Value + 2
                pbar.Value -= 1

                '2016/3/3追加
                If (Regex.IsMatch(retStr, "^[0-9]{5}$")) Then
                    chkSetmodePIN.Checked = True
                    ' Only the first four digits are used here, and the fifth is ignored.
                    cmbSetmodePIN.SelectedIndex = Val(Mid(retStr, 1, 4))
                Else
                    chkSetmodePIN.Checked = False
                End If

                'ScrSp
                If chkScrSp.Visible = True Then
                    retStr = sio.SioSendData("AL~SCREX", 1000)
                    If String.IsNullOrEmpty(retStr) Then GoTo EXIT_WITH_ERROR

                    ' The reply is 25 characters: type (2 digits), group (3), code (2), visibility
                    ' (2) and 16 hex characters of name. Each field is range-checked on its own.
                    ' Type 16–63 maps to index 0–47, group 1–511 to 0–510, code 1–50 to 0–49, and
                    ' visibility 0–1 stays as is. One field out of range unticks chkScrSp, but the
                    ' valid fields are still shown. For example, "16" "001" "01" "00" gives index
                    ' 0 in all four combos.
                    If Regex.IsMatch(retStr, "^[0-9]{2}[0-9]{3}[0-9]{2}[0-9]{2}[0-9A-F]{16}$") Then
                        chkScrSp.Checked = True
                        i = Val(Mid(retStr, 1, 2))
                        If (16 <= i) And (i <= 63) Then
                            cmbScrSpType.SelectedIndex = i - 16
                        Else
                            chkScrSp.Checked = False
                        End If
                        i = Val(Mid(retStr, 3, 3))
                        If (1 <= i) And (i <= 511) Then
                            cmbScrSpGrp.SelectedIndex = i - 1
                        Else
                            chkScrSp.Checked = False
                        End If
                        i = Val(Mid(retStr, 6, 2))
                        If (1 <= i) And (i <= 50) Then
                            cmbScrSpCode.SelectedIndex = i - 1
                        Else
                            chkScrSp.Checked = False
                        End If
                        i = Val(Mid(retStr, 8, 2))
                        If (i <= 1) Then
                            cmbScrSpVisible.SelectedIndex = i
                        Else
                            chkScrSp.Checked = False
                        End If
                        txtScrSpName.Text = ExpandHex2characters(Mid(retStr, 10))
                    Else
                        chkScrSp.Checked = False
                    End If
                End If
                pbar.Value = pbar.Value + 2
                pbar.Value -= 1
                ' When the last step leaves Value one short of Maximum, Maximum is lowered so the
                ' bar ends full.
                If (pbar.Value = pbar.Maximum - 1) Then
                    pbar.Maximum -= 1
                End If

                ' After a successful read the title is redrawn with TITLE_FILE_NAME empty.
                TITLE_FILE_NAME = ""
                SetTitleBar()
                GoTo EXIT_NO_MSG
            End If
        End If
' Reached by every GoTo EXIT_WITH_ERROR and by falling past a branch that does not jump. It shows
' ERROR and then runs into the common cleanup below.
EXIT_WITH_ERROR:
        MsgBox("ERROR")
EXIT_NO_MSG:
        sio.SioClose()
        pbar.Visible = False
        SetControl(True)
    End Sub

    ''' <summary>
    ''' Writes the form to the selected model, the mirror of btRead_Click: the same login and
    ''' distributor check, then every block that the read reads back. The first reply that is not
    ''' OK ends it with ERROR; the exit labels unlock the controls.
    ''' </summary>
    Private Sub btWrite_Click(sender As System.Object, e As System.EventArgs) Handles btWrite.Click, WriteALLDataToolStripMenuItem.Click
        Dim retStr As String
        Dim retID As String
        Dim i As Integer
        Dim cmds As New List(Of String)
        ' Computed once, so the model check, the channel count and the BU-only blocks all follow
        ' the same choice.
        Dim isBU As Boolean = (rdoModelBU70D.Checked = True Or rdoModelBU60D.Checked = True)

        SetControl(False)

        sio.BAUD_RATE = BR_NML

        'モデル名,Login
        retStr = SendLogin()

        If String.IsNullOrEmpty(retStr) Then GoTo EXIT_WITH_ERROR
        If (retStr = "Locked") Then
            MsgBox("無線機のロックを解除してください")
            GoTo EXIT_NO_MSG
        End If
        If (retStr <> "OK") Then GoTo EXIT_WITH_ERROR

        'ディストリビュータチェック
        If isBU Then
            retStr = sio.SioSendData("AL~F0450R", 1000)
            ' Unlike the read, an empty reply or a wrong length here means ERROR. If the form's ID
            ' starts with "*", the comparison is skipped. For the BU models, txtDistributor is
            ' always written back.
            If String.IsNullOrEmpty(retStr) OrElse (retStr.Length <> 128) Then GoTo EXIT_WITH_ERROR
            retID = ExpandHex2characters(Mid(retStr, 1, 32))
            If Not Regex.IsMatch(txtDistributor.Text, "^\*") Then
                '書き込み済みの場合
                If (Regex.IsMatch(retID, "^\*") = False) And (retID <> "") And (retID <> txtDistributor.Text) Then
                    MsgBox("別のライターで書き込まれた無線機にはアクセスできません")
                    GoTo EXIT_NO_MSG
                End If
            End If
            cmds.Add("AL~F0450W" & MakeCharacters2hex(txtDistributor.Text))
        End If

        '------------------------------システム/リストテーブル----------------------------------------
        cmds.Add("AL~F0000W" & MakeSettings())
        ' strSys22 is sent as it is stored, not rebuilt from any control in this method.
        cmds.Add("AL~F0180W" & strSys22)
        cmds.Add("AL~F0204W" & MakeSettingsDisEntSet())
        cmds.Add("AL~F0205W" & MakeSettingsDisReset())
        If isBU Then
            cmds.Add("AL~F0100W" & MakeHideSetmode())
        End If
        'オープンメッセージ
        retStr = ""
        For i = 0 To 3
            retStr = retStr & MakeCharacters2hex(txtOpen(i).Text)
        Next
        cmds.Add("AL~F0400W" & retStr)
        'SMS
        cmds.Add("AL~F0900W" & MakeSMS(0) & MakeSMS(1) & MakeSMS(2) & MakeSMS(3))
        '------------------------------チャンネルテーブル----------------------------------------
        For i = 1 To If(isBU, 65, 35)
            ' Each channel is written with its own command at MakeChAdr(&H2000, i), so i = 1 goes
            ' to F2020 and i = 65 to F2820.
            cmds.Add("AL~F" & MakeChAdr(&H2000, i) & "W" & MakeCh(i))
        Next
        '------------------------------IDコードテーブル----------------------------------------
        For i = 1 To 210
            cmds.Add("AL~F" & MakeIDadr(&H1000, i) & "W" & MakeCharacters2hex(dgv2.Item(0, i - 1).Value))
        Next

        'MasterPIN / SetmodePIN: an unticked box clears the radio's
        If chkMasterPIN.Checked Then
            ' Rebuilds the five-digit form that the read accepts: index 123 and limit 3 give
            ' "AL~PINMW01233". The SetmodePIN command uses "0" as its fifth digit.
            cmds.Add("AL~PINMW" & Format(cmbMasterPIN.SelectedIndex, "0000") & cmbMasterPINlimit.SelectedIndex)
        Else
            cmds.Add("AL~PINMW")
        End If
        If chkSetmodePIN.Checked Then
            cmds.Add("AL~PINSW" & Format(cmbSetmodePIN.SelectedIndex, "0000") & "0")
        Else
            cmds.Add("AL~PINSW")
        End If
        'ScrSp
        If chkScrSp.Visible = True Then
            If chkScrSp.Checked Then
                ' Reverses the read's parse. Type index 0 gives "16", group index 0 gives "001",
                ' code index 0 gives "01" and visibility 0 gives "00", followed by at most 16 hex
                ' characters of the name.
                cmds.Add("AL~SCREXW" & Format(cmbScrSpType.SelectedIndex + 16, "00") & Format(cmbScrSpGrp.SelectedIndex + 1, "000") & Format(cmbScrSpCode.SelectedIndex + 1, "00") & Format(cmbScrSpVisible.SelectedIndex, "00") & Mid(MakeCharacters2hex(txtScrSpName.Text), 1, 16))
            Else
                cmds.Add("AL~SCREXW")
            End If
        End If

        pbar.Value = 0
        ' One step per command. The non-BU models send 253 commands (254 with ScrSp), and the BU
        ' models send 285 (or 286).
        pbar.Maximum = cmds.Count
        pbar.Visible = True
        For Each retStr In cmds
            ' The first reply that is not OK, empty ones included, stops the loop. Commands
            ' already sent are not taken back.
            If sio.SioSendData(retStr, 1000) <> "OK" Then GoTo EXIT_WITH_ERROR
            pbar.Value = pbar.Value + 1
        Next
        GoTo EXIT_NO_MSG

EXIT_WITH_ERROR:
        MsgBox("ERROR")
EXIT_NO_MSG:
        ' Both exits close the port and unlock the controls. The success path jumps straight here,
        ' so no message is shown.
        sio.SioClose()
        pbar.Visible = False
        SetControl(True)
    End Sub

End Class
