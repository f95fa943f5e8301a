' Fills the drop-down lists of the settings form with their fixed choices and picks defaults for
' the disaster-response controls. The cmbSettings array is indexed by plain integers or by members
' of the settings enum, and each list's item position is what a selection resolves to. Lists are
' built inside a BeginUpdate/EndUpdate pair over the same index range. Some lists depend on which
' model radio button is checked, so the checked model must be set before this runs. The
' disaster-response combos come last, after EndUpdate, with channel entries trimmed and defaults
' chosen.
Partial Public Class Form1
	Inherits Form

	Private Sub InitSetmodeCombobox()

		' -------------------------------------
		' 設定項目分のコンボボックスを初期化
		' -------------------------------------
		For i As Integer = 0 To arSettingsLabel.Length - 1 - 6
			' Redraw is suspended for indexes 0 through arSettingsLabel.Length minus 7 while items
			' are added, and each list in that range starts empty; the matching EndUpdate loop
			' below resumes drawing.
			cmbSettings(i).BeginUpdate()
			cmbSettings(i).Items.Clear()
		Next
		'----------- 
		'	共通設定
		' ----------

		' 1.UC表示設定
		cmbSettings(1).Items.AddRange(strUC)

		' 2.動作設定
		cmbSettings(2).Items.AddRange(strScrCode)

		' 3.操作画面
		cmbSettings(3).Items.AddRange(strScrType)

		' 4.使用モード
		For Each stx As String In New String() {"親機", "子機"}
			' Position 0 is 親機 and position 1 is 子機, so the selected index is the mode choice.
			cmbSettings(5).Items.Add(stx)
		Next

		' 5.音声モード
		For Each stx As String In New String() {"オフ", "ハンド", "タッチ", "ボイス"}
			cmbSettings(74).Items.Add(stx)
		Next

		' 6.ボイスレベル
		For Each stx As String In New String() {"低い", "標準", "高い"}
			cmbSettings(76).Items.Add(stx)
		Next

		' 7.消音時間
		For Each stx As String In New String() {"5秒", "10秒", "15秒", "30秒", "60秒"}
			cmbSettings(77).Items.Add(stx)
		Next

		' 8.ロングトーク
		For n As Integer = 1 To 5
			cmbSettings(78).Items.Add(n & "秒")
		Next

		' 9.感度表示
		cmbSettings(45).Items.Add("オフ")
		For n As Integer = 1 To 30
			' The leading オフ at index 0 lines the numbers up with the index, so index 7 means
			' every 7 seconds; the last entry lands at index 31.
			cmbSettings(45).Items.Add(n & "秒ごと")
		Next
		cmbSettings(45).Items.Add("入感時と消感時")

		'10.オン・オフ
		For Each stx As String In New String() {"オフ", "オン"}
			' Every combo filled here gets the same two-item list, with index 0 for off and index
			' 1 for on.
			cmbSettings(6).Items.Add(stx)
			cmbSettings(19).Items.Add(stx)
			cmbSettings(23).Items.Add(stx)
			cmbSettings(24).Items.Add(stx)
			cmbSettings(29).Items.Add(stx)
			cmbSettings(30).Items.Add(stx)
			cmbSettings(31).Items.Add(stx)
			cmbSettings(35).Items.Add(stx)
			cmbSettings(38).Items.Add(stx)
			cmbSettings(42).Items.Add(stx)
			cmbSettings(44).Items.Add(stx)
			cmbSettings(52).Items.Add(stx)
			cmbSettings(53).Items.Add(stx)
			cmbSettings(58).Items.Add(stx)
			cmbSettings(60).Items.Add(stx)
			cmbSettings(80).Items.Add(stx)
			cmbSettings(101).Items.Add(stx)
			cmbSettings(106).Items.Add(stx)
			cmbSettings(107).Items.Add(stx)
			cmbSettings(79).Items.Add(stx)

			cmbSettings(62).Items.Add(stx)

			cmbSettings(64).Items.Add(stx)
		Next
		'	 29.ボリューム・チャンネルロータリーキー動作モード
		For Each stx As String In New String() {"音量変更", "チャンネル変更"}
			cmbSettings(63).Items.Add(stx)
		Next
		' 個別選択可能設定
		For Each k As settings In New settings() {settings.IND_TARGET, settings.EMG_TARGET, settings.SUB_TARGET}
			' Each target list has 211 entries: index 0 for all stations, indexes 1 to 200 for
			' 個別001 to 個別200, and 201 to 210 for グループ01 to 10. The "000" format pads 7 to "007".
			cmbSettings(k).Items.Add("全局")
			For n As Integer = 1 To 200
				cmbSettings(k).Items.Add("個別" & Format(n, "000"))
			Next
			For n As Integer = 1 To 10
				cmbSettings(k).Items.Add("グループ" & Format(n, "00"))
			Next
		Next
		cmbSettings(13).Items.Add("無し")
		For n As Integer = 1 To 200
			' Here index i stands for number i+1, so index 0 shows "001" and index 199 shows
			' "200".
			cmbSettings(8).Items.Add(Format(n, "000"))
		Next
		For n As Integer = 1 To 10
			cmbSettings(9).Items.Add(Format(n, "00"))
		Next
		For Each st In New String() {"オフ", "5秒", "10秒", "30秒", "60秒", "完全切替"}
			' The three combos share one six-item list, so the same index means the same timing in
			' each.
			cmbSettings(10).Items.Add(st)
			cmbSettings(11).Items.Add(st)
			cmbSettings(12).Items.Add(st)
		Next
		'32.操作
		For Each st In New String() {"チャンネル選択", "通信相手選択"}
			cmbSettings(15).Items.Add(st)
		Next
		'33.録音設定
		For Each st In New String() {"オフ", "全て録音", "全局通話のみ録音", "全局＋ｸﾞﾙｰﾌﾟ録音",
											"全局＋個別録音", "個別通話のみ録音", "個別＋ｸﾞﾙｰﾌﾟ録音", "ｸﾞﾙｰﾌﾟのみ録音"}
			cmbSettings(16).Items.Add(st)
		Next
		'34.録音再生設定
		For Each st In New String() {"1秒", "5秒", "10秒", "20秒", "30秒"}
			cmbSettings(17).Items.Add(st)
		Next
		For Each st In New String() {"禁止", "許可"}
			' Index 0 is 禁止 and index 1 is 許可 in both lists.
			cmbSettings(18).Items.Add(st)
			cmbSettings(86).Items.Add(st)
		Next
		'----------- 
		'	個別設定
		' ----------
		' 1.送信出力
		cmbSettings(4).Items.AddRange(strPow)
		' 2.マイク
		For Each st In New String() {"-15dB(最小)", "-12dB", "-9dB", "-6dB", "-3dB", "0dB", "+3dB", "+6dB", "+9dB", "+12dB(最大)"}
			cmbSettings(20).Items.Add(st)
			cmbSettings(21).Items.Add(st)
			cmbSettings(22).Items.Add(st)
		Next
		'  3.VOX設定
		For Each st In New String() {"オフ", "通常VOX動作", "送信開始時PTTｷｰ", "送信終了時PTTｷｰ"}
			cmbSettings(25).Items.Add(st)
		Next
		'  4.外部マイク
		For Each st In New String() {"外部ﾏｲｸ使用時OFF", "常にON"}
			cmbSettings(26).Items.Add(st)
		Next
		'  5.音声モード感度
		For Each st In New String() {"1:大声で動作", "2", "3", "4", "5", "6", "7:小声で動作"}
			cmbSettings(27).Items.Add(st)
			cmbSettings(75).Items.Add(st)
		Next
		'  6.頭に響く背景音ｻﾉﾙｇ-6,7相当
		For Each st In New String() {"オフ", "効果小", "効果中", "効果大"}
			cmbSettings(28).Items.Add(st)
		Next
		'  7.騒音低減（１）
		For Each st In New String() {"オフ", "大音抑制", "小音増幅弱", "小音増幅強"}
			cmbSettings(32).Items.Add(st)
		Next
		'  8.騒音低減（２）
		For Each st In New String() {"オフ", "抑制レベル弱", "抑制レベル強"}
			cmbSettings(33).Items.Add(st)
			cmbSettings(34).Items.Add(st)
		Next
		'  9.単位時間当りの送信時間制限設定
		For n As Integer = 0 To 9
			' Integers go in as items and show through their text form; index equals the value, 0
			' to 9.
			cmbSettings(36).Items.Add(n)
		Next
		' 10.復調感度
		For Each st In New String() {"自動", "ゲイン1(最小)", "ゲイン2", "ゲイン3", "ゲイン4", "ゲイン5(最大)"}
			cmbSettings(37).Items.Add(st)
		Next
		'14.ブザー音
		For Each st In New String() {"1:ﾋﾟﾛﾘﾛﾘﾛﾘ♪", "2:ﾌﾟﾙﾙｯ ﾌﾟﾙﾙｯ♪", "3:ﾋﾟﾋﾟｯ ﾋﾟﾋﾟｯ♪"}
			cmbSettings(39).Items.Add(st)
		Next
		' 15音声ガイド機能
		For Each st In New String() {"オフ", "CH案内のみ", "音量案内のみ", "CH+音量案内", "操作案内のみ", "全て"}
			cmbSettings(40).Items.Add(st)
		Next
		'  7.ロックレベル
		For Each st In New String() {"オフ", "1回のみ", "30秒ごと", "1分ごと", "2分ごと", "5分ごと", "10分ごと"}
			cmbSettings(41).Items.Add(st)
		Next
		'  8.他局音量・送信出力アシスト
		For Each st In New String() {"オフ", "やや弱い時", "弱い時", "かなり弱い時"}
			cmbSettings(43).Items.Add(st)
		Next
		'  9.音声のみ動作時　ランプ消灯時間±1秒以内
		For Each st In New String() {"消灯", "5秒", "10秒", "30秒", "60秒", "常灯"}
			cmbSettings(46).Items.Add(st)
		Next
		'10.スキャン制御間隔時間
		For n As Integer = 1 To 10
			' Values 1 to 10 sit at indexes 0 to 9, one below the shown number.
			cmbSettings(49).Items.Add(n)
		Next
		'11.ﾌｧﾝｸｼｮﾝｷｰタイマーロック機能
		For Each st In New String() {"オフ", "5秒", "10秒", "30秒", "60秒"}
			cmbSettings(51).Items.Add(st)
		Next
		'12話速変更
		For Each st In New String() {"標準", "拡張"}
			cmbSettings(54).Items.Add(st)
		Next
		'13トレリスレベル
		For Each st In New String() {"オフ", "ボリューム連動", "レベル1", "レベル2", "レベル3", "レベル4"}
			cmbSettings(55).Items.Add(st)
		Next
		'14オートイコライザ機能
		For Each st In New String() {"オフ", "低音レベル1", "高音レベル1", "低音レベル2", "高音レベル2", "低音レベル3", "高音レベル3"}
			cmbSettings(56).Items.Add(st)
			' Both combos get the same seven items; only cmbSettings(57) gets the extra entry
			' after the loop, at index 7.
			cmbSettings(57).Items.Add(st)
		Next
		cmbSettings(57).Items.Add("エンドピピ")
		'16自動チャンネル応答機能
		For Each st In New String() {"オフ", "30分", "1時間", "2時間", "3時間", "4時間", "5時間", "6時間"}
			cmbSettings(59).Items.Add(st)
		Next
		'17キーファンクション
		For Each st In New String() {"全CHで共通設定", "各CHで個別設定"}
			cmbSettings(0).Items.Add(st)
		Next

		' All four BU models share the BU channel list, and every other model uses the DP list for
		' the same three combos.
		If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then		' BU-70D
			cmbSettings(65).Items.AddRange(strChNumberBU)
			cmbSettings(81).Items.AddRange(strChNumberBU)
			cmbSettings(82).Items.AddRange(strChNumberBU)
		Else
			cmbSettings(65).Items.AddRange(strChNumberDP)
			cmbSettings(81).Items.AddRange(strChNumberDP)
			cmbSettings(82).Items.AddRange(strChNumberDP)
		End If
		'18ユーザボタン設定
		For Each st In New String() {"オフ", "モニター", "サブPTT", "直通個別PTT", _
									"スキャン", "送信出力切替", "緊急", "プライベートCH",
									"音量　固定・連動", "最終録音再生"}
			cmbSettings(66).Items.Add(st)
		Next
		'19送信出力アップダウン設定
		For Each st In New String() {"1W", "2W", "5W"}
			cmbSettings(67).Items.Add(st)
		Next
		'20送信制限時間
		For Each st In New String() {"ビジー", "タイマー5秒", "タイマー10秒", "タイマー20秒", "タイマー30秒", "タイマー60秒"}
			cmbSettings(68).Items.Add(st)
		Next
		'21送信制限音量
		For Each st In New String() {"音量小", "音量中", "音量大"}
			cmbSettings(69).Items.Add(st)
		Next
		'22マスクロック音量設定
		For Each st In New String() {"ボリューム連動", "設定値に固定"}
			cmbSettings(70).Items.Add(st)
		Next


		' 10.送信音量
		If rdoModelM60.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelM61.Checked OrElse rdoModelBU61D.Checked Then		' DCR-M01
			' The four models named here get 43 levels, 0 to 42, and all others get 33, 0 to 32;
			' in both cases the index equals the level.
			For n As Integer = 0 To 42
				cmbSettings(71).Items.Add(n)
				cmbSettings(72).Items.Add(n)
				cmbSettings(73).Items.Add(n)
			Next
		Else
			For n As Integer = 0 To 32
				cmbSettings(71).Items.Add(n)
				cmbSettings(72).Items.Add(n)
				cmbSettings(73).Items.Add(n)
			Next
		End If
		' 11秒数
		For n As Integer = 1 To 10
			cmbSettings(83).Items.Add(n & "秒")
		Next
		For Each st In New String() {"0.5秒", "0.6秒", "0.7秒", "0.8秒", "0.9秒", "1.0秒", _
									"1.1秒", "1.2秒", "1.3秒", "1.4秒", "1.5秒", "1.6秒", _
									"1.7秒", "1.8秒", "1.9秒", "2.0秒"}
			cmbSettings(84).Items.Add(st)
		Next
		For Each k As settings In New settings() {settings.ALM_SOUND_ONLY, settings.ALM_EMG_SOUND, settings.ALM_EMG_SILENT, settings.ALM_VOICE_TX, settings.ALM_RX}
			' Each alarm combo gets 61 entries: オフ at index 0, then n seconds at index n for n
			' from 1 to 60.
			cmbSettings(k).Items.Add("オフ")
			For n As Integer = 1 To 60
				cmbSettings(k).Items.Add(n & "秒")
			Next
		Next
		' Index 0 means no limit, and index n means n times for n from 1 to 60.
		cmbSettings(92).Items.Add("無制限")
		For n As Integer = 1 To 60
			cmbSettings(92).Items.Add(n & "回")
		Next
		' 14警報出力条件
		For Each st In New String() {"一度のみ", "状態検出時", "状態変化時"}
			cmbSettings(93).Items.Add(st)
		Next
		'35警報音と同じ
		For Each st In New String() {"ビープ音量と同じ", "ボリューム連動", "レベル1", "レベル2", "レベル3", "レベル4", "最大"}
			cmbSettings(94).Items.Add(st)
		Next
		'36音声通報と同じ
		For Each st In New String() {"ビープ音量と同じ", "ボリューム連動", "レベル1", "レベル2", "レベル3", "レベル4", "最大(ｲﾔﾎﾝ要注意)"}

			cmbSettings(95).Items.Add(st)
		Next
		'37転倒検出
		For Each st In New String() {"オフ", "転倒検出ﾓｰﾄﾞ", "振動検出ﾓｰﾄﾞ"}
			cmbSettings(96).Items.Add(st)
		Next
		'38検出方向
		For Each st In New String() {"左右", "上下", "上下＋左右", "前後", "前後＋左右", "上下＋前後", "全方向"}
			cmbSettings(97).Items.Add(st)
		Next
		'39検出角度
		For Each st In arDegree
			' The entries come straight from arDegree in array order, so this list's length and
			' order follow that array.
			cmbSettings(98).Items.Add(st)
		Next
		' 40作動時間
		For n As Integer = 0 To 250
			' The range starts at 0, so there are 251 entries and the index equals the seconds.
			cmbSettings(99).Items.Add(n & "秒")
		Next
		' 41感度レベル
		For Each st In arGravity
			cmbSettings(100).Items.Add(st)
		Next
		'42携帯使用温度
		cmbSettings(102).Items.Add("オフ")
		' Both temperature lists start with オフ, so arTemperature entry i sits at index i+1, with
		' 以上 added in one list and 以下 in the other.
		cmbSettings(103).Items.Add("オフ")
		For Each st In arTemperature
			cmbSettings(102).Items.Add(st & "以上")
			cmbSettings(103).Items.Add(st & "以下")
		Next

		'----------- 
		'	個別設定
		' ----------
		If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then		' BU-70D
			' The channel list is chosen by model as above, and デュアル is appended after it, so its
			' index equals the channel list's length.
			cmbSettings(104).Items.AddRange(strChNumberBU)
		Else
			cmbSettings(104).Items.AddRange(strChNumberDP)
		End If
		cmbSettings(104).Items.Add("デュアル")

		'20感音符号
		For Each st In New String() {"ホワイト", "レッド", "ブルー", "グリーン", "パ－プル", "イエロー", "ライトブルー"}
			cmbSettings(47).Items.Add(st)
		Next
		'22複信機能
		cmbSettings(48).Items.Add("オフ")
		For n As Integer = 1 To 10
			' Integers follow a text entry, so the index equals the number, with オフ at 0.
			cmbSettings(48).Items.Add(n)
		Next
		cmbSettings(50).Items.Add("オフ")
		For n As Integer = 1 To 3
			cmbSettings(50).Items.Add(n)
		Next
		'23ｽﾋﾟｰｶｰﾏｲｸｱｯﾌﾟ操作モード
		For Each st In New String() {"本体", "スピーカマイク", "本体+ｽﾋﾟｰｶﾏｲｸ"}
			cmbSettings(61).Items.Add(st)
		Next
		'19音声通報用ﾏｲｸ
		For Each st In New String() {"本体のみ", "本体＋マイク"}
			cmbSettings(85).Items.Add(st)
		Next
		'29携帯使用温度拡張機能
		For Each st In New String() {"無効", "有効"}
			cmbSettings(108).Items.Add(st)
		Next
		' 7.緊急出力継続時間
		For Each st In New String() {"オフ", "オン", "オン(解除不可)"}
			cmbSettings(105).Items.Add(st)
		Next

		For k As Integer = 0 To arSettingsLabel.Length - 1 - 6
			' This loop covers the same range as the BeginUpdate loop, so every suspended combo
			' starts drawing again.
			cmbSettings(k).EndUpdate()
		Next
		'======================================================================
		' 災害対応機能
		' オプション１、オプション９、2015.7.1追加
		' option9:聞き耳、オプション１：緊急信号、連絡信号　設定
		'======================================================================
		' 1聞き耳
		cmbBousaiFunc.Items.Add("オフ")
		' These disaster-response combos are outside the update range above and are not cleared
		' here.
		cmbBousaiFunc.Items.Add("オン")
		' 2,3,4緊急信号、連絡、上り受信音
		For Each np As String In New String() {"鳴らさない", "鳴らす"}
			cmbUplinkChime.Items.Add(np)
			cmbDownlinkChime.Items.Add(np)
			cmbEmgSiren.Items.Add(np)
		Next
		' デフォルト選択
		cmbBousaiFunc.SelectedIndex = 1
		cmbUplinkChime.SelectedIndex = 1
		cmbDownlinkChime.SelectedIndex = 1
		cmbEmgSiren.SelectedIndex = 1
		' 5災害対応CH
		cmbBousaiCh.Items.AddRange(strChNumberDP)
		' The DP channel list is used whatever model is checked, and index 1 is selected before
		' the trimming below; that index is below 30, so the removals leave it in place.
		cmbBousaiCh.SelectedIndex = 1

		' Each RemoveAt(30) moves the later items down one place, so the five calls drop the
		' entries first at positions 30 through 34. The list must have at least 35 items here, or
		' the call throws.
		cmbBousaiCh.Items.RemoveAt(30)
		cmbBousaiCh.Items.RemoveAt(30)
		cmbBousaiCh.Items.RemoveAt(30)
		cmbBousaiCh.Items.RemoveAt(30)
		cmbBousaiCh.Items.RemoveAt(30)

	End Sub
End Class
