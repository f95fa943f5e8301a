' Writes firmware images to the connected unit over the serial link, manages the unit's Bluetooth
' pairing list, and handles a few small form toggles, with enums that fix index positions for
' cells, hidden settings and settings. Each command goes through sio.SioSendData, and each handler
' that sends one ends by calling sio.SioClose, so the handlers share the port state and the
' form-level reply string strRx. Flashing reloads the .mot image through cpu.OpenBinFile, checks
' the link, compares the model code stored in the image with the unit's WHO reply, and then hands
' off to cpu.FlashMacro. Pairing entries read into listPairing are later cut to their first 12
' characters to build the connect and delete commands.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '本体設定

    'セル構造体
    Public Enum cell
        ''' <summary>
        ''' The explicit values pin each member to positions 0 through 7, so reordering the members
        ''' would not shift any index taken from them.
        ''' </summary>
        name = 0
        pow = 1
        uc = 2
        scrCode = 3
        scrType = 4
        scrEx = 5
        skip = 6
        chAssign = 7
    End Enum

    'ホントの本体設定、移行データの項目

    '非表示設定
    Public Enum hidesettings
        ''' <summary>
        ''' Only HS_NON has an explicit value; the rest count upward from it, so HS_UC is 1 and
        ''' HS_SCR_CODE is 2, and inserting a member shifts every later value. The order differs
        ''' from the settings enum (HS_TX_POWER comes after the SMS entries here, but TX_POWER is
        ''' fourth there), so a value of one enum cannot be cast to the other.
        ''' </summary>
        HS_NON = 0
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

    '本体設定
    Public Enum settings    'NAMEごとに違う
        'DPM-60,61
        SEPARATE = 0
        ''' <summary>
        ''' Members count upward from SEPARATE = 0, so UC is 1 and SCR_TYPE is 3; adding a member
        ''' anywhere except the end renumbers everything after it.
        ''' </summary>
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
        BUSY_ALARM      'DPM60（RGB）
        LAMP
        COLOR
        DIMMER
        CONTRAST2      'DPM60（RGB）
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
        SPK             'DPM60
        SPK_IN          'DPM60（RGB）
        BT_KEY
        BT_NC
        PRV_CH
        SIDE_BTN
        SUB_PTT
        SCAN_TYPE
        VOL_EXT
        VOL_FIX
        VOL_LV
        VOL_MAX
        VOL_MIN
        CUSTOMER_MODE   'DPM60（RGB）
        CUSTOMER_VOICE_LV   'DPM60（RGB）
        CUSTOMER_TOUCH_LV   'DPM60（RGB）
        CUSTOMER_TIME_OUT   'DPM60（RGB）
        CUSTOMER_KEEP_TM        'DPM60（RGB）
        BT_ENABLE       'DPM60（RGB）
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
        LIS_M1AXIS      'DPM-61
        LIS_THS0        'DPM-61
        LIS_M1TIME      'DPM-61
        LIS_THS1        'DPM-61
        TEMP            'DPM-61
        TEMP_H
        TEMP_L
        'DPM60以降
        NOW_CH          'DPM60（RGB）
        KEY_LOCK        'DPM60（RGB）
        DIS_RESET       'DPM60（RGB）
        DIS_ENTSET      'DPM60（RGB）
        SETMODE_EXPAND      'DPM60（RGB）
        PLAY_LIST
        REC_ERASE
        RX_SMS_LIST
        SMS_ERASE
        TX_SMS_LIST
        DEVICE_INFO
    End Enum

    Private Sub btReadPIN_Click(sender As Object, e As EventArgs) Handles btReadPIN.Click
        Dim strDat As String

        ' The rate is set to BR_NML before the query, and the port is closed before the reply is
        ' checked.
        sio.BAUD_RATE = BR_NML
        strDat = sio.SioSendData("AL~PINM", 1000)
        sio.SioClose()
        ' A null or empty reply, or one of any length other than 5, leaves the handler with no
        ' message.
        If (Not String.IsNullOrEmpty(strDat)) AndAlso (strDat.Length = 5) Then
            '5桁ならOK
        Else
            Exit Sub
        End If
        MsgBox(strDat)
    End Sub

    Private Sub btChkAll_Click(sender As Object, e As EventArgs) Handles btChkAll.Click
        Dim i As Integer
        ' Runs only when one of these four model buttons is selected. chkSettings(0) decides the
        ' direction: if it is checked, every box is cleared, otherwise every box is set. The loop
        ' bound comes from arSettingsLabel, so chkSettings needs at least that many entries.
        If (rdoModelBU70D.Checked = True) OrElse (rdoModelBU60D.Checked = True) OrElse (rdoModelBU71D.Checked = True) OrElse (rdoModelBU61D.Checked = True) Then
            If chkSettings(0).Checked Then
                For i = 0 To arSettingsLabel.Length - 1
                    chkSettings(i).Checked = False
                Next
            Else
                For i = 0 To arSettingsLabel.Length - 1
                    chkSettings(i).Checked = True
                Next
            End If
        End If
    End Sub

    Private Sub btCSMclear_Click(sender As Object, e As EventArgs) Handles btCSMclear.Click
        txtCSM.Text = ""
    End Sub

    Private Sub btSERclear_Click(sender As Object, e As EventArgs) Handles btSERclear.Click
        txtSER.Text = ""
    End Sub

    Private Sub btnOpenMOT_Click(sender As Object, e As EventArgs) Handles btnOpenMOT.Click
        Dim strPath As String
        'ダイアログボックスを表示する
        strPath = SelectOpenFile("mot(*.mot)|*.mot|すべてのファイル(*.*)|*.*")
        ' An empty path changes nothing. A file that fails to load disables Flash and clears the
        ' path, so flashing can only start from an image that loaded.
        If strPath <> "" Then
            If cpu.OpenBinFile(strPath) Then
                btnFlash.Enabled = True
                txtMOT.Text = strPath
            Else
                btnFlash.Enabled = False
                txtMOT.Text = ""
            End If
        End If
    End Sub

    Private Sub btnFlash_Click(sender As Object, e As EventArgs) Handles btnFlash.Click
        Dim i As Integer

        '操作禁止
        SetControl(False)

        ' The image is loaded again from txtMOT.Text, so a bad file stops the run before any
        ' serial traffic.
        txtFlash.Text = ""
        '先にバイナリファイルの読み込み
        If cpu.OpenBinFile(txtMOT.Text) = False Then
            ' Mirrors the failure handling in btnOpenMOT, then reports through ERR1.
            btnFlash.Enabled = False
            txtMOT.Text = ""
            GoTo ERR1
        End If

        '通信状態チェック
        txtFlash.Text = "Uart check"
        ' "AL" must be answered with exactly "OK". On any other reply the port is closed, given
        ' 100 ms, set back to BR_NML and asked once more.
        If sio.SioSendData("AL", 200) = "OK" Then
            GoTo NEXT1
        Else
            sio.SioClose()
            System.Threading.Thread.Sleep(100)
            sio.BAUD_RATE = BR_NML
            If sio.SioSendData("AL", 200) = "OK" Then
                GoTo NEXT1
            End If
        End If

NEXT1:
        '機種検査
        strRx = sio.SioSendData("AL~WHO", 200)
        ' An empty WHO reply skips both model checks, and flashing goes ahead.
        If strRx <> "" Then
            'Rxがあればコードチェック
            For i = 0 To 7
                ' The 8 bytes at &HFFF00 of the loaded image must equal the first 8 characters of
                ' the WHO reply; a shorter reply differs where it ends. The For loop leaves i at 8
                ' only when no byte differed.
                If i >= strRx.Length OrElse cpu(&HFFF00 + i) <> Asc(Mid(strRx, i + 1, 1)) Then
                    Exit For
                End If
            Next i
            ' For example, a reply beginning with the same eight characters as the image bytes at
            ' &HFFF00 leaves i at 8.
            If i = 8 Then
                'コードチェック完了
            Else
                '機種名検査もあったら実行
                For i = 0 To 7
                    ' Fallback: an image whose eight bytes at &HFFF00 are all &HFF is accepted for
                    ' any model. Any other mismatch shows MODEL NG and jumps to END1, which skips
                    ' flashing but still restores the port and the controls.
                    If cpu(&HFFF00 + i) <> &HFF Then
                        Exit For
                    End If
                Next i
                If i = 8 Then
                    'コードチェック完了
                Else
                    '違う機種
                    MsgBox("MODEL NG")
                    GoTo END1
                End If
            End If
        End If

        ' The port is closed and given 100 ms before the rate is reset, so FlashMacro starts with
        ' the port closed at BR_NML.
        sio.SioClose()
        System.Threading.Thread.Sleep(100)

        'ここで赤外線UARTに戻す
        sio.BAUD_RATE = BR_NML

        'ROMライタ設定
        cpu.ROM_SIZE = 384
        ' These three cpu properties are set on every run, just before FlashMacro, which receives
        ' txtFlash and pbar.
        cpu.SKIP_FONT = True
        cpu.INCLUDE_OS = False

        ' A False result goes to ERR1, which shows ERROR and then falls through into END1. Success
        ' jumps straight to END1.
        If cpu.FlashMacro(True, txtFlash, pbar) = False Then
            GoTo ERR1
        End If
        GoTo END1

ERR1:
        MsgBox("ERROR")
' Every path after SetControl(False) ends here, so the controls are always re-enabled. Any new
' exit from this handler must pass through END1 to keep that true.
END1:
        '終了処理
        sio.BAUD_RATE = BR_NML
        sio.SioClose()

        pbar.Visible = False

        SetControl(True)
    End Sub

    Private Sub dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellContentClick

    End Sub

    Private Sub chkScrSp_CheckedChanged(sender As Object, e As EventArgs) Handles chkScrSp.CheckedChanged
        If chkScrSp.Checked Then
            grpScrSp.Visible = True
        Else
            grpScrSp.Visible = False
        End If
    End Sub

    Private Sub SetTitleBar()
        ' Mid keeps at most the first 29 characters of the assembly name. A shorter name is kept
        ' whole, then followed by a space, the distributor text and TITLE_FILE_NAME.
        Me.Text = Mid(Me.GetType().Assembly.GetName.Name, 1, 29) & " " & txtDistributor.Text & Me.TITLE_FILE_NAME
    End Sub

    Private Sub btReadPairing_Click(sender As Object, e As EventArgs) Handles btReadPairing.Click
        Dim i As Integer
        Dim numOfPairing As Integer
        Dim cnt As Integer

        cnt = 10
        ' Only empty replies, and replies that are neither NG nor one character, use up the 10
        ' tries, 200 ms apart. NG, 0 and a one-character count each end the loop.
        Do While cnt <> 0

            strRx = sio.SioSendData("AL~BTPI?", 100)
            ' A multi-character reply other than NG, such as "OK", counts as no answer yet and
            ' uses up one try.
            If String.IsNullOrEmpty(strRx) OrElse (strRx <> "NG" AndAlso strRx.Length > 1) Then
                'NGはペアリング情報が取得できなかった場合
                cnt = cnt - 1
                If cnt <> 0 Then
                    System.Threading.Thread.Sleep(200)
                Else
                    MsgBox("ペアリング情報を取得できませんでした")
                    Exit Do
                End If
            ElseIf strRx = "NG" Then
                'NGはBluetooth電源がOFFの場合
                MsgBox("Bluetoothの設定をONにしてからボタンを押してください")
                Exit Do
            ElseIf strRx = "0" Then
                'OKの前に0がくるとペアリングされていない
                MsgBox("ペアリングされた機器はありません")
                ' "0" is tested before the one-character branch, so a zero count clears the list
                ' and shows the no-devices message instead of running an empty loop.
                listPairing.Items.Clear()
                Exit Do
            ElseIf strRx.Length = 1 Then
                'OKの前に1[件以上]がくるとその後の値がペアリングIDの数
                listPairing.Items.Clear()
                ' Only one-character replies reach here, so a digit gives at most 9 entries to
                ' request.
                numOfPairing = CInt(strRx)
                For i = 0 To numOfPairing - 1
                    ' Entries are requested by index, so a count of "2" sends AL~BTPI0 and then
                    ' AL~BTPI1. Each reply is kept to its first 99 characters and added in that
                    ' order.
                    strRx = sio.SioSendData("AL~BTPI" & i, 100)
                    listPairing.Items.Add(Mid(strRx, 1, 99))
                Next

                Exit Do
            End If
        Loop

        ' The port is closed once, after all retries and entry requests are done.
        sio.SioClose()
    End Sub

    Private Sub btnListClear_Click(sender As Object, e As EventArgs) Handles btnListClear.Click
        listPairing.Items.Clear()
    End Sub

    Private Sub btConnectPairing_Click(sender As Object, e As EventArgs) Handles btConnectPairing.Click
        ' The same 12-character prefix goes to txtDebug and to the unit, so the debug box shows
        ' exactly the command sent. The reply stored in strRx is not checked.
        If listPairing.SelectedItem <> "" Then
            '「相手のアドレス:相手の名前」の名前の欄は13文字以降が切り捨てられるため、12文字で区切る
            txtDebug.Text = "AL~BTSID" & Mid(listPairing.SelectedItem, 1, 12)
            strRx = sio.SioSendData("AL~BTSID" & Mid(listPairing.SelectedItem, 1, 12), 100)
        End If
        sio.SioClose()
    End Sub

    Private Sub btDeletePairing_Click(sender As Object, e As EventArgs) Handles btDeletePairing.Click
        If listPairing.SelectedItem <> "" Then
            '「相手のアドレス:相手の名前」の名前の欄は13文字以降が切り捨てられるため、12文字で区切る
            txtDebug.Text = "AL~BTPC" & Mid(listPairing.SelectedItem, 1, 12)
            ' This command waits 500, where connect waits 100. Only an exact "OK" counts as
            ' success; an empty reply and any other reply both report failure, and the two
            ' messages differ only by the final 。.
            strRx = sio.SioSendData("AL~BTPC" & Mid(listPairing.SelectedItem, 1, 12), 500)
            If String.IsNullOrEmpty(strRx) Then
                MsgBox("ペアリング情報を解除できませんでした。")
            ElseIf strRx = "OK" Then
                MsgBox("ペアリング情報を解除しました")
            Else
                MsgBox("ペアリング情報を解除できませんでした")
            End If
        End If
        ' The port is closed even when no list item is selected.
        sio.SioClose()

    End Sub

End Class
