' Fills the choice lists of the settings combo boxes held in cmbSettings, where each box is
' addressed by a fixed integer position or by a value of the settings enumeration. A first pass
' suspends repainting of a range of boxes and empties them. The body then appends entries from
' literal string arrays, counted loops and the arrays strUC, strScrCode, strScrType, strPow,
' strChNumberBU, strChNumberDP, arDegree, arGravity and arTemperature, and a last pass over the
' same range resumes repainting. The model radio buttons are read while filling, so the channel
' lists and the size of boxes 68 to 70 follow whichever model is checked at the moment of the
' call. Because every entry is appended in order, each entry's index in Items is fixed by its
' place here, so inserting or reordering an entry shifts the index of every later entry in that
' box.
Partial Public Class Form1
    Inherits Form

    Private Sub InitSetmodeCombobox()

        ' Covers positions 0 through arSettingsLabel.Length - 7. BeginUpdate keeps the many Add
        ' calls below from repainting each box one by one, and Clear makes a repeated call refill
        ' these boxes rather than append a second copy; the closing loop must use the same bound
        ' so that every box suspended here is resumed.
        For i = 0 To arSettingsLabel.Length - 1 - 6
            cmbSettings(i).BeginUpdate()
            cmbSettings(i).Items.Clear()
        Next


        ' These boxes take their entries straight from the shared arrays in array order, so the
        ' array contents decide both the text and the index of each choice.
        cmbSettings(1).Items.AddRange(strUC)
        cmbSettings(2).Items.AddRange(strScrCode)
        cmbSettings(3).Items.AddRange(strScrType)
        ' Box 5 gets two entries, 親機 at index 0 and 子機 at index 1.
        For Each a In New String() {"親機", "子機"}
            cmbSettings(5).Items.Add(a)
        Next
        For Each a In New String() {"オフ", "ハンド", "タッチ", "ボイス"}
            cmbSettings(71).Items.Add(a)
        Next
        ' Box 73 gets three levels, with 低い at index 0, 標準 at 1 and 高い at 2.
        For Each a In New String() {"低い", "標準", "高い"}
            cmbSettings(73).Items.Add(a)
        Next
        For Each a In New String() {"5秒", "10秒", "15秒", "30秒", "60秒"}
            cmbSettings(74).Items.Add(a)
        Next
        ' Index k holds (k + 1)秒, so the five entries run from 1秒 at index 0 to 5秒 at index 4.
        For i = 1 To 5
            cmbSettings(75).Items.Add(i & "秒")
        Next
        ' Box 45 gets 32 entries: オフ at index 0, then 1秒ごと through 30秒ごと at indices 1 to 30, so
        ' index n means every n seconds, and 入感時と消感時 last at index 31.
        cmbSettings(45).Items.Add("オフ")
        For i = 1 To 30
            cmbSettings(45).Items.Add(i & "秒ごと")
        Next
        cmbSettings(45).Items.Add("入感時と消感時")

        ' Every box in this loop gets the same two-entry list, オフ at index 0 and オン at index 1, so
        ' they all share one off/on ordering.
        For Each a In New String() {"オフ", "オン"}
            cmbSettings(6).Items.Add(a)                             ' 音声メモリ
            cmbSettings(19).Items.Add(a)                            ' 受信時バックライト
            cmbSettings(23).Items.Add(a)                            ' 送信送信制限アラームの音とバックライト
            cmbSettings(24).Items.Add(a)                            ' 低電圧警報
            cmbSettings(29).Items.Add(a)                            ' 位置情報警報
            cmbSettings(30).Items.Add(a)                            ' PCSモニタリングアラーム
            cmbSettings(31).Items.Add(a)                            ' 入力電圧低下警報
            cmbSettings(35).Items.Add(a)                            ' 警報の繰り返し
            cmbSettings(38).Items.Add(a)                            ' アラームのクリア方法
            cmbSettings(42).Items.Add(a)                            ' 省電力状態時の受信感度
            cmbSettings(44).Items.Add(a)                            ' ｲﾔﾎﾝ断線検出
            cmbSettings(52).Items.Add(a)                            ' 内蔵ブザー
            cmbSettings(53).Items.Add(a)                            ' 緊急受信時設定
            cmbSettings(58).Items.Add(a)                            ' 送信優先バックライト
            cmbSettings(60).Items.Add(a)                            ' 送信優先時のバックライト
            cmbSettings(77).Items.Add(a)                            ' 転倒検知
            cmbSettings(98).Items.Add(a)                            ' 振動検出
            cmbSettings(103).Items.Add(a)                           ' 緊急CH
            cmbSettings(104).Items.Add(a)                           ' 緊急キー
            cmbSettings(76).Items.Add(a)                            ' 消音キーの初期設定
        Next

        ' The enum values serve directly as cmbSettings positions. Each of the three boxes gets
        ' 211 entries: 全局 at index 0, 個別001 to 個別200 at indices 1 to 200, and グループ01 to グループ10 at
        ' indices 201 to 210. Format pads i with zeros, so i = 7 gives 個別007 and グループ07.
        For Each t As settings In New settings() {settings.IND_TARGET, settings.EMG_TARGET, settings.SUB_TARGET}
            cmbSettings(t).Items.Add("全局")
            For i = 1 To 200
                cmbSettings(t).Items.Add("個別" & Format(i, "000"))
            Next
            For i = 1 To 10
                cmbSettings(t).Items.Add("グループ" & Format(i, "00"))
            Next
        Next

        ' Box 13 receives only the single entry 無し here. Box 8 lists 001 to 200, where index k
        ' shows k + 1, and box 9 lists 01 to 10.
        cmbSettings(13).Items.Add("無し")
        For i = 1 To 200
            cmbSettings(8).Items.Add(Format(i, "000"))
        Next
        For i = 1 To 10
            cmbSettings(9).Items.Add(Format(i, "00"))
        Next

        ' Boxes 10, 11 and 12 share six choices, from オフ at index 0 to 完全切替 at index 5, with the
        ' timed choices 5秒 to 60秒 between them.
        For Each a In New String() {"オフ", "5秒", "10秒", "30秒", "60秒", "完全切替"}
            cmbSettings(10).Items.Add(a)
            cmbSettings(11).Items.Add(a)            ' 無信号状態のバックライト
            cmbSettings(12).Items.Add(a)            ' 特定時刻時のバックライト
        Next

        For Each a In New String() {"チャンネル選択", "通信相手選択"}
            cmbSettings(15).Items.Add(a)
        Next

        ' The trailing notes give each entry's index in box 16, from 0 for オフ to 7 for the
        ' group-only choice; they stay correct only while this order is kept.
        For Each a In New String() {
                                   "オフ",              ' 0
                                   "全て録音",          ' 1
                                   "全局通話のみ録音",  ' 2
                                   "全局＋ｸﾞﾙｰﾌﾟ録音",  ' 3
                                   "全局＋個別録音",    ' 4
                                   "個別通話のみ録音",  ' 5
                                   "個別＋ｸﾞﾙｰﾌﾟ録音",  ' 6
                                   "ｸﾞﾙｰﾌﾟのみ録音"     ' 7
                                   }
            cmbSettings(16).Items.Add(a)
        Next

        For Each a In New String() {
                                   "1秒",
                                   "5秒",
                                   "10秒",
                                   "20秒",
                                   "30秒"
                                   }
            cmbSettings(17).Items.Add(a)
        Next

        ' Boxes 18 and 83 share 禁止 at index 0 and 許可 at index 1.
        For Each a In New String() {
                                   "禁止",
                                   "許可"
                                   }
            cmbSettings(18).Items.Add(a)                                  ' 初期設定を許可するか
            cmbSettings(83).Items.Add(a)                                  ' スポンサー情報リセット設定を許可するか
        Next

        ' Box 4 takes strPow as is, in array order.
        cmbSettings(4).Items.AddRange(strPow)       ' 送信出力

        ' Ten gain steps 3 dB apart, from -15dB at index 0 to +12dB at index 9, so 0dB sits at
        ' index 5. Boxes 20, 21 and 22 all get the identical list.
        For Each a In New String() {
                                   "-15dB(最小)",
                                   "-12dB",
                                   "-9dB",
                                   "-6dB",
                                   "-3dB",
                                   "0dB",
                                   "+3dB",
                                   "+6dB",
                                   "+9dB",
                                   "+12dB(最大)"
                                   }
            cmbSettings(20).Items.Add(a)
            cmbSettings(21).Items.Add(a)
            cmbSettings(22).Items.Add(a)
        Next

        ' Box 25 gets four choices, with オフ at index 0 and the two PTT-key variants at indices 2
        ' and 3.
        For Each a In New String() {
                                   "オフ",
                                   "通常VOX動作",
                                   "送信開始時PTTｷｰ",
                                   "送信終了時PTTｷｰ"
                                   }
            cmbSettings(25).Items.Add(a)
        Next
        For Each a In New String() {
                                   "外部ﾏｲｸ使用時OFF",
                                   "常にON"
                                   }
            cmbSettings(26).Items.Add(a)
        Next
        ' Seven levels are shared by boxes 27 and 72, where index k shows level k + 1. Only the
        ' ends carry a description: index 0 is 1:大声で動作 and index 6 is 7:小声で動作.
        For Each a In New String() {
                                   "1:大声で動作",
                                   "2",
                                   "3",
                                   "4",
                                   "5",
                                   "6",
                                   "7:小声で動作"
                                   }
            cmbSettings(27).Items.Add(a)
            cmbSettings(72).Items.Add(a)
        Next
        For Each a In New String() {
                                   "オフ",
                                   "効果小",
                                   "効果中",
                                   "効果大"
                                   }
            cmbSettings(28).Items.Add(a)
        Next
        For Each a In New String() {
                                   "オフ",
                                   "大音抑制",
                                   "小音増幅弱",
                                   "小音増幅強"
                                   }
            cmbSettings(32).Items.Add(a)
        Next
        ' Boxes 33 and 34 share the three choices オフ, 抑制レベル弱 and 抑制レベル強 at indices 0 to 2.
        For Each a In New String() {
                                   "オフ",
                                   "抑制レベル弱",
                                   "抑制レベル強"
                                   }
            cmbSettings(33).Items.Add(a)
            cmbSettings(34).Items.Add(a)
        Next
        ' Box 36 gets Integer items rather than strings: ten entries, 0 to 9, whose index equals
        ' the value shown.
        For i = 0 To 9
            cmbSettings(36).Items.Add(i)          ' 操作案内レベル
        Next
        For Each a In New String() {
                                   "自動",
                                   "ゲイン1(最小)",
                                   "ゲイン2",
                                   "ゲイン3",
                                   "ゲイン4",
                                   "ゲイン5(最大)"
                                   }
            cmbSettings(37).Items.Add(a)
        Next
        For Each a In New String() {
                                   "1:ﾋﾟﾛﾘﾛﾘﾛﾘ♪",
                                   "2:ﾌﾟﾙﾙｯ ﾌﾟﾙﾙｯ♪",
                                   "3:ﾋﾟﾋﾟｯ ﾋﾟﾋﾟｯ♪"
                                   }
            cmbSettings(39).Items.Add(a)        ' 操作案内モード
        Next
        For Each a In New String() {
                                   "オフ",
                                   "CH案内のみ",
                                   "音量案内のみ",
                                   "CH+音量案内",
                                   "操作案内のみ",
                                   "全て"
                                   }
            cmbSettings(40).Items.Add(a)           ' 案内選択
        Next
        ' Box 41 gets seven choices, with オフ at index 0, 1回のみ at 1, and the repeat intervals from
        ' 30秒ごと to 10分ごと at indices 2 to 6.
        For Each a In New String() {
                                   "オフ",
                                   "1回のみ",
                                   "30秒ごと",
                                   "1分ごと",
                                   "2分ごと",
                                   "5分ごと",
                                   "10分ごと"
                                   }
            cmbSettings(41).Items.Add(a)           ' 案内中断時のCH案内回数
        Next
        For Each a In New String() {
                                   "オフ",
                                   "やや弱い時",
                                   "弱い時",
                                   "かなり弱い時"
                                   }
            cmbSettings(43).Items.Add(a)            ' 案内音量調整
        Next
        For Each a In New String() {
                                   "消灯",
                                   "5秒",
                                   "10秒",
                                   "30秒",
                                   "60秒",
                                   "常灯"
                                   }
            cmbSettings(46).Items.Add(a)
        Next
        ' Box 49 gets Integer items 1 to 10, so index k shows k + 1.
        For i = 1 To 10
            cmbSettings(49).Items.Add(i)         ' アラームの繰り返し
        Next
        For Each a In New String() {
                                   "オフ",
                                   "5秒",
                                   "10秒",
                                   "30秒",
                                   "60秒"
                                   }
            cmbSettings(51).Items.Add(a)              ' 警報中輝度
        Next
        For Each a In New String() {
                               "標準",
                               "拡張"
                               }
            cmbSettings(54).Items.Add(a)               ' 特定時刻時のバックライト方法
        Next
        For Each a In New String() {
                                   "オフ",
                                   "ボリューム連動",
                                   "レベル1",
                                   "レベル2",
                                   "レベル3",
                                   "レベル4"
                                   }
            cmbSettings(55).Items.Add(a)                     ' ビープ音
        Next

        ' Boxes 56 and 57 start from the same seven entries, which alternate low and high tone per
        ' level after オフ at index 0. Box 57 then gets one more entry below.
        For Each a In New String() {
                                   "オフ",
                                   "低音レベル1",
                                   "高音レベル1",
                                   "低音レベル2",
                                   "高音レベル2",
                                   "低音レベル3",
                                   "高音レベル3"
                                   }
            cmbSettings(56).Items.Add(a)                ' ビープ音の音種
            cmbSettings(57).Items.Add(a)                ' 受信SQオープン
        Next
        ' Appended after the shared seven, so エンドピピ is index 7 and exists only in box 57, not in
        ' box 56.
        cmbSettings(57).Items.Add("エンドピピ")

        ' Box 59 gets eight choices: オフ at index 0, 30分 at 1, and 1時間 to 6時間 at indices 2 to 7.
        For Each a In New String() {
                                   "オフ",
                                   "30分",
                                   "1時間",
                                   "2時間",
                                   "3時間",
                                   "4時間",
                                   "5時間",
                                   "6時間"
                                   }
            cmbSettings(59).Items.Add(a)               ' 送信時間制限(TOT)
        Next
        ' Box 0 is filled late in the method. Blocks that touch different boxes are independent,
        ' so their order among themselves does not change any list.
        For Each a In New String() {
                                   "全CHで共通設定",
                                   "各CHで個別設定"
                                   }
            cmbSettings(0).Items.Add(a)           ' 音量SCANタグの個別設定を使用
        Next

        ' The channel list for boxes 62, 78 and 79 depends on which model radio button is checked
        ' when this runs. Either rdoModelBU70D or rdoModelBU60D selects strChNumberBU; any other
        ' model, including none checked, selects strChNumberDP.
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked Then
            cmbSettings(62).Items.AddRange(strChNumberBU)                ' 送信CH(リモート(業務)用)
            cmbSettings(78).Items.AddRange(strChNumberBU)             ' RXおまかせ（CH）
            cmbSettings(79).Items.AddRange(strChNumberBU)             ' TXおまかせ(CH)
        Else
            cmbSettings(62).Items.AddRange(strChNumberDP)                ' 送信CH(リモート(業務)用)
            cmbSettings(78).Items.AddRange(strChNumberDP)             ' RXおまかせ（CH）
            cmbSettings(79).Items.AddRange(strChNumberDP)             ' TXおまかせ(CH)
        End If


        ' Box 63 gets ten side-key functions, from オフ at index 0 to 最終録音再生 at index 9.
        For Each a In New String() {
                                   "オフ",
                                   "モニター",
                                   "サブPTT",
                                   "直通個別PTT",
                                   "スキャン",
                                   "送信出力切替",
                                   "緊急",
                                   "プライベートCH",
                                   "音量　固定・連動",
                                   "最終録音再生"
                                   }
            cmbSettings(63).Items.Add(a)               ' サイドキー設定:SIDE ENC1
        Next

        ' Box 64 gets three power levels, 1W, 2W and 5W, at indices 0 to 2.
        For Each a In New String() {
                                   "1W",
                                   "2W",
                                   "5W"
                                   }
            cmbSettings(64).Items.Add(a)
        Next

        For Each a In New String() {
                                   "ビジー",
                                   "タイマー5秒",
                                   "タイマー10秒",
                                   "タイマー20秒",
                                   "タイマー30秒",
                                   "タイマー60秒"
                                   }
            cmbSettings(65).Items.Add(a)          ' サブＰＴＴキー動作
        Next

        For Each a In New String() {
                                   "音量小",
                                   "音量中",
                                   "音量大"
                                   }
            cmbSettings(66).Items.Add(a)
        Next

        For Each a In New String() {
                                   "ボリューム連動",
                                   "設定値に固定"
                                   }
            cmbSettings(67).Items.Add(a)          ' 音量SCANタグを自動設定
        Next

        ' This range also depends on the model. With rdoModelM60 or rdoModelBU60D checked, boxes
        ' 68, 69 and 70 each get 43 Integer entries, 0 to 42; otherwise they get 33 entries, 0 to
        ' 32. In both cases the index equals the value shown.
        If rdoModelM60.Checked OrElse rdoModelBU60D.Checked Then
            For i = 0 To 42
                cmbSettings(68).Items.Add(i)
                cmbSettings(69).Items.Add(i)
                cmbSettings(70).Items.Add(i)
            Next
        Else
            For i = 0 To 32
                cmbSettings(68).Items.Add(i)
                cmbSettings(69).Items.Add(i)
                cmbSettings(70).Items.Add(i)
            Next
        End If

        ' Box 80 lists 1秒 to 10秒, with index k showing k + 1 seconds.
        For i = 1 To 10
            cmbSettings(80).Items.Add(i & "秒")            ' スキャンポーズのタイマー
        Next

        ' Box 81 gets sixteen steps of 0.1 seconds, so index k shows 0.5 + 0.1 × k seconds: index
        ' 5 is 1.0秒 and index 15 is 2.0秒.
        For Each a In New String() {
                                   "0.5秒",
                                   "0.6秒",
                                   "0.7秒",
                                   "0.8秒",
                                   "0.9秒",
                                   "1.0秒",
                                   "1.1秒",
                                   "1.2秒",
                                   "1.3秒",
                                   "1.4秒",
                                   "1.5秒",
                                   "1.6秒",
                                   "1.7秒",
                                   "1.8秒",
                                   "1.9秒",
                                   "2.0秒"
                                   }
            cmbSettings(81).Items.Add(a)             ' スキャンポーズのタイマー
        Next

        ' 内蔵ｱﾗｰﾑ制定時間
        For Each t As settings In New settings() {settings.ALM_SOUND_ONLY, settings.ALM_EMG_SOUND, settings.ALM_EMG_SILENT, settings.ALM_VOICE_TX, settings.ALM_RX}
            ' Each of the five alarm boxes named by the enum gets 61 entries: オフ at index 0, then
            ' 1秒 to 60秒, so index n means n seconds.
            cmbSettings(t).Items.Add("オフ")
            For i = 1 To 60
                cmbSettings(t).Items.Add(i & "秒")
            Next
        Next

        ' Box 89 puts 無制限 at index 0 ahead of 1回 to 60回, giving 61 entries where index n means n
        ' times.
        cmbSettings(89).Items.Add("無制限")
        For i = 1 To 60
            cmbSettings(89).Items.Add(i & "回")
        Next

        For Each a In New String() {
                                   "一度のみ",
                                   "状態検出時",
                                   "状態変化時"
                                   }
            cmbSettings(90).Items.Add(a)            ' 外部入出力入力
        Next


        ' This list and the one for box 92 below differ only in their last label. Both have seven
        ' entries, with ビープ音量と同じ at index 0 and the maximum at index 6.
        For Each a In New String() {
                                   "ビープ音量と同じ",
                                   "ボリューム連動",
                                   "レベル1",
                                   "レベル2",
                                   "レベル3",
                                   "レベル4",
                                   "最大"
                                   }
            cmbSettings(91).Items.Add(a)            ' 緊急音量
        Next

        For Each a In New String() {
                                   "ビープ音量と同じ",
                                   "ボリューム連動",
                                   "レベル1",
                                   "レベル2",
                                   "レベル3",
                                   "レベル4",
                                   "最大(ｲﾔﾎﾝ要注意)"
                                   }
            cmbSettings(92).Items.Add(a)            ' 緊急音量(ｱﾗｰﾑ)
        Next

        For Each a In New String() {
                                   "オフ",
                                   "転倒検出ﾓｰﾄﾞ",
                                   "振動検出ﾓｰﾄﾞ"
                                   }
            cmbSettings(93).Items.Add(a)
        Next

        For Each a In New String() {
                                   "左右",
                                   "上下",
                                   "上下＋左右",
                                   "前後",
                                   "前後＋左右",
                                   "上下＋前後",
                                   "全方向"
                                   }
            cmbSettings(94).Items.Add(a)
        Next

        ' arDegree and arGravity are added element by element in array order, so their lengths fix
        ' the number of entries in boxes 95 and 97.
        For Each d In arDegree
            cmbSettings(95).Items.Add(d)
        Next
        ' Box 96 gets 251 entries, from 0秒 to 250秒, where the index equals the seconds value.
        For i = 0 To 250
            cmbSettings(96).Items.Add(i & "秒")
        Next
        For Each d In arGravity
            cmbSettings(97).Items.Add(d)
        Next
        ' Both temperature boxes start with オフ at index 0. Each arTemperature value then gets 以上
        ' appended in box 99 and 以下 in box 100, so index k in either box refers to arTemperature
        ' element k - 1.
        cmbSettings(99).Items.Add("オフ")                     '内蔵温度センサー(大気温度) 
        cmbSettings(100).Items.Add("オフ")                    '内蔵温度センサー(大気温度) 
        For Each t In arTemperature
            cmbSettings(99).Items.Add(t & "以上")
            cmbSettings(100).Items.Add(t & "以下")
        Next

        ' Box 101 chooses its channel list by the same model test as boxes 62, 78 and 79.
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked Then
            cmbSettings(101).Items.AddRange(strChNumberBU)             ' ビーコンCH选択CH
        Else
            cmbSettings(101).Items.AddRange(strChNumberDP)             ' ビーコンCH选択CH
        End If
        ' Appended after the channel entries, so the index of デュアル equals the length of whichever
        ' channel array was used.
        cmbSettings(101).Items.Add("デュアル")              ' ビーコンCH選択
        ' Box 47 gets seven colours, with ホワイト at index 0 and ライトブルー at index 6.
        For Each s In New String() {
                                   "ホワイト",
                                   "レッド",
                                   "ブルー",
                                   "グリーン",
                                   "パ－プル",
                                   "イエロー",
                                   "ライトブルー"
                                   }
            cmbSettings(47).Items.Add(s)             ' バックライト色
        Next
        ' Box 48 mixes the string オフ at index 0 with Integer items 1 to 10, so index n shows n.
        ' Box 50 below follows the same pattern with 1 to 3.
        cmbSettings(48).Items.Add("オフ")           ' バックライト誤作動防止
        For i = 1 To 10
            cmbSettings(48).Items.Add(i)           ' バックライト誤作動防止
        Next
        cmbSettings(50).Items.Add("オフ")              ' 省電力機能
        For i = 1 To 3
            cmbSettings(50).Items.Add(i)                    ' 省電力機能
        Next

        ' CH警報のマイク
        For Each a In New String() {
                                   "本体",
                                   "スピーカマイク",
                                   "本体+ｽﾋﾟｰｶﾏｲｸ"
                                   }
            cmbSettings(61).Items.Add(a)
        Next

        ' Boxes 82 and 105 each get two choices, indices 0 and 1.
        For Each a In New String() {
                                   "本体のみ",
                                   "本体＋マイク"
                                   }
            cmbSettings(82).Items.Add(a)
        Next

        For Each a In New String() {
                                   "無効",
                                   "有効"
                                   }
            cmbSettings(105).Items.Add(a)                ' 緊急状態の解除
        Next

        ' Box 102 has three states, オフ, オン and オン(解除不可), at indices 0 to 2.
        For Each a In New String() {
                                   "オフ",
                                   "オン",
                                   "オン(解除不可)"
                                   }
            cmbSettings(102).Items.Add(a)                 ' 連続動作監視モード
        Next

        ' Resumes repainting for exactly the range suspended at the start; a box left out here
        ' would not redraw its new items.
        For i = 0 To arSettingsLabel.Length - 1 - 6
            cmbSettings(i).EndUpdate()
        Next

    End Sub

End Class
