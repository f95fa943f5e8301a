' Holds the per-form state and fixed lookup tables that the rest of Form1 reads and fills. The
' state is a device object created with the form, sized string buffers for configuration values,
' and three parallel control arrays for the settings screen. The tables are read-only in practice
' and turn a numeric index into display text: setting labels, tilt angles, acceleration
' thresholds, temperatures and channel frequencies. A two-column table pairs each settings value
' with a hidesettings value. All tables are declared As Array, so callers get elements back as
' Object and not as a typed String.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Const SETMODE_CONTROL_LAYOUT_PARAM As Integer = 44

    ''' <summary>
    ''' Created by a field initializer, so it exists before the constructor body runs and is
    ''' replaced whenever a new Form1 is built; it is never Nothing for the form's lifetime.
    ''' </summary>
    Dim cpu As New RX113_CPU

    '  Files
    Dim strOpen() As String = New String(3) {}              '  config file

    '  Communication setting parameter
    Dim strSMS() As String = New String(3) {}

    '  User Code Parameters
    Dim strUC() As String = New String(511) {}
    ''' <summary>
    ''' A VB bound of 32767 gives 32768 slots, indices 0 to 32767, so the buffer is by far the
    ''' largest here. Every element starts as Nothing, not an empty string, until something assigns
    ''' it.
    ''' </summary>
    Dim strScrCode() As String = New String(32767) {}
    ''' <summary>
    ''' Bound 3 gives four slots, indices 0 to 3, each Nothing until assigned.
    ''' </summary>
    Dim strPow() As String = New String(3) {}
    ''' <summary>
    ''' Bound 1 gives exactly two slots, index 0 and index 1; any third entry would need the bound
    ''' raised.
    ''' </summary>
    Dim strSkip() As String = New String(1) {}       '  up/down pitch
    '  Scramble
    Dim strScrType() As String = New String(15) {}
    ''' <summary>
    ''' Bound 49 gives 50 slots, indices 0 to 49, next to the 16-slot type buffer above.
    ''' </summary>
    Dim strScrEx() As String = New String(49) {}

    '  Individual Call
    Dim strChNumberDP() As String = New String(34) {}
    ''' <summary>
    ''' Bound 64 gives 65 slots, against 35 for the buffer above; the two buffers are sized
    ''' independently, so a loop over one cannot reuse the other's length.
    ''' </summary>
    Dim strChNumberBU() As String = New String(64) {}
    ''' <summary>
    ''' Bound 210 gives 211 slots, indices 0 to 210.
    ''' </summary>
    Dim strID() As String = New String(210) {}
    ''' <summary>
    ''' Bound 65 gives 66 slots, indices 0 to 65.
    ''' </summary>
    Dim strCh() As String = New String(65) {}

    '  Clipboard
    Dim strClip As String = ""

    ' Controls which appear in a settings mode
    Dim cmbSettings(114) As ComboBox
    ''' <summary>
    ''' Together with the combo box array above, these three arrays each have 115 slots, indices 0
    ''' to 114. That is the same count as the label table below, so one index can address a combo
    ''' box, a check box, a label and its text. The slots hold Nothing until controls are created
    ''' and stored in them.
    ''' </summary>
    Dim chkSettings(114) As CheckBox
    ''' <summary>
    ''' Same 115-slot shape as the two arrays above; resizing one without the others breaks the
    ''' shared indexing.
    ''' </summary>
    Dim lblSettings(114) As Label

    '  Hide Settings
    Public arHideSettingsPosition As Array = New Object(,) _
            {{settings.SEPARATE, hidesettings.HS_SEPARATE}, _
             {settings.UC, hidesettings.HS_UC}, _
             {settings.SCR_CODE, hidesettings.HS_SCR_CODE}, _
             {settings.SCR_TYPE, hidesettings.HS_SCR_TYPE}, _
             {settings.TX_POWER, hidesettings.HS_TX_POWER}, _
             {settings.CHILD, hidesettings.HS_CHILD}, _
             {settings.ENABLE_IND, hidesettings.HS_ENABLE_IND}, _
             {settings.IND_TARGET, hidesettings.HS_IND_TARGET}, _
             {settings.MY_ID, hidesettings.HS_MY_ID}, _
             {settings.MY_GRP, hidesettings.HS_MY_GRP}, _
             {settings.IND_SW_YOUR_ID, hidesettings.HS_IND_SW_YOUR_ID}, _
             {settings.IND_SW_GRP, hidesettings.HS_IND_SW_GRP}, _
             {settings.IND_SW_ALL, hidesettings.HS_IND_SW_ALL}, _
             {settings.EMG_TARGET, hidesettings.HS_EMG_TARGET}, _
             {settings.SUB_TARGET, hidesettings.HS_SUB_TARGET}, _
             {settings.UD_KEY, hidesettings.HS_UD_KEY}, _
             {settings.REC, hidesettings.HS_REC}, _
             {settings.REC_SILENT, hidesettings.HS_REC_SILENT}, _
             {settings.ENABLE_SMS, hidesettings.HS_ENABLE_SMS}, _
             {settings.SMS_AUTO_DISP, hidesettings.HS_SMS_AUTO_DISP}, _
             {settings.MG_BODY, hidesettings.HS_MG_BODY}, _
             {settings.MG_EXT, hidesettings.HS_MG_EXT}, _
             {settings.MG_EMG, hidesettings.HS_MG_EMG}, _
             {settings.PTT_HOLD, hidesettings.HS_PTT_HOLD}, _
             {settings.CB, hidesettings.HS_CB}, _
             {settings.VOX, hidesettings.HS_VOX}, _
             {settings.VOX_MICON, hidesettings.HS_VOX_MICON}, _
             {settings.VOX_LV, hidesettings.HS_VOX_LV}, _
             {settings.NC, hidesettings.HS_NC}, _
             {settings.NOISE_SUPPRESS, hidesettings.HS_NOISE_SUPPRESS}, _
             {settings.TONE_SUPPRESS, hidesettings.HS_TONE_SUPPRESS}, _
             {settings.BCLO, hidesettings.HS_BCLO}, _
             {settings.VOICE_LEVELING, hidesettings.HS_VOICE_LEVELING}, _
             {settings.LFIL, hidesettings.HS_LFIL}, _
             {settings.HFIL, hidesettings.HS_HFIL}, _
             {settings.NOT_SUBJECT_SIG, hidesettings.HS_NOT_SUBJECT_SIG}, _
             {settings.SQL, hidesettings.HS_SQL}, _
             {settings.RX_GAIN, hidesettings.HS_RX_GAIN}, _
             {settings.BELL, hidesettings.HS_BELL}, _
             {settings.MELODY, hidesettings.HS_MELODY}, _
             {settings.VOICE, hidesettings.HS_VOICE}, _
             {settings.LOWBATT_ALM, hidesettings.HS_LOWBATT_ALM}, _
             {settings.TX_ALM, hidesettings.HS_TX_ALM}, _
             {settings.WEAK_ALM, hidesettings.HS_WEAK_ALM}, _
             {settings.EARPHONE_CHECK, hidesettings.HS_EARPHONE_CHECK}, _
             {settings.LAMP, hidesettings.HS_LAMP}, _
             {settings.COLOR, hidesettings.HS_COLOR}, _
             {settings.DIMMER, hidesettings.HS_DIMMER}, _
             {settings.CONTRAST2, hidesettings.HS_CONTRAST2}, _
             {settings.DIMMER_RGB, hidesettings.HS_DIMMER_RGB}, _
             {settings.HIDE, hidesettings.HS_HIDE}, _
             {settings.FREQ_MODE, hidesettings.HS_FREQ_MODE}, _
             {settings.SMETER_DISP, hidesettings.HS_SMETER_DISP}, _
             {settings.RSSI_DISP, hidesettings.HS_RSSI_DISP}, _
             {settings.BEEP, hidesettings.HS_BEEP}, _
             {settings.STARTP, hidesettings.HS_STARTP}, _
             {settings.ENDP, hidesettings.HS_ENDP}, _
             {settings.BS, hidesettings.HS_BS}, _
             {settings.APO, hidesettings.HS_APO}, _
             {settings.SKY_EN, hidesettings.HS_SKY_EN}, _
             {settings.SPK, hidesettings.HS_SPK}, _
             {settings.PRV_CH, hidesettings.HS_PRV_CH}, _
             {settings.SIDE_BTN, hidesettings.HS_SIDE_BTN}, _
             {settings.SUB_PTT, hidesettings.HS_SUB_PTT}, _
             {settings.SCAN_TYPE, hidesettings.HS_SCAN_TYPE}, _
             {settings.VOL_EXT, hidesettings.HS_VOL_EXT}, _
             {settings.VOL_FIX, hidesettings.HS_VOL_FIX}, _
             {settings.VOL_LV, hidesettings.HS_VOL_LV}, _
             {settings.VOL_MAX, hidesettings.HS_VOL_MAX}, _
             {settings.VOL_MIN, hidesettings.HS_VOL_MIN}, _
             {settings.DUAL_EN, hidesettings.HS_DUAL_EN}, _
             {settings.DUAL_CH0, hidesettings.HS_DUAL_CH0}, _
             {settings.DUAL_CH1, hidesettings.HS_DUAL_CH1}, _
             {settings.DUAL_TIMER, hidesettings.HS_DUAL_TIMER}, _
             {settings.DUAL_SPD, hidesettings.HS_DUAL_SPD}, _
             {settings.ENABLE_EMG, hidesettings.HS_ENABLE_EMG}, _
             {settings.ENABLE_EMG_RX, hidesettings.HS_ENABLE_EMG_RX}, _
             {settings.ALM_SOUND_ONLY, hidesettings.HS_ALM_SOUND_ONLY}, _
             {settings.ALM_EMG_SOUND, hidesettings.HS_ALM_EMG_SOUND}, _
             {settings.ALM_EMG_SILENT, hidesettings.HS_ALM_EMG_SILENT}, _
             {settings.ALM_VOICE_TX, hidesettings.HS_ALM_VOICE_TX}, _
             {settings.ALM_RX, hidesettings.HS_ALM_RX}, _
             {settings.ALM_COUNT, hidesettings.HS_ALM_COUNT}, _
             {settings.ALM_RESEND, hidesettings.HS_ALM_RESEND}, _
             {settings.EMG_BP_IN, hidesettings.HS_EMG_BP_IN}, _
             {settings.EMG_BP_OUT, hidesettings.HS_EMG_BP_OUT}, _
             {settings.LIS, hidesettings.HS_LIS}, _
             {settings.LIS_M1AXIS, hidesettings.HS_LIS_M1AXIS}, _
             {settings.LIS_THS0, hidesettings.HS_LIS_THS0}, _
             {settings.LIS_M1TIME, hidesettings.HS_LIS_M1TIME}, _
             {settings.LIS_THS1, hidesettings.HS_LIS_THS1}, _
             {settings.TEMP, hidesettings.HS_TEMP}, _
             {settings.TEMP_H, hidesettings.HS_TEMP_H}, _
             {settings.TEMP_L, hidesettings.HS_TEMP_L}, _
             {settings.PLAY_LIST, hidesettings.HS_PLAY_LIST}, _
             {settings.REC_ERASE, hidesettings.HS_REC_ERASE}, _
             {settings.RX_SMS_LIST, hidesettings.HS_RX_SMS_LIST}, _
             {settings.SMS_ERASE, hidesettings.HS_SMS_ERASE}, _
             {settings.TX_SMS_LIST, hidesettings.HS_TX_SMS_LIST}, _
             {settings.DEVICE_INFO, hidesettings.HS_DEVICE_INFO}, _
             {settings.CUSTOMER_MODE, hidesettings.HS_CUSTOMER_MODE}, _
             {settings.CUSTOMER_VOICE_LV, hidesettings.HS_CUSTOMER_VOICE_LV}, _
             {settings.CUSTOMER_TOUCH_LV, hidesettings.HS_CUSTOMER_TOUCH_LV}, _
             {settings.CUSTOMER_TIME_OUT, hidesettings.HS_CUSTOMER_TIME_OUT}, _
             {settings.CUSTOMER_KEEP_TM, hidesettings.HS_CUSTOMER_KEEP_TM}, _
             {settings.BT_ENABLE, hidesettings.HS_BT_ENABLE}, _
             {settings.BUSY_ALARM, hidesettings.HS_BUSY_ALARM}}

    ''' <summary>
    ''' VB requires the initializer count to match the explicit bound exactly, so the 115 strings
    ''' here must stay in step with the bound 114. Adding or removing a label means changing the
    ''' bound too, or the code will not compile. Entries are display text for the settings screen
    ''' and are addressed only by position.
    ''' </summary>
    Public arSettingsLabel As Array = New String(114) _
            {"CH通信設定", _
             "ユーザーコード", _
             "秘話コード", _
             "秘話タイプ", _
             "送信出力", _
             "親機子機切替", _
             "個別通信動作", _
             "通信相手選択", _
             "自局ID", _
             "自局グループ", _
             "個別呼出切替", _
             "ｸﾞﾙｰﾌﾟ呼出切替", _
             "全局呼出切替", _
             "緊急相手選択", _
             "直通相手選択", _
             "▼／▲キー動作", _
             "録音動作設定", _
             "録音停止時間", _
             "ｼｮｰﾄﾒｯｾｰｼﾞの受信", _
             "受信時自動表示", _
             "内部マイク感度", _
             "外部マイク感度", _
             "緊急時ﾏｲｸ感度", _
             "PTTホールド", _
             "コールバック", _
             "VOX動作設定", _
             "VOX時の内蔵ﾏｲｸ", _
             "VOX動作レベル", _
             "ﾉｲｽﾞｷｬﾝｾﾙ機能", _
             "ﾉｲｽﾞ抑制機能", _
             "ﾄｰﾝ抑制機能", _
             "BCLO機能", _
             "音量一定化", _
             "低音域抑制", _
             "高音域抑制", _
             "対象外受信", _
             "スケルチ", _
             "受信ゲイン", _
             "ベル機能", _
             "ベルの音色", _
             "音声ガイダンス", _
             "減電池警告", _
             "送信制限警告", _
             "受信低下通知", _
             "ｲﾔﾎﾝ断線検出", _
             "ビジーアラーム", _
             "ﾊﾞｯｸﾗｲﾄﾀｲﾏｰ", _
             "カラー", _
             "明るさ", _
             "コントラスト", _
             "インジケーター", _
             "CH非表示", _
             "周波数表示", _
             "Sメーター表示", _
             "受信レベル表示", _
             "ビープ音量", _
             "PTTビープ", _
             "エンドピー", _
             "ﾊﾞｯﾃﾘｰｾｰﾌﾞ", _
             "ｵｰﾄﾊﾟﾜｰｵﾌ", _
             "上空用CH受信", _
             "スピーカ出力", _
             "BT接続時本体SP", _
             "BTﾏｲｸ▲/▼ｷｰ", _
             "BTﾏｲｸﾉｲｽﾞｷｬﾝｾﾗ", _
             "ﾌﾟﾗｲﾍﾞｰﾄCH設定", _
             "短縮キー動作", _
             "サブPTT出力", _
             "スキャンタイプ", _
             "外部音量設定", _
             "音量の調整方法", _
             "固定音量レベル", _
             "最大音量レベル", _
             "最小音量レベル", _
             "接客モード", _
             "接客ボイス感度", _
             "接客タッチ感度", _
             "接客復帰時間", _
             "接客ボイス保持", _
             "Bluetooth", _
             "DUAL動作設定", _
             "メインCH設定", _
             "サブCH設定", _
             "再開時間設定", _
             "CH切替間隔", _
             "緊急動作", _
             "緊急通報の受信", _
             "警報音のみ", _
             "警報音＋発報", _
             "発報のみ", _
             "音声送信", _
             "受信動作", _
             "繰り返し回数", _
             "再発報条件", _
             "警報音量(内部)", _
             "警報音量(外部)", _
             "3Gセンサーの動作", _
             "検出方向", _
             "傾斜判定角度", _
             "傾斜判定時間", _
             "衝撃判定強度", _
             "温度表示", _
             "高温警報", _
             "低温警報", _
             "現チャンネル", _
             "キーロック状態", _
             "リセット禁止", _
             "セットモード禁止", _
             "拡張セットモード", _
             "録音データ一覧", _
             "録音データ消去", _
             "受信ﾒｯｾｰｼﾞ一覧", _
             "受信ﾒｯｾｰｼﾞ消去", _
             "メッセージ送信", _
             "機器情報"}

    ''' <summary>
    ''' 65 angle strings, indices 0 to 64, from " 0.0ﾟ" to "90.0ﾟ". The steps are uneven, for
    ''' example 1.1 then 0.6 then 1.2, so an index cannot be turned into an angle by a formula and
    ''' must be looked up here. For example, index 12 gives "11.0ﾟ". Values under 10 carry a leading
    ''' space, so every entry is five characters wide and lines up in a list.
    ''' </summary>
    Public arDegree As Array = New String(64) _
            {" 0.0ﾟ", " 1.1ﾟ", " 1.7ﾟ", " 2.9ﾟ", " 3.4ﾟ", " 4.6ﾟ", " 5.2ﾟ", " 6.3ﾟ", _
             " 7.5ﾟ", " 8.0ﾟ", " 9.2ﾟ", " 9.8ﾟ", "11.0ﾟ", "11.5ﾟ", "12.7ﾟ", "13.3ﾟ", _
             "14.5ﾟ", "15.7ﾟ", "16.3ﾟ", "17.5ﾟ", "18.1ﾟ", "19.3ﾟ", "19.9ﾟ", "21.1ﾟ", _
             "22.3ﾟ", "23.0ﾟ", "24.2ﾟ", "24.8ﾟ", "26.1ﾟ", "26.7ﾟ", "28.0ﾟ", "28.7ﾟ", _
             "30.0ﾟ", "31.3ﾟ", "32.0ﾟ", "33.4ﾟ", "34.1ﾟ", "35.5ﾟ", "36.2ﾟ", "37.6ﾟ", _
             "39.1ﾟ", "39.8ﾟ", "41.3ﾟ", "42.1ﾟ", "43.6ﾟ", "44.4ﾟ", "46.1ﾟ", "46.9ﾟ", _
             "48.6ﾟ", "50.4ﾟ", "51.3ﾟ", "53.1ﾟ", "54.1ﾟ", "56.1ﾟ", "57.1ﾟ", "59.3ﾟ", _
             "61.6ﾟ", "62.9ﾟ", "65.5ﾟ", "66.9ﾟ", "70.1ﾟ", "71.8ﾟ", "75.9ﾟ", "78.5ﾟ", _
             "90.0ﾟ"}
    ''' <summary>
    ''' 125 threshold strings, indices 0 to 124, from "0.05G" to "1.98G". The printed steps
    ''' alternate between 0.01 and 0.02, so the text is a lookup and not a computed value. For
    ''' example, index 61 gives "1.00G" and index 124 gives "1.98G". Every entry has two decimals
    ''' and the G suffix.
    ''' </summary>
    Public arGravity As Array = New String(124) _
            {"0.05G", "0.06G", "0.08G", "0.09G", "0.11G", "0.13G", "0.14G", "0.16G", _
             "0.17G", "0.19G", "0.20G", "0.22G", "0.23G", "0.25G", "0.27G", "0.28G", _
             "0.30G", "0.31G", "0.33G", "0.34G", "0.36G", "0.38G", "0.39G", "0.41G", _
             "0.42G", "0.44G", "0.45G", "0.47G", "0.48G", "0.50G", "0.52G", "0.53G", _
             "0.55G", "0.56G", "0.58G", "0.59G", "0.61G", "0.63G", "0.64G", "0.66G", _
             "0.67G", "0.69G", "0.70G", "0.72G", "0.73G", "0.75G", "0.77G", "0.78G", _
             "0.80G", "0.81G", "0.83G", "0.84G", "0.86G", "0.88G", "0.89G", "0.91G", _
             "0.92G", "0.94G", "0.95G", "0.97G", "0.98G", "1.00G", "1.02G", "1.03G", _
             "1.05G", "1.06G", "1.08G", "1.09G", "1.11G", "1.13G", "1.14G", "1.16G", _
             "1.17G", "1.19G", "1.20G", "1.22G", "1.23G", "1.25G", "1.27G", "1.28G", _
             "1.30G", "1.31G", "1.33G", "1.34G", "1.36G", "1.38G", "1.39G", "1.41G", _
             "1.42G", "1.44G", "1.45G", "1.47G", "1.48G", "1.50G", "1.52G", "1.53G", _
             "1.55G", "1.56G", "1.58G", "1.59G", "1.61G", "1.63G", "1.64G", "1.66G", _
             "1.67G", "1.69G", "1.70G", "1.72G", "1.73G", "1.75G", "1.77G", "1.78G", _
             "1.80G", "1.81G", "1.83G", "1.84G", "1.86G", "1.88G", "1.89G", "1.91G", _
             "1.92G", "1.94G", "1.95G", "1.97G", "1.98G"}
    ''' <summary>
    ''' 17 strings in 5-degree steps, so index i reads as -20 + 5*i degrees. For example, index 4
    ''' gives "  0℃" and index 16 gives "+60℃". Values are padded with spaces to four characters and
    ''' carry an explicit sign except for zero.
    ''' </summary>
    Public arTemperature As Array = New String(16) _
            {"-20℃", "-15℃", "-10℃", " -5℃", "  0℃", " +5℃", "+10℃", "+15℃", _
             "+20℃", "+25℃", "+30℃", "+35℃", "+40℃", "+45℃", "+50℃", "+55℃", _
             "+60℃"}
    ''' <summary>
    ''' 67 entries: index 0 is the "no change" text, index 66 is the "invalid" text, and indices 1
    ''' to 65 are frequencies 467.00000 + (i-1)*0.00625 MHz. For example, index 9 gives 467.00000 +
    ''' 8*0.00625 = "467.05000M" and index 65 gives "467.40000M". Code that reads this table must
    ''' treat the first and last index as special values and not as frequencies.
    ''' </summary>
    Public arChAssign As Array = New String(66) _
            {"変更なし", "467.00000M", "467.00625M", "467.01250M", "467.01875M", "467.02500M", _
             "467.03125M", "467.03750M", "467.04375M", "467.05000M", "467.05625M", "467.06250M", _
             "467.06875M", "467.07500M", "467.08125M", "467.08750M", "467.09375M", "467.10000M", _
             "467.10625M", "467.11250M", "467.11875M", "467.12500M", "467.13125M", "467.13750M", _
             "467.14375M", "467.15000M", "467.15625M", "467.16250M", "467.16875M", "467.17500M", _
             "467.18125M", "467.18750M", "467.19375M", "467.20000M", "467.20625M", "467.21250M", _
             "467.21875M", "467.22500M", "467.23125M", "467.23750M", "467.24375M", "467.25000M", _
             "467.25625M", "467.26250M", "467.26875M", "467.27500M", "467.28125M", "467.28750M", _
             "467.29375M", "467.30000M", "467.30625M", "467.31250M", "467.31875M", "467.32500M", _
             "467.33125M", "467.33750M", "467.34375M", "467.35000M", "467.35625M", "467.36250M", _
             "467.36875M", "467.37500M", "467.38125M", "467.38750M", "467.39375M", "467.40000M", _
             "無効"}

    ''' <summary>
    ''' VB runs all the field initializers above after the base Form constructor and before this
    ''' body. That means the device object, buffers and tables already exist while
    ''' InitializeComponent builds the designer controls. Dropping the InitializeComponent call
    ''' would leave those designer controls uncreated.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
