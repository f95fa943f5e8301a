' Holds Form1's per-form data. It declares string arrays with fixed upper bounds, three parallel
' 112-slot control arrays, and a table that pairs each settings value with a hidesettings value.
' It also holds the 112 setting labels and fixed tables in which position i holds the text for
' step i of tilt angle, impact strength, temperature and channel frequency. Every field is set up
' as the form object is created, before the constructor body calls InitializeComponent, so the
' tables exist before any designer control is built. The plain string arrays start with Nothing in
' every slot, and only strClip starts as an empty string.
Imports System.Runtime.InteropServices
Imports WLAN104LS_WinLibs

Partial Public Class Form1
    Inherits Form


    ''' <summary>
    ''' One RX113_CPU instance is created per form, as a field initialiser. It therefore already
    ''' exists when New calls InitializeComponent.
    ''' </summary>
    Dim cpu As New RX113_CPU
    ''' <summary>
    ''' In VB, the number in brackets is the upper index, not the length. (3) gives four slots, 0 to
    ''' 3, and each slot stays Nothing until something assigns it.
    ''' </summary>
    Dim strOpen(3) As String        '受信ポップアップ
    ''' <summary>
    ''' Four slots, 0 to 3, as with strOpen.
    ''' </summary>
    Dim strSMS(3) As String         '受信メッセージ
    ''' <summary>
    ''' 512 slots, indices 0 to 511.
    ''' </summary>
    Dim strUC(511) As String        'ユーザーコード
    ''' <summary>
    ''' 32768 slots, indices 0 to 32767, the largest array here. Only the array of references is
    ''' allocated at this point; no string objects exist until the slots are filled.
    ''' </summary>
    Dim strScrCode(32767) As String   '秘話コード
    ''' <summary>
    ''' Four slots, 0 to 3.
    ''' </summary>
    Dim strPow(3) As String         '送信出力
    ''' <summary>
    ''' (1) gives two slots, 0 and 1.
    ''' </summary>
    Dim strSkip(1) As String        'サーチスキップ
    ''' <summary>
    ''' Sixteen slots, 0 to 15.
    ''' </summary>
    Dim strScrType(15) As String    '秘話タイプ
    ''' <summary>
    ''' Fifty slots, 0 to 49.
    ''' </summary>
    Dim strScrEx(49) As String      '秘話拡張設定
    ''' <summary>
    ''' 35 slots, 0 to 34.
    ''' </summary>
    Dim strChNumberDP(34) As String 'CH番号間引き
    ''' <summary>
    ''' 65 slots, 0 to 64.
    ''' </summary>
    Dim strChNumberBU(64) As String '周波数間引き
    ''' <summary>
    ''' 211 slots, 0 to 210.
    ''' </summary>
    Dim strID(210) As String        'ID名称
    ''' <summary>
    ''' 66 slots, 0 to 65.
    ''' </summary>
    Dim strCh(65) As String         'CH名称
    ''' <summary>
    ''' Unlike the arrays above, this starts as an empty string rather than Nothing. It can be read,
    ''' measured or compared before anything is stored in it.
    ''' </summary>
    Dim strClip As String = ""      'クリップボード
    ''' <summary>
    ''' cmbSettings, chkSettings and lblSettings each have 112 slots, 0 to 111, the same count as
    ''' arSettingsLabel. One index can therefore address a label text and its three controls
    ''' together. Only the arrays are created here; each slot holds Nothing until a control is
    ''' assigned to it.
    ''' </summary>
    Dim cmbSettings(111) As ComboBox
    Dim chkSettings(111) As CheckBox
    Dim lblSettings(111) As Label

    ''' <summary>
    ''' Two-column table of 107 rows, five fewer than the 112 labels. Column 0 holds a settings
    ''' value and column 1 the hidesettings value paired with it. Both come back as boxed Object
    ''' values, because the array is an Object(,) held in an Array-typed field. Row order does not
    ''' follow arSettingsLabel: BUSY_ALARM is the last row, while ビジーアラーム is label index 45. A row
    ''' number is therefore not a label index, and finding a pair has to go by the settings value in
    ''' column 0.
    ''' </summary>
    Public arHideSettingsPosition As Array = New Object(,) {
                                     {settings.SEPARATE, hidesettings.HS_SEPARATE},
                                     {settings.UC, hidesettings.HS_UC},
                                     {settings.SCR_CODE, hidesettings.HS_SCR_CODE},
                                     {settings.SCR_TYPE, hidesettings.HS_SCR_TYPE},
                                     {settings.TX_POWER, hidesettings.HS_TX_POWER},
                                     {settings.CHILD, hidesettings.HS_CHILD},
                                     {settings.ENABLE_IND, hidesettings.HS_ENABLE_IND},
                                     {settings.IND_TARGET, hidesettings.HS_IND_TARGET},
                                     {settings.MY_ID, hidesettings.HS_MY_ID},
                                     {settings.MY_GRP, hidesettings.HS_MY_GRP},
                                     {settings.IND_SW_YOUR_ID, hidesettings.HS_IND_SW_YOUR_ID},
                                     {settings.IND_SW_GRP, hidesettings.HS_IND_SW_GRP},
                                     {settings.IND_SW_ALL, hidesettings.HS_IND_SW_ALL},
                                     {settings.EMG_TARGET, hidesettings.HS_EMG_TARGET},
                                     {settings.SUB_TARGET, hidesettings.HS_SUB_TARGET},
                                     {settings.UD_KEY, hidesettings.HS_UD_KEY},
                                     {settings.REC, hidesettings.HS_REC},
                                     {settings.REC_SILENT, hidesettings.HS_REC_SILENT},
                                     {settings.ENABLE_SMS, hidesettings.HS_ENABLE_SMS},
                                     {settings.SMS_AUTO_DISP, hidesettings.HS_SMS_AUTO_DISP},
                                     {settings.MG_BODY, hidesettings.HS_MG_BODY},
                                     {settings.MG_EXT, hidesettings.HS_MG_EXT},
                                     {settings.MG_EMG, hidesettings.HS_MG_EMG},
                                     {settings.PTT_HOLD, hidesettings.HS_PTT_HOLD},
                                     {settings.CB, hidesettings.HS_CB},
                                     {settings.VOX, hidesettings.HS_VOX},
                                     {settings.VOX_MICON, hidesettings.HS_VOX_MICON},
                                     {settings.VOX_LV, hidesettings.HS_VOX_LV},
                                     {settings.NC, hidesettings.HS_NC},
                                     {settings.NOISE_SUPPRESS, hidesettings.HS_NOISE_SUPPRESS},
                                     {settings.TONE_SUPPRESS, hidesettings.HS_TONE_SUPPRESS},
                                     {settings.BCLO, hidesettings.HS_BCLO},
                                     {settings.VOICE_LEVELING, hidesettings.HS_VOICE_LEVELING},
                                     {settings.LFIL, hidesettings.HS_LFIL},
                                     {settings.HFIL, hidesettings.HS_HFIL},
                                     {settings.NOT_SUBJECT_SIG, hidesettings.HS_NOT_SUBJECT_SIG},
                                     {settings.SQL, hidesettings.HS_SQL},
                                     {settings.RX_GAIN, hidesettings.HS_RX_GAIN},
                                     {settings.BELL, hidesettings.HS_BELL},
                                     {settings.MELODY, hidesettings.HS_MELODY},
                                     {settings.VOICE, hidesettings.HS_VOICE},
                                     {settings.LOWBATT_ALM, hidesettings.HS_LOWBATT_ALM},
                                     {settings.TX_ALM, hidesettings.HS_TX_ALM},
                                     {settings.WEAK_ALM, hidesettings.HS_WEAK_ALM},
                                     {settings.EARPHONE_CHECK, hidesettings.HS_EARPHONE_CHECK},
                                     {settings.LAMP, hidesettings.HS_LAMP},
                                     {settings.COLOR, hidesettings.HS_COLOR},
                                     {settings.DIMMER, hidesettings.HS_DIMMER},
                                     {settings.CONTRAST2, hidesettings.HS_CONTRAST2},
                                     {settings.DIMMER_RGB, hidesettings.HS_DIMMER_RGB},
                                     {settings.HIDE, hidesettings.HS_HIDE},
                                     {settings.FREQ_MODE, hidesettings.HS_FREQ_MODE},
                                     {settings.SMETER_DISP, hidesettings.HS_SMETER_DISP},
                                     {settings.RSSI_DISP, hidesettings.HS_RSSI_DISP},
                                     {settings.BEEP, hidesettings.HS_BEEP},
                                     {settings.STARTP, hidesettings.HS_STARTP},
                                     {settings.ENDP, hidesettings.HS_ENDP},
                                     {settings.BS, hidesettings.HS_BS},
                                     {settings.APO, hidesettings.HS_APO},
                                     {settings.SKY_EN, hidesettings.HS_SKY_EN},
                                     {settings.SPK, hidesettings.HS_SPK},
                                     {settings.PRV_CH, hidesettings.HS_PRV_CH},
                                     {settings.SIDE_BTN, hidesettings.HS_SIDE_BTN},
                                     {settings.SUB_PTT, hidesettings.HS_SUB_PTT},
                                     {settings.SCAN_TYPE, hidesettings.HS_SCAN_TYPE},
                                     {settings.VOL_EXT, hidesettings.HS_VOL_EXT},
                                     {settings.VOL_FIX, hidesettings.HS_VOL_FIX},
                                     {settings.VOL_LV, hidesettings.HS_VOL_LV},
                                     {settings.VOL_MAX, hidesettings.HS_VOL_MAX},
                                     {settings.VOL_MIN, hidesettings.HS_VOL_MIN},
                                     {settings.DUAL_EN, hidesettings.HS_DUAL_EN},
                                     {settings.DUAL_CH0, hidesettings.HS_DUAL_CH0},
                                     {settings.DUAL_CH1, hidesettings.HS_DUAL_CH1},
                                     {settings.DUAL_TIMER, hidesettings.HS_DUAL_TIMER},
                                     {settings.DUAL_SPD, hidesettings.HS_DUAL_SPD},
                                     {settings.ENABLE_EMG, hidesettings.HS_ENABLE_EMG},
                                     {settings.ENABLE_EMG_RX, hidesettings.HS_ENABLE_EMG_RX},
                                     {settings.ALM_SOUND_ONLY, hidesettings.HS_ALM_SOUND_ONLY},
                                     {settings.ALM_EMG_SOUND, hidesettings.HS_ALM_EMG_SOUND},
                                     {settings.ALM_EMG_SILENT, hidesettings.HS_ALM_EMG_SILENT},
                                     {settings.ALM_VOICE_TX, hidesettings.HS_ALM_VOICE_TX},
                                     {settings.ALM_RX, hidesettings.HS_ALM_RX},
                                     {settings.ALM_COUNT, hidesettings.HS_ALM_COUNT},
                                     {settings.ALM_RESEND, hidesettings.HS_ALM_RESEND},
                                     {settings.EMG_BP_IN, hidesettings.HS_EMG_BP_IN},
                                     {settings.EMG_BP_OUT, hidesettings.HS_EMG_BP_OUT},
                                     {settings.LIS, hidesettings.HS_LIS},
                                     {settings.LIS_M1AXIS, hidesettings.HS_LIS_M1AXIS},
                                     {settings.LIS_THS0, hidesettings.HS_LIS_THS0},
                                     {settings.LIS_M1TIME, hidesettings.HS_LIS_M1TIME},
                                     {settings.LIS_THS1, hidesettings.HS_LIS_THS1},
                                     {settings.TEMP, hidesettings.HS_TEMP},
                                     {settings.TEMP_H, hidesettings.HS_TEMP_H},
                                     {settings.TEMP_L, hidesettings.HS_TEMP_L},
                                     {settings.PLAY_LIST, hidesettings.HS_PLAY_LIST},
                                     {settings.REC_ERASE, hidesettings.HS_REC_ERASE},
                                     {settings.RX_SMS_LIST, hidesettings.HS_RX_SMS_LIST},
                                     {settings.SMS_ERASE, hidesettings.HS_SMS_ERASE},
                                     {settings.TX_SMS_LIST, hidesettings.HS_TX_SMS_LIST},
                                     {settings.DEVICE_INFO, hidesettings.HS_DEVICE_INFO},
                                     {settings.CUSTOMER_MODE, hidesettings.HS_CUSTOMER_MODE},
                                     {settings.CUSTOMER_VOICE_LV, hidesettings.HS_CUSTOMER_VOICE_LV},
                                     {settings.CUSTOMER_TOUCH_LV, hidesettings.HS_CUSTOMER_TOUCH_LV},
                                     {settings.CUSTOMER_TIME_OUT, hidesettings.HS_CUSTOMER_TIME_OUT},
                                     {settings.CUSTOMER_KEEP_TM, hidesettings.HS_CUSTOMER_KEEP_TM},
                                     {settings.BT_ENABLE, hidesettings.HS_BT_ENABLE},
                                     {settings.BUSY_ALARM, hidesettings.HS_BUSY_ALARM}}
    ''' <summary>
    ''' 112 display names, indices 0 to 111, one for each slot of the three settings control arrays.
    ''' For example, index 0 is CH通信設定, index 45 is ビジーアラーム and index 111 is 機器情報. The names mix
    ''' full-width and half-width katakana exactly as written, so any text comparison against them
    ''' must use the same characters.
    ''' </summary>
    Public arSettingsLabel As Array = New String() {
        "CH通信設定", "ユーザーコード", "秘話コード", "秘話タイプ", "送信出力", "親機子機切替", "個別通信動作", "通信相手選択", "自局ID", "自局グループ", _
        "個別呼出切替", "ｸﾞﾙｰﾌﾟ呼出切替", "全局呼出切替", "緊急相手選択", "直通相手選択", "▼／▲キー動作", "録音動作設定", "録音停止時間", "ｼｮｰﾄﾒｯｾｰｼﾞの受信", "受信時自動表示", _
        "内部マイク感度", "外部マイク感度", "緊急時ﾏｲｸ感度", "PTTホールド", "コールバック", "VOX動作設定", "VOX時の内蔵ﾏｲｸ", "VOX動作レベル", "ﾉｲｽﾞｷｬﾝｾﾙ機能", "ﾉｲｽﾞ抑制機能", _
        "ﾄｰﾝ抑制機能", "BCLO機能", "音量一定化", "低音域抑制", "高音域抑制", "対象外受信", "スケルチ", "受信ゲイン", "ベル機能", "ベルの音色", _
        "音声ガイダンス", "減電池警告", "送信制限警告", "受信低下通知", "ｲﾔﾎﾝ断線検出", "ビジーアラーム", "ﾊﾞｯｸﾗｲﾄﾀｲﾏｰ", "カラー", "明るさ", "コントラスト", _
        "インジケーター", "CH非表示", "周波数表示", "Sメーター表示", "受信レベル表示", "ビープ音量", "PTTビープ", "エンドピー", "ﾊﾞｯﾃﾘｰｾｰﾌﾞ", "ｵｰﾄﾊﾟﾜｰｵﾌ", _
        "上空用CH受信", "スピーカ出力", "ﾌﾟﾗｲﾍﾞｰﾄCH設定", "短縮キー動作", "サブPTT出力", "スキャンタイプ", "外部音量設定", "音量の調整方法", "固定音量レベル", "最大音量レベル", _
        "最小音量レベル", "接客モード", "接客ボイス感度", "接客タッチ感度", "接客復帰時間", "接客ボイス保持", "Bluetooth", "DUAL動作設定", "メインCH設定", "サブCH設定", _
        "再開時間設定", "CH切替間隔", "緊急動作", "緊急通報の受信", "警報音のみ", "警報音＋発報", "発報のみ", "音声送信", "受信動作", "繰り返し回数", _
        "再発報条件", "警報音量(内部)", "警報音量(外部)", "3Gセンサーの動作", "検出方向", "傾斜判定角度", "傾斜判定時間", "衝撃判定強度", "温度表示", "高温警報", _
        "低温警報", "現チャンネル", "キーロック状態", "リセット禁止", "セットモード禁止", "拡張セットモード", "録音データ一覧", "録音データ消去", "受信ﾒｯｾｰｼﾞ一覧", "受信ﾒｯｾｰｼﾞ消去", _
        "メッセージ送信", "機器情報"}
    ''' <summary>
    ''' 65 tilt-angle strings for indices 0 to 64, rising in uneven steps. Index 1 reads 1.1ﾟ, index
    ''' 32 reads 30.0ﾟ and index 64 reads 90.0ﾟ. Values below 10 carry a leading space, so every
    ''' entry is five characters wide and lines up in a list.
    ''' </summary>
    Public arDegree As Array = New String() _
    {
     " 0.0ﾟ", " 1.1ﾟ", " 1.7ﾟ", " 2.9ﾟ", _
     " 3.4ﾟ", " 4.6ﾟ", " 5.2ﾟ", " 6.3ﾟ", _
     " 7.5ﾟ", " 8.0ﾟ", " 9.2ﾟ", " 9.8ﾟ", _
     "11.0ﾟ", "11.5ﾟ", "12.7ﾟ", "13.3ﾟ", _
     "14.5ﾟ", "15.7ﾟ", "16.3ﾟ", "17.5ﾟ", _
     "18.1ﾟ", "19.3ﾟ", "19.9ﾟ", "21.1ﾟ", _
     "22.3ﾟ", "23.0ﾟ", "24.2ﾟ", "24.8ﾟ", _
     "26.1ﾟ", "26.7ﾟ", "28.0ﾟ", "28.7ﾟ", _
     "30.0ﾟ", "31.3ﾟ", "32.0ﾟ", "33.4ﾟ", _
     "34.1ﾟ", "35.5ﾟ", "36.2ﾟ", "37.6ﾟ", _
     "39.1ﾟ", "39.8ﾟ", "41.3ﾟ", "42.1ﾟ", _
     "43.6ﾟ", "44.4ﾟ", "46.1ﾟ", "46.9ﾟ", _
     "48.6ﾟ", "50.4ﾟ", "51.3ﾟ", "53.1ﾟ", _
     "54.1ﾟ", "56.1ﾟ", "57.1ﾟ", "59.3ﾟ", _
     "61.6ﾟ", "62.9ﾟ", "65.5ﾟ", "66.9ﾟ", _
     "70.1ﾟ", "71.8ﾟ", "75.9ﾟ", "78.5ﾟ", "90.0ﾟ"}
    ''' <summary>
    ''' 125 strength strings for indices 0 to 124, rising by about 0.016G per step. Index 0 reads
    ''' 0.05G, index 61 reads 1.00G and index 124, the last, reads 1.98G. An index of 125 or more
    ''' has no entry.
    ''' </summary>
    Public arGravity As Array = New String() _
    {
     "0.05G", "0.06G", "0.08G", "0.09G", _
     "0.11G", "0.13G", "0.14G", "0.16G", _
     "0.17G", "0.19G", "0.20G", "0.22G", _
     "0.23G", "0.25G", "0.27G", "0.28G", _
     "0.30G", "0.31G", "0.33G", "0.34G", _
     "0.36G", "0.38G", "0.39G", "0.41G", _
     "0.42G", "0.44G", "0.45G", "0.47G", _
     "0.48G", "0.50G", "0.52G", "0.53G", _
     "0.55G", "0.56G", "0.58G", "0.59G", _
     "0.61G", "0.63G", "0.64G", "0.66G", _
     "0.67G", "0.69G", "0.70G", "0.72G", _
     "0.73G", "0.75G", "0.77G", "0.78G", _
     "0.80G", "0.81G", "0.83G", "0.84G", _
     "0.86G", "0.88G", "0.89G", "0.91G", _
     "0.92G", "0.94G", "0.95G", "0.97G", _
     "0.98G", "1.00G", "1.02G", "1.03G", _
     "1.05G", "1.06G", "1.08G", "1.09G", _
     "1.11G", "1.13G", "1.14G", "1.16G", _
     "1.17G", "1.19G", "1.20G", "1.22G", _
     "1.23G", "1.25G", "1.27G", "1.28G", _
     "1.30G", "1.31G", "1.33G", "1.34G", _
     "1.36G", "1.38G", "1.39G", "1.41G", _
     "1.42G", "1.44G", "1.45G", "1.47G", _
     "1.48G", "1.50G", "1.52G", "1.53G", _
     "1.55G", "1.56G", "1.58G", "1.59G", _
     "1.61G", "1.63G", "1.64G", "1.66G", _
     "1.67G", "1.69G", "1.70G", "1.72G", _
     "1.73G", "1.75G", "1.77G", "1.78G", _
     "1.80G", "1.81G", "1.83G", "1.84G", _
     "1.86G", "1.88G", "1.89G", "1.91G", _
     "1.92G", "1.94G", "1.95G", "1.97G", "1.98G"}
    ''' <summary>
    ''' 17 temperature strings in 5℃ steps for indices 0 to 16, so index i reads -20 + 5 × i
    ''' degrees. Index 4 is 0℃ and index 16 is +60℃. Short values are padded with spaces so all
    ''' entries are four characters wide.
    ''' </summary>
    Public arTemperature As Array = New String() _
    {
     "-20℃", "-15℃", "-10℃", " -5℃", _
     "  0℃", " +5℃", "+10℃", "+15℃", _
     "+20℃", "+25℃", "+30℃", "+35℃", _
     "+40℃", "+45℃", "+50℃", "+55℃", "+60℃"}
    ''' <summary>
    ''' 67 entries in all. Index 0 is 変更なし (no change), indices 1 to 65 are frequencies in 6.25 kHz
    ''' steps, and index 66 is 無効. For 1 ≤ n ≤ 65, index n reads 467 MHz plus (n − 1) × 0.00625 MHz.
    ''' For example, index 9 is 467.05000M and index 65 is 467.40000M.
    ''' </summary>
    Public arChAssign As Array = New String() _
    {
     "変更なし", _
     "467.00000M", "467.00625M", "467.01250M", "467.01875M", "467.02500M", "467.03125M", "467.03750M", "467.04375M", _
     "467.05000M", "467.05625M", "467.06250M", "467.06875M", "467.07500M", "467.08125M", "467.08750M", "467.09375M", _
     "467.10000M", "467.10625M", "467.11250M", "467.11875M", "467.12500M", "467.13125M", "467.13750M", "467.14375M", _
     "467.15000M", "467.15625M", "467.16250M", "467.16875M", "467.17500M", "467.18125M", "467.18750M", "467.19375M", _
     "467.20000M", "467.20625M", "467.21250M", "467.21875M", "467.22500M", "467.23125M", "467.23750M", "467.24375M", _
     "467.25000M", "467.25625M", "467.26250M", "467.26875M", "467.27500M", "467.28125M", "467.28750M", "467.29375M", _
     "467.30000M", "467.30625M", "467.31250M", "467.31875M", "467.32500M", "467.33125M", "467.33750M", "467.34375M", _
     "467.35000M", "467.35625M", "467.36250M", "467.36875M", "467.37500M", "467.38125M", "467.38750M", "467.39375M", _
     "467.40000M", "無効"}

    ''' <summary>
    ''' Only builds the designer controls. Every field initialiser above has already run when
    ''' InitializeComponent is called, because VB runs them at the start of the constructor,
    ''' straight after the base Form constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
