' Flashes firmware to a radio over a serial link, manages the radio's Bluetooth pairings, and
' handles a few small form toggles, alongside three enums that number the radio settings and grid
' cells. Flashing loads a .mot image through cpu, probes the radio with "AL" commands through
' sio.SioSendData, compares the model bytes the radio reports with the image, then hands off to
' cpu.FlashMacro. The pairing handlers send "AL~BTPI…" style commands, fill listPairing, and send
' the first 12 characters of a selected entry back to connect to it or delete it. strRx holds the
' last reply, and each handler that talks to the radio closes the port before returning.
Imports System.Windows.Forms.DataGridView

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take implicit values from 0 in declaration order, so HS_NON is 0 and HS_UC is 1;
    ''' inserting a member renumbers every one after it.
    ''' </summary>
    Public Enum hidesettings
        HS_NON
        HS_UC
        HS_SCR_CODE
        HS_SCR_TYPE
        HS_CHILD
        HS_ENABLE_IND
        HS_IND_TARGET
        HS_MY_ID
        HS_MY_GRP
        HS_IND_SW_YOUR_ID
        HS_IND_SW_GRP
        HS_IND_SW_ALL
        HS_EMG_TARGET
        HS_SUB_TARGET
        HS_UD_KEY
        HS_PLAY_LIST
        HS_REC
        HS_REC_ERASE
        HS_REC_SILENT
        HS_RX_SMS_LIST
        HS_SMS_ERASE
        HS_TX_SMS_LIST
        HS_ENABLE_SMS
        HS_SMS_AUTO_DISP
        HS_TX_POWER
        HS_MG_BODY
        HS_MG_EXT
        HS_MG_EMG
        HS_PTT_HOLD
        HS_CB
        HS_VOX
        HS_VOX_LV
        HS_NC
        HS_NOISE_SUPPRESS
        HS_TONE_SUPPRESS
        HS_BCLO
        HS_VOICE_LEVELING
        HS_LFIL
        HS_HFIL
        HS_NOT_SUBJECT_SIG
        HS_SQL
        HS_RX_GAIN
        HS_BELL
        HS_MELODY
        HS_VOICE
        HS_LOWBATT_ALM
        HS_TX_ALM
        HS_WEAK_ALM
        HS_EARPHONE_CHECK
        HS_LAMP
        HS_COLOR
        HS_DIMMER
        HS_CONTRAST2
        HS_DIMMER_RGB
        HS_HIDE
        HS_FREQ_MODE
        HS_SMETER_DISP
        HS_RSSI_DISP
        HS_BEEP
        HS_STARTP
        HS_ENDP
        HS_BS
        HS_APO
        HS_SKY_EN
        HS_SEPARATE
        HS_SPK
        HS_PRV_CH
        HS_SIDE_BTN
        HS_SUB_PTT
        HS_SCAN_TYPE
        HS_SCAN_CH
        HS_VOL_EXT
        HS_VOL_FIX
        HS_VOL_LV
        HS_VOL_MAX
        HS_VOL_MIN
        HS_DUAL_EN
        HS_DUAL_CH0
        HS_DUAL_CH1
        HS_DUAL_TIMER
        HS_DUAL_SPD
        HS_ENABLE_EMG
        HS_ENABLE_EMG_RX
        HS_ALM_SOUND_ONLY
        HS_ALM_EMG_SOUND
        HS_ALM_EMG_SILENT
        HS_ALM_VOICE_TX
        HS_ALM_RX
        HS_ALM_COUNT
        HS_ALM_RESEND
        HS_EMG_BP_IN
        HS_EMG_BP_OUT
        HS_LIS
        HS_LIS_M1AXIS
        HS_LIS_THS0
        HS_LIS_M1TIME
        HS_LIS_THS1
        HS_LIS_REMOCON
        HS_TEMP
        HS_TEMP_H
        HS_TEMP_L
        HS_EN_BK2
        HS_BK2_CH
        HS_BK2_GRP
        HS_BK2_TX_VOL
        HS_BK2_RX_VOL
        HS_DEVICE_INFO
        HS_BK2_THRESH
        HS_BK2_HYST
        HS_SCR_CODE_EX
        HS_RPT
        HS_CUSTOMER_MODE
        HS_CUSTOMER_VOICE_LV
        HS_CUSTOMER_TOUCH_LV
        HS_CUSTOMER_TIME_OUT
        HS_CUSTOMER_KEEP_TM
        HS_BUSY_ALARM
        HS_BT_ENABLE
        HS_OUT3V
        HS_VOX_MICON
        HS_BT_LIST
    End Enum

    ''' <summary>
    ''' Also numbered implicitly from 0, but in a different order from hidesettings, so members with
    ''' the same name need not share a value. For example, TX_POWER is 4 here while HS_TX_POWER is
    ''' 24.
    ''' </summary>
    Public Enum settings
        SEPARATE
        UC
        SCR_CODE
        SCR_TYPE
        TX_POWER
        CHILD
        ENABLE_IND
        IND_TARGET
        MY_ID
        MY_GRP
        IND_SW_YOUR_ID
        IND_SW_GRP
        IND_SW_ALL
        EMG_TARGET
        SUB_TARGET
        UD_KEY
        REC
        REC_SILENT
        ENABLE_SMS
        SMS_AUTO_DISP
        MG_BODY
        MG_EXT
        MG_EMG
        PTT_HOLD
        CB
        VOX
        VOX_MICON
        VOX_LV
        NC
        NOISE_SUPPRESS
        TONE_SUPPRESS
        BCLO
        VOICE_LEVELING
        LFIL
        HFIL
        NOT_SUBJECT_SIG
        SQL
        RX_GAIN
        BELL
        MELODY
        VOICE
        LOWBATT_ALM
        TX_ALM
        WEAK_ALM
        EARPHONE_CHECK
        BUSY_ALARM
        LAMP
        COLOR
        DIMMER
        CONTRAST2
        DIMMER_RGB
        HIDE
        FREQ_MODE
        SMETER_DISP
        RSSI_DISP
        BEEP
        STARTP
        ENDP
        BS
        APO
        SKY_EN
        SPK
        PRV_CH
        SIDE_BTN
        SUB_PTT
        SCAN_TYPE
        VOL_EXT
        VOL_FIX
        VOL_LV
        VOL_MAX
        VOL_MIN
        CUSTOMER_MODE
        CUSTOMER_VOICE_LV
        CUSTOMER_TOUCH_LV
        CUSTOMER_TIME_OUT
        CUSTOMER_KEEP_TM
        BT_ENABLE
        DUAL_EN
        DUAL_CH0
        DUAL_CH1
        DUAL_TIMER
        DUAL_SPD
        ENABLE_EMG
        ENABLE_EMG_RX
        ALM_SOUND_ONLY
        ALM_EMG_SOUND
        ALM_EMG_SILENT
        ALM_VOICE_TX
        ALM_RX
        ALM_COUNT
        ALM_RESEND
        EMG_BP_IN
        EMG_BP_OUT
        LIS
        LIS_M1AXIS
        LIS_THS0
        LIS_M1TIME
        LIS_THS1
        TEMP
        TEMP_H
        TEMP_L
        NOW_CH
        KEY_LOCK
        DIS_RESET
        DIS_ENTSET
        SETMODE_EXPAND
        PLAY_LIST
        REC_ERASE
        RX_SMS_LIST
        SMS_ERASE
        TX_SMS_LIST
        DEVICE_INFO
    End Enum

    '-----------------------------------------------------------
    Private Sub btnFlash_Click(sender As System.Object, e As System.EventArgs) Handles btnFlash.Click
        ' Controls stay disabled for the whole flash; both the ERR and DONE paths end at
        ' SetControl(True).
        SetControl(False)
        txtFlash.Text = ""

        ' The image is loaded again from the path in txtMOT. If that fails, the button is disabled
        ' and the path cleared, so btnOpenMOT must be used again before another flash.
        If False = cpu.OpenBinFile(txtMOT.Text) Then
            btnFlash.Enabled = False
            txtMOT.Text = ""
            GoTo ERR
        End If

        txtFlash.Text = "Uart check"
        ' If the radio does not answer "OK" to "AL", the port is reopened at BR_NML (115200
        ' baud), with a 100 ms pause after closing, and probed again.
        If sio.SioSendData("AL", 200) <> "OK" Then
            sio.SioClose()
            System.Threading.Thread.Sleep(100)
            sio.BAUD_RATE = BR_NML
            If sio.SioSendData("AL", 200) <> "OK" Then
            End If
        End If

        ' The eight reply characters must match the eight image bytes from &HFFF00. If they
        ' differ, the image is still accepted when those eight bytes are all &HFF. Only a
        ' non-empty reply is checked; a shorter one differs where it ends.
        strRx = sio.SioSendData("AL" & "~" & "WHO", 200)
        If strRx <> "" Then
            Dim i As Integer
            For i = 0 To 7
                ' The length test comes first, so Mid and Asc are never reached past the end of a
                ' short reply. A three-character reply stops the loop at i = 3 and falls to the
                ' all-&HFF check.
                If i >= strRx.Length OrElse cpu(&HFFF00 + i) <> Asc(Mid(strRx, (i + 1), 1)) Then
                    Exit For
                End If
            Next

            ' A For loop that runs to the end leaves i at 8, so 8 here means all eight bytes
            ' matched.
            If i <> 8 Then
                For i = 0 To 7
                    If cpu(&HFFF00 + i) <> &HFF Then
                        Exit For
                    End If
                Next
                If i <> 8 Then
                    MsgBox("MODEL NG")
                    GoTo DONE
                End If
            End If
        End If

        ' The port is closed and reset to BR_NML after probing, so the flash starts from a closed
        ' port at the normal rate whichever probe rate answered.
        sio.SioClose()
        System.Threading.Thread.Sleep(100)
        sio.BAUD_RATE = BR_NML

        ' The size and the two flags are set on cpu ahead of FlashMacro so that call sees them.
        cpu.ROM_SIZE = &H180 '384KByte
        cpu.SKIP_FONT = True
        cpu.INCLUDE_OS = False

        ' txtFlash and pbar are passed so the flash can report progress; a False result goes to
        ' the error message.
        If False = cpu.FlashMacro(True, txtFlash, pbar) Then GoTo ERR

        GoTo DONE
ERR:
        MsgBox("ERROR")
DONE:
        ' ERR falls through into DONE after its message, so the baud reset, port close, hidden
        ' progress bar and re-enabled controls happen on every exit.
        sio.BAUD_RATE = BR_NML
        sio.SioClose()

        pbar.Visible = False
        SetControl(True)
    End Sub

    Private Sub btReadPIN_Click(sender As Object, e As EventArgs) Handles btReadPIN.Click
        ' The PIN query uses the normal rate and a 1000 ms timeout, and the port is closed before
        ' the reply is examined.
        sio.BAUD_RATE = BR_NML
        strRx = sio.SioSendData("AL" & "~" & "PINM", 1000)
        sio.SioClose()
        ' Only a 5-digit reply is shown.
        If Not String.IsNullOrEmpty(strRx) AndAlso strRx.Length = 5 Then
            MsgBox(strRx)
        End If
    End Sub

    Private Sub btChkAll_Click(sender As Object, e As EventArgs) Handles btChkAll.Click
        Dim i As Integer
        ' Nothing happens unless the BU70D or BU60D model is selected. The loop bound comes from
        ' arSettingsLabel, so chkSettings needs at least that many boxes.
        If rdoModelBU70D.Checked = True OrElse rdoModelBU60D.Checked = True Then
            ' The first box decides: ticked clears them all, otherwise all are ticked.
            Dim tick As Boolean = Not chkSettings(0).Checked
            For i = 0 To arSettingsLabel.Length - 1
                chkSettings(i).Checked = tick
            Next
        End If
    End Sub

    Private Sub btCSMclear_Click(sender As Object, e As EventArgs) Handles btCSMclear.Click
        txtCSM.Text = ""
    End Sub

    Private Sub btSERclear_Click(sender As Object, e As EventArgs) Handles btSERclear.Click
        txtSER.Text = ""
    End Sub

    Private Sub btnOpenMOT_Click(sender As Object, e As EventArgs) Handles btnOpenMOT.Click
        ' An empty path leaves the loaded image, the path box and the Flash button as they were.
        Dim path As String = SelectOpenFile("mot(*.mot)|*.mot|すべてのファイル(*.*)|*.*")
        If path <> "" Then
            If cpu.OpenBinFile(path) = True Then
                btnFlash.Enabled = True
                txtMOT.Text = path
            Else
                btnFlash.Enabled = False
                txtMOT.Text = ""
            End If
        End If
    End Sub

    Private Sub chkMasterPIN_CheckedChanged(sender As Object, e As EventArgs) Handles chkMasterPIN.CheckedChanged
        ' The combo is shown only while the box is both ticked and visible, and cmbMasterPINlimit
        ' copies that state.
        cmbMasterPIN.Visible = chkMasterPIN.Checked AndAlso chkMasterPIN.Visible
        cmbMasterPINlimit.Visible = cmbMasterPIN.Visible
    End Sub

    Private Sub chkSetmodePIN_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetmodePIN.CheckedChanged
        ' The same rule as the master PIN: ticked and visible.
        cmbSetmodePIN.Visible = chkSetmodePIN.Checked AndAlso chkSetmodePIN.Visible
    End Sub

    Private Sub dgv_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellContentClick

    End Sub

    Private Sub chkScrSp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkScrSp.CheckedChanged
        ' The group's visibility simply follows the check box.
        If chkScrSp.Checked = True Then
            grpScrSp.Visible = True
        Else
            grpScrSp.Visible = False
        End If

    End Sub

    ' タイトルバーのテキストを設定する
    Private Sub SetTitleBar()
        ' Only the first 29 characters of the assembly name are kept; a shorter name is used
        ' whole. For a name "ABC", the title is "ABC " followed by the distributor text and
        ' TITLE_FILE_NAME.
        Me.Text = Mid(Me.GetType().Assembly.GetName().Name, 1, 29) + " " + txtDistributor.Text + TITLE_FILE_NAME
    End Sub

    Private Sub btReadPairing_Click(sender As Object, e As EventArgs) Handles btReadPairing.Click
        Dim retry As Integer = 10
        Dim cnt As Integer
        Dim num As Integer

        ' Only an empty reply, or one that is neither NG nor one character, uses up a retry. That
        ' allows up to 10 tries, with a 100 ms timeout each and 200 ms between them.
        While retry <> 0
            strRx = sio.SioSendData("AL" & "~" & "BTPI?", 100)

            ' "NG" is tested before it could count as a long reply, so it does not use up a retry
            ' and ends the loop at once.
            If String.IsNullOrEmpty(strRx) = True OrElse (strRx <> "NG" AndAlso strRx.Length > 1) Then
                retry -= 1
                If retry <> 0 Then
                    Threading.Thread.Sleep(200)
                Else
                    MsgBox("ペアリング情報を取得できませんでした")
                    Exit While
                End If
            ElseIf strRx = "NG" Then
                MsgBox("Bluetoothの設定をONにしてからボタンを押してください")
                Exit While
            Else
                ' "0" is caught before the general one-character case, so an empty pairing list
                ' gives its own message instead of an empty loop.
                If strRx = "0" Then
                    MsgBox("ペアリングされた機器はありません")
                    listPairing.Items.Clear()
                    Exit While
                ElseIf strRx.Length = 1 Then
                    listPairing.Items.Clear()
                    ' Because the count is a single character, at most nine entries are requested.
                    ' For a reply of "3", BTPI0, BTPI1 and BTPI2 are each queried with a 100 ms
                    ' timeout.
                    num = CInt(strRx)
                    For cnt = 0 To num - 1
                        strRx = sio.SioSendData("AL" & "~" & "BTPI" & cnt, 100)
                        ' Each reply is cut to its first 99 characters before it is listed.
                        listPairing.Items.Add(Mid(strRx, 1, 99))
                    Next
                    Exit While
                End If
            End If
        End While

        ' The port is closed on every exit from the loop: success, "NG", or retries used up.
        sio.SioClose()
    End Sub

    Private Sub btnListClear_Click(sender As Object, e As EventArgs) Handles btnListClear.Click
        listPairing.Items.Clear()
    End Sub

    Private Sub btConnectPairing_Click(sender As Object, e As EventArgs) Handles btConnectPairing.Click
        ' The first 12 characters of the selected entry are appended to BTSID, and txtDebug shows
        ' the exact command sent.
        If listPairing.SelectedItem <> "" Then
            txtDebug.Text = "AL" & "~" & "BTSID" & Mid(listPairing.SelectedItem, 1, 12)
            strRx = sio.SioSendData("AL" & "~" & "BTSID" & Mid(listPairing.SelectedItem, 1, 12), 100)
        End If

        sio.SioClose()
    End Sub

    Private Sub btDeletePairing_Click(sender As Object, e As EventArgs) Handles btDeletePairing.Click
        If listPairing.SelectedItem <> "" Then
            txtDebug.Text = "AL" & "~" & "BTPC" & Mid(listPairing.SelectedItem, 1, 12)

            ' Deletion waits 500 ms for a reply, longer than the 100 ms connect wait. Only "OK"
            ' counts as success; an empty or any other reply gives the failure message.
            strRx = sio.SioSendData("AL" & "~" & "BTPC" & Mid(listPairing.SelectedItem, 1, 12), 500)
            If String.IsNullOrEmpty(strRx) = True Then
                MsgBox("ペアリング情報を解除できませんでした。")
            ElseIf strRx = "OK" Then
                MsgBox("ペアリング情報を解除しました")
            Else
                MsgBox("ペアリング情報を解除できませんでした")
            End If
        End If

        sio.SioClose()
    End Sub

    ''' <summary>
    ''' Values are set explicitly from 0 to 7, so reordering the members does not change them.
    ''' </summary>
    Public Enum cell
        name = 0
        pow = 1
        uc = 2
        scrCode = 3
        scrType = 4
        scrEx = 5
        skip = 6
        chAssign = 7
    End Enum

End Class
