Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits Form

#Region " ChangedModel event "
    Private Sub ModelChanged(sender As Object, e As EventArgs)

        ' This lets code change the model radio buttons without rebuilding the form.
        ' blModelChangedOnceDone is set only when the rebuild is not skipped.
        If blSkipChangedModel = True Then Exit Sub
        blModelChangedOnceDone = True
        Dim flagShowSetting, flagShowChk, flagShowLabel As Boolean
        Dim intcntr As Integer
        ' Layout is suspended only under chkDrawTest. The Resume at the end tests the same box, so
        ' both checks must stay identical.
        If chkDrawTest.Checked = True Then
            TabSettings.SuspendLayout()
            TabControl1.SuspendLayout()
        End If

        ' Every combo from index 5 up is shown first, and the blocks below hide those a model
        ' lacks. Indexes 0-4 are left alone, since cmb_Changed manages 1-4. cmbSettings needs at
        ' least as many entries as arSettingsLabel.
        For intcntr = 5 To arSettingsLabel.Length - 1
            cmbSettings(intcntr).Visible = True
        Next
        ' Hiding it does not clear its Text, which the regex tests below still read.
        txtDistributor.Visible = False

        'Settingsをbin.nvr/v.datの仕様に合わせる
        If rdoModelBU70D.Checked = True Or rdoModelBU60D.Checked = True _
            Or rdoModelBU71D.Checked = True Or rdoModelBU61D.Checked = True Then
            dgv.Width = 789
            chAssign.Visible = True
            dgv.Left = 15
            dgv2.Left = 820
            ' txtDistributor2 shows only when the distributor text starts with "*". This applies
            ' only to the four D models.
            If Regex.IsMatch(txtDistributor.Text, "^\*") = True Then txtDistributor2.Visible = True Else txtDistributor2.Visible = False
            btChkAll.Visible = True
        Else
            dgv.Width = 689
            chAssign.Visible = False
            dgv.Left = 32
            dgv2.Left = 800
            txtDistributor2.Visible = False
            btChkAll.Visible = False
        End If

        '富山のみ EXスキャン
        If Regex.IsMatch(txtDistributor.Text, "^\*(アルインコ)?富山") = True Then
        Else
            scrEx.Visible = False
            ' Width was just reset above, so the 60 is taken off only once per change, for example
            ' 789 → 729 or 689 → 629. Moving this above the reset would shrink dgv on every model
            ' change. This method never makes scrEx visible again.
            dgv.Width -= 60
        End If

        'Change Settings
        MakeSettings()
        MakeSettingsDisReset()
        MakeSettingsDisEntSet()

        'Change Channel
        RefreshControls()

        'flag
        If rdoModelS70.Checked = True Or rdoModelBU70D.Checked = True Or rdoModelS71.Checked = True Or rdoModelBU71D.Checked = True Then
            lblSettings(15).Text = "▼／▲キー動作"
            lblSettings(20).Text = "内部マイク感度"
            lblSettings(37).Text = "受信ゲイン"
            lblSettings(66).Text = "短縮キー動作"
            lblSettings(94).Text = "警報音量(内部)"
        Else
            lblSettings(15).Text = "ダイヤル動作"
            lblSettings(20).Text = "マイク感度"
            lblSettings(37).Text = "アッテネーター"
            lblSettings(66).Text = "短縮動作"
            lblSettings(94).Text = "警報音量"
        End If
        ' The checkbox captions copy the labels, so the label texts must be set first.
        chkSettings(15).Text = lblSettings(15).Text
        chkSettings(20).Text = lblSettings(20).Text
        chkSettings(37).Text = lblSettings(37).Text
        chkSettings(66).Text = lblSettings(66).Text
        chkSettings(94).Text = lblSettings(94).Text

        'for & if の抽出節約
        If rdoModelBU70D.Checked = True Or rdoModelBU71D.Checked = True Then
            flagShowSetting = True
            flagShowChk = True
            flagShowLabel = False
        ElseIf rdoModelS70.Checked = True Or rdoModelS71.Checked = True Then
            flagShowSetting = True
            flagShowChk = False
            flagShowLabel = True
        Else
            flagShowSetting = False
            flagShowChk = False
            flagShowLabel = False
        End If
        cmbSettings(14).Visible = flagShowSetting
        cmbSettings(21).Visible = flagShowSetting
        cmbSettings(24).Visible = flagShowSetting
        cmbSettings(25).Visible = flagShowSetting
        cmbSettings(27).Visible = flagShowSetting
        cmbSettings(41).Visible = flagShowSetting
        cmbSettings(44).Visible = flagShowSetting
        cmbSettings(58).Visible = flagShowSetting
        cmbSettings(67).Visible = flagShowSetting
        cmbSettings(69).Visible = flagShowSetting
        cmbSettings(95).Visible = flagShowSetting
        cmbSettings(45).Visible = flagShowSetting
        cmbSettings(74).Visible = flagShowSetting
        cmbSettings(75).Visible = flagShowSetting
        cmbSettings(76).Visible = flagShowSetting
        cmbSettings(77).Visible = flagShowSetting
        cmbSettings(78).Visible = flagShowSetting
        chkSettings(14).Visible = flagShowChk
        chkSettings(21).Visible = flagShowChk
        chkSettings(24).Visible = flagShowChk
        chkSettings(25).Visible = flagShowChk
        chkSettings(27).Visible = flagShowChk
        chkSettings(41).Visible = flagShowChk
        chkSettings(44).Visible = flagShowChk
        chkSettings(58).Visible = flagShowChk
        chkSettings(67).Visible = flagShowChk
        chkSettings(69).Visible = flagShowChk
        chkSettings(95).Visible = flagShowChk
        chkSettings(45).Visible = flagShowChk
        chkSettings(74).Visible = flagShowChk
        chkSettings(75).Visible = flagShowChk
        chkSettings(76).Visible = flagShowChk
        chkSettings(77).Visible = flagShowChk
        chkSettings(78).Visible = flagShowChk
        lblSettings(14).Visible = flagShowLabel
        lblSettings(21).Visible = flagShowLabel
        lblSettings(24).Visible = flagShowLabel
        lblSettings(25).Visible = flagShowLabel
        lblSettings(27).Visible = flagShowLabel
        lblSettings(41).Visible = flagShowLabel
        lblSettings(44).Visible = flagShowLabel
        lblSettings(58).Visible = flagShowLabel
        lblSettings(67).Visible = flagShowLabel
        lblSettings(69).Visible = flagShowLabel
        lblSettings(95).Visible = flagShowLabel
        lblSettings(45).Visible = flagShowLabel
        lblSettings(74).Visible = flagShowLabel
        lblSettings(75).Visible = flagShowLabel
        lblSettings(76).Visible = flagShowLabel
        lblSettings(77).Visible = flagShowLabel
        lblSettings(78).Visible = flagShowLabel

        'for & if の抽出節約
        If rdoModelS70.Checked = True Or rdoModelM60.Checked = True Or rdoModelS71.Checked = True Or rdoModelM61.Checked = True Then
            flagShowSetting = True
            flagShowChk = False
            flagShowLabel = True
        Else
            flagShowSetting = False
            flagShowChk = False
            flagShowLabel = False
        End If
        cmbSettings(60).Visible = flagShowSetting
        chkSettings(60).Visible = flagShowChk
        lblSettings(60).Visible = flagShowLabel

        'for & if の抽出節約
        If rdoModelBU70D.Checked = True Or rdoModelBU60D.Checked = True Or rdoModelBU71D.Checked = True Or rdoModelBU61D.Checked = True Then
            flagShowSetting = True
            flagShowChk = True
            flagShowLabel = False
        Else
            flagShowSetting = False
            flagShowChk = False
            flagShowLabel = False
        End If
        cmbSettings(31).Visible = flagShowSetting
        chkSettings(31).Visible = flagShowChk
        lblSettings(31).Visible = flagShowLabel

        'for & if の抽出節約
        If rdoModelM60.Checked = True Or rdoModelM61.Checked = True Then
            flagShowSetting = True
            flagShowChk = False
            flagShowLabel = True
        ElseIf rdoModelBU60D.Checked = True Or rdoModelBU61D.Checked = True Then
            flagShowSetting = True
            flagShowChk = True
            flagShowLabel = False
        Else
            flagShowSetting = False
            flagShowChk = False
            flagShowLabel = False
        End If
        cmbSettings(47).Visible = flagShowSetting
        cmbSettings(48).Visible = flagShowSetting
        cmbSettings(50).Visible = flagShowSetting
        cmbSettings(61).Visible = flagShowSetting
        cmbSettings(85).Visible = flagShowSetting
        chkSettings(47).Visible = flagShowChk
        chkSettings(48).Visible = flagShowChk
        chkSettings(50).Visible = flagShowChk
        chkSettings(61).Visible = flagShowChk
        chkSettings(85).Visible = flagShowChk
        lblSettings(47).Visible = flagShowLabel
        lblSettings(48).Visible = flagShowLabel
        lblSettings(50).Visible = flagShowLabel
        lblSettings(61).Visible = flagShowLabel
        lblSettings(85).Visible = flagShowLabel

        'for & if の抽出節約
        If rdoModelS71.Checked = True Then
            flagShowSetting = True
            flagShowChk = False
            flagShowLabel = True
        ElseIf rdoModelBU71D.Checked = True Then
            flagShowSetting = True
            flagShowChk = True
            flagShowLabel = False
        Else
            flagShowSetting = False
            flagShowChk = False
            flagShowLabel = False
        End If
        cmbSettings(26).Visible = flagShowSetting
        chkSettings(26).Visible = flagShowChk
        lblSettings(26).Visible = flagShowLabel

        'for & if の抽出節約
        If rdoModelM61.Checked = True Then
            flagShowSetting = True
            flagShowChk = False
            flagShowLabel = True
        ElseIf rdoModelBU61D.Checked = True Then
            flagShowSetting = True
            flagShowChk = True
            flagShowLabel = False
        Else
            flagShowSetting = False
            flagShowChk = False
            flagShowLabel = False
        End If
        cmbSettings(62).Visible = flagShowSetting
        cmbSettings(63).Visible = flagShowSetting
        cmbSettings(64).Visible = flagShowSetting
        chkSettings(62).Visible = flagShowChk
        chkSettings(63).Visible = flagShowChk
        chkSettings(64).Visible = flagShowChk
        lblSettings(62).Visible = flagShowLabel
        lblSettings(63).Visible = flagShowLabel
        lblSettings(64).Visible = flagShowLabel

        'for & if の抽出節約
        If rdoModelS71.Checked = True Or rdoModelM61.Checked = True Then
            flagShowSetting = True
            flagShowChk = False
            flagShowLabel = True
        ElseIf rdoModelBU71D.Checked = True Or rdoModelBU61D.Checked = True Then
            flagShowSetting = True
            flagShowChk = True
            flagShowLabel = False
        Else
            flagShowSetting = False
            flagShowChk = False
            flagShowLabel = False
        End If
        cmbSettings(79).Visible = flagShowSetting
        chkSettings(79).Visible = flagShowChk
        lblSettings(79).Visible = flagShowLabel

        ' Items.Add appends, so each list is cleared first. Otherwise every model change would
        ' stack another copy of the choices.
        cmbSettings(55).Items.Clear()
        cmbSettings(37).Items.Clear()
        cmbSettings(95).Items.Clear()
        cmbSettings(94).Items.Clear()
        cmbSettings(59).Items.Clear()
        cmbSettings(66).Items.Clear()
        cmbSettings(97).Items.Clear()
        cmbSettings(71).Items.Clear()
        cmbSettings(72).Items.Clear()
        cmbSettings(73).Items.Clear()
        cmbSettings(65).Items.Clear()
        cmbSettings(81).Items.Clear()
        cmbSettings(82).Items.Clear()
        cmbSettings(104).Items.Clear()
        cmbSettings(57).Items.Clear()

        '外部スピーカーのコードリストを追加
        Dim strar_tmp() As String = New String() {"オフ", "低音レベル1", "高音レベル1", _
                                                  "低音レベル2", "高音レベル2", "低音レベル3", "高音レベル3"}

        For Each AddItem2Cmb In strar_tmp
            cmbSettings(57).Items.Add(AddItem2Cmb)
        Next

        'モデル別 - エンドストン端子と自営通信
        'S70/S70D/S71/S71D
        If rdoModelS70.Checked = True Or rdoModelBU70D.Checked = True Or rdoModelS71.Checked = True Or rdoModelBU71D.Checked = True Then
            ' This is appended as index 7 only for the 70/71 family. The M family list stops at
            ' index 6, so a stored 7 has no entry there.
            cmbSettings(57).Items.Add("エンドピピ")
        End If

        'モデル別 - AGCスレッショルド / 受信ゲイン
        'S70/S70D/S71/S71D
        If rdoModelS70.Checked = True Or rdoModelBU70D.Checked = True Or rdoModelS71.Checked = True Or rdoModelBU71D.Checked = True Then
            Dim strar1() As String = New String() {"オフ", "ボリューム連動", _
                                                   "レベル1", "レベル2", "レベル3", "レベル4"}
            Dim strar_Threshold() As String = New String() {"自動", "ゲイン1(最小)", "ゲイン2", _
                                                   "ゲイン3", "ゲイン4", "ゲイン5(最大)"}

            For Each AddItem2Cmb In strar1
                cmbSettings(55).Items.Add(AddItem2Cmb)
            Next

            For Each AddItem2Cmb In strar_Threshold
                cmbSettings(37).Items.Add(AddItem2Cmb)
            Next

            ' This list differs from the one for setting 94 only in its last entry's text.
            strar1 = New String() {"ビープ音量と同じ", "ボリューム連動", _
                                 "レベル1", "レベル2", "レベル3", "レベル4", "最大(ｲﾔﾎﾝ要注意)"}
            For Each AddItem2Cmb In strar1
                cmbSettings(95).Items.Add(AddItem2Cmb)
            Next

            strar1 = New String() {"ビープ音量と同じ", "ボリューム連動", _
                                 "レベル1", "レベル2", "レベル3", "レベル4", "最大"}
            For Each AddItem2Cmb In strar1
                cmbSettings(94).Items.Add(AddItem2Cmb)
            Next

            strar1 = New String() {"オフ", "30分", _
                                    "1時間", "2時間", "3時間", "4時間", "5時間", "6時間"}
            For Each AddItem2Cmb In strar1
                cmbSettings(59).Items.Add(AddItem2Cmb)
            Next

            strar1 = New String() {"オフ", "モニター", "サブPTT", "直通個別PTT", _
                                    "スキャン", "送信出力切替", "緊急", "プライベートCH", _
                                   "音量　固定・連動", "最終録音再生", "ﾉｲｽﾞｷｬﾝｾﾙ切替"}
            For Each AddItem2Cmb In strar1
                cmbSettings(66).Items.Add(AddItem2Cmb)
            Next

            strar1 = New String() {"左右", "上下", "上下＋左右", _
                                   "前後", "前後＋左右", "上下＋前後", "全方向"}
            For Each AddItem2Cmb In strar1
                cmbSettings(97).Items.Add(AddItem2Cmb)
            Next

            ' This adds the Integers 0..32 (33 items) to each list, against 0..42 (43 items) for
            ' the M family. Items are Integer, not String.
            For intcntr = 0 To 32
                cmbSettings(71).Items.Add(intcntr)
                cmbSettings(72).Items.Add(intcntr)
                cmbSettings(73).Items.Add(intcntr)
            Next
        Else
            'モデル別 - AGCスレッショルド
            'M60/M60D/M61/M61D
            Dim strar_Threshold() As String = New String() {"オフ", "ボリューム連動", _
                                               "レベル1", "レベル2", "レベル3", "レベル4", "レベル5", _
                                               "レベル6", "レベル7", "レベル8", "レベル9", "レベル10"}
            For Each AddItem2Cmb In strar_Threshold
                cmbSettings(55).Items.Add(AddItem2Cmb)
            Next

            'モデル別 - 受信ゲイン
            'M60/M60D/M61/M61D
            Dim strar_RXgain() As String = New String() {"オフ", "オン"}

            For Each AddItem2Cmb In strar_RXgain
                cmbSettings(37).Items.Add(AddItem2Cmb)
            Next

            'モデル別 - LowBattBuzz
            'M60/M60D/M61/M61D
            Dim strar_LowBattBuzz() As String = New String() {"ビープ音量と同じ", "ボリューム連動", _
                                                   "レベル1", "レベル2", "レベル3", "レベル4", "レベル5", _
                                                   "レベル6", "レベル7", "レベル8", "レベル9", "レベル10", "最大"}

            For Each AddItem2Cmb In strar_LowBattBuzz
                cmbSettings(95).Items.Add(AddItem2Cmb)
            Next

            'モデル別 - BatteryWarningVolume
            'M60/M60D/M61/M61D
            Dim strar_BatteryWarningVolume() As String = New String() {"ビープ音量と同じ", "ボリューム連動", _
                                               "レベル1", "レベル2", "レベル3", "レベル4", "レベル5", _
                                               "レベル6", "レベル7", "レベル8", "レベル9", "レベル10", "最大"}
            For Each AddItem2Cmb In strar_BatteryWarningVolume
                cmbSettings(94).Items.Add(AddItem2Cmb)
            Next

            'モデル別 - TimerOperation
            'M60/M60D/M61/M61D
            Dim strar_TimerOperation() As String = New String() {"オフ", "30分", "1時間", _
                                                   "2時間", "3時間", "4時間", "5時間", "6時間", "7時間", _
                                                   "8時間", "9時間", "10時間", "11時間", "12時間"}
            For Each AddItem2Cmb In strar_TimerOperation
                cmbSettings(59).Items.Add(AddItem2Cmb)
            Next

            'モデル別 - 短縮キー
            'M60/M60D/M61/M61D
            Dim strar_KeyF1 As String() = New String() {"オフ", "モニター", "スキャン", "送信出力切替", _
                                   "緊急", "プライベートCH", "音量　固定・連動", "最終録音再生", "ﾉｲｽﾞｷｬﾝｾﾙ切替"}
            For Each AddItem2Cmb In strar_KeyF1
                cmbSettings(66).Items.Add(AddItem2Cmb)
            Next

            'モデル別 - EXSP
            'M60/M60D/M61/M61D
            Dim strar_EXSP() As String = New String() {"上下", "左右", "左右＋上下", _
                                   "前後", "前後＋上下", "左右＋前後", "全方向"}
            For Each AddItem2Cmb In strar_EXSP
                cmbSettings(97).Items.Add(AddItem2Cmb)
            Next

            For intcntr = 0 To 42
                cmbSettings(71).Items.Add(intcntr)
                cmbSettings(72).Items.Add(intcntr)
                cmbSettings(73).Items.Add(intcntr)
            Next
        End If

        'モデル別 - CH
        If rdoModelS70.Checked = True Or rdoModelM60.Checked = True Or rdoModelS71.Checked = True Or rdoModelM61.Checked = True Then
            ' Models without the D suffix use strChNumberDP and D models use strChNumberBU. In
            ' both cases, setting 104 gets デュアル after the last channel, at index equal to the
            ' list's length.
            cmbSettings(65).Items.AddRange(strChNumberDP)
            cmbSettings(81).Items.AddRange(strChNumberDP)
            cmbSettings(82).Items.AddRange(strChNumberDP)
            cmbSettings(104).Items.AddRange(strChNumberDP)
            cmbSettings(104).Items.Add("デュアル")
        Else
            cmbSettings(65).Items.AddRange(strChNumberBU)
            cmbSettings(81).Items.AddRange(strChNumberBU)
            cmbSettings(82).Items.AddRange(strChNumberBU)
            cmbSettings(104).Items.AddRange(strChNumberBU)
            cmbSettings(104).Items.Add("デュアル")
        End If

        'Change Settings
        ExpandSettings()
        ExpandDisReset()
        ExpandDisEntSet()
        MakeSettings()
        MakeSettingsDisReset()
        MakeSettingsDisEntSet()

        If rdoModelS70.Checked = True Or rdoModelBU70D.Checked = True Or rdoModelS71.Checked = True Or rdoModelBU71D.Checked = True Then
            ' Mid as a statement overwrites characters in place, 1-based, and never changes the
            ' string's length. Each line copies one two-character field from the family's default
            ' string. strSysAll must be at least 399 characters long, or a start past its end
            ' throws.
            Mid(strSysAll, 11, 2) = Mid(strSysAllS70, 11, 2)
            Mid(strSysAll, 313, 2) = Mid(strSysAllS70, 313, 2)
            Mid(strSysAll, 49, 2) = Mid(strSysAllS70, 49, 2)
            Mid(strSysAll, 53, 2) = Mid(strSysAllS70, 53, 2)
            Mid(strSysAll, 13, 2) = Mid(strSysAllS70, 13, 2)
            Mid(strSysAll, 379, 2) = Mid(strSysAllS70, 379, 2)
            Mid(strSysAll, 399, 2) = Mid(strSysAllS70, 399, 2)
            Mid(strSysAll, 135, 2) = Mid(strSysAllS70, 135, 2)
            Mid(strSysAll, 139, 2) = Mid(strSysAllS70, 139, 2)
            Mid(strSysAll, 137, 2) = Mid(strSysAllS70, 137, 2)
            Mid(strSysAll, 39, 2) = Mid(strSysAllS70, 39, 2)
            Mid(strSysAll, 53, 2) = Mid(strSysAllS70, 53, 2)
            Mid(strSysAll, 49, 2) = Mid(strSysAllS70, 49, 2)
        Else
            Mid(strSysAll, 11, 2) = Mid(strSysAllM60, 11, 2)
            Mid(strSysAll, 313, 2) = Mid(strSysAllM60, 313, 2)
            Mid(strSysAll, 49, 2) = Mid(strSysAllM60, 49, 2)
            Mid(strSysAll, 53, 2) = Mid(strSysAllM60, 53, 2)
            Mid(strSysAll, 13, 2) = Mid(strSysAllM60, 13, 2)
            Mid(strSysAll, 379, 2) = Mid(strSysAllM60, 379, 2)
            Mid(strSysAll, 399, 2) = Mid(strSysAllM60, 399, 2)
            Mid(strSysAll, 135, 2) = Mid(strSysAllM60, 135, 2)
            Mid(strSysAll, 139, 2) = Mid(strSysAllM60, 139, 2)
            Mid(strSysAll, 137, 2) = Mid(strSysAllM60, 137, 2)
            Mid(strSysAll, 39, 2) = Mid(strSysAllM60, 39, 2)
            Mid(strSysAll, 53, 2) = Mid(strSysAllM60, 53, 2)
            Mid(strSysAll, 49, 2) = Mid(strSysAllM60, 49, 2)
        End If
        ' Position 19 is always taken from strSysAllS70, whatever model is selected.
        Mid(strSysAll, 19, 2) = Mid(strSysAllS70, 19, 2) '共通

        ' These three Expand calls run again after strSysAll has been patched, so keep them below
        ' the Mid block.
        ExpandSettings()
        ExpandDisReset()
        ExpandDisEntSet()

        ' Resume runs in reverse order of suspend.
        If chkDrawTest.Checked = True Then
            TabControl1.ResumeLayout()
            TabSettings.ResumeLayout()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Whatever combo raised the event, only cmbSettings(0) is read. Index 1 disables 1-4, and any
    ''' other index, including -1, enables them.
    ''' </summary>
    Private Sub cmb_Changed(sender As Object, e As EventArgs)
        Dim combo As ComboBox = TryCast(sender, ComboBox)

        If combo IsNot Nothing Then
            If cmbSettings(0).SelectedIndex = 1 Then
                cmbSettings(1).Enabled = False
                cmbSettings(2).Enabled = False
                cmbSettings(3).Enabled = False
                cmbSettings(4).Enabled = False
                lblSeparate.Text = "「各CHで個別設定」の場合、UC/秘話/出力等は上の表の内部の値が適用される"
            Else
                cmbSettings(1).Enabled = True
                cmbSettings(2).Enabled = True
                cmbSettings(3).Enabled = True
                cmbSettings(4).Enabled = True
                lblSeparate.Text = "「全CHで共通設定」の場合、UC/秘話/出力等はここに並んでる選択肢の値が適用される"
            End If
        End If

    End Sub

    Private Sub chkMasterPIN_CheckedChanged(sender As Object, e As EventArgs) Handles chkMasterPIN.CheckedChanged
        ' A hidden checkbox keeps the PIN combos hidden even when checked. This runs only on
        ' CheckedChanged, so hiding the checkbox later does not hide the combos by itself.
        If chkMasterPIN.Checked = True AndAlso chkMasterPIN.Visible = True Then
            cmbMasterPIN.Visible = True
            cmbMasterPINlimit.Visible = True
        Else
            cmbMasterPIN.Visible = False
            cmbMasterPINlimit.Visible = False
        End If
    End Sub

    Private Sub chkSetmodePIN_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetmodePIN.CheckedChanged
        ' The Visible test matches chkMasterPIN: a hidden but checked box still hides
        ' cmbSetmodePIN.
        If chkSetmodePIN.Checked = True AndAlso chkSetmodePIN.Visible = True Then
            cmbSetmodePIN.Visible = True
        Else
            cmbSetmodePIN.Visible = False
        End If
    End Sub

End Class
