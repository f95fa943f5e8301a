' Converts between a hex-encoded settings image held in strSysAll and the form's combo boxes and
' check boxes; the image uses two hex characters per byte, so byte n starts at character n*2+1.
' ExpandSettings reads bytes into SelectedIndex values, mostly through ExpandSettingsSub as value
' minus a per-model minimum from strMinAll. MakeSettings runs the same item/offset pairs in
' reverse, writes the bytes back and splits the image into strSys, strSys1, strSys2 and strLis.
' The checked model radio button picks the minimum table and the default image, so it must be set
' before either direction runs. ExpandHideSetmode and MakeHideSetmode do the same for a separate
' hide-mask string, but only for the BU models.
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the settings controls from strSysAll and strSys22. strMinAll is assigned first because
    ''' every ExpandSettingsSub call below reads its minimums; if no model button is checked it
    ''' keeps whatever it held before. ExpandSettingsSub may overwrite out-of-range bytes in
    ''' strSysAll with defaults, so the image can change while it is being displayed.
    ''' </summary>
    Private Sub ExpandSettings()
        Dim ivalue As Integer
        If rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelS71.Checked OrElse rdoModelBU71D.Checked Then
            strMinAll = strMinAllS70
            ' The S70/S71 family decodes input selection at byte 189 with the generic minimum
            ' rule.
            ExpandSettingsSub(66, 189) '入力選択
        ElseIf rdoModelM60.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelM61.Checked OrElse rdoModelBU61D.Checked Then
            strMinAll = strMinAllM60
            ' The M60/M61 family decodes input selection at byte 189 (character 379) by hand. Raw
            ' values 4 and up are shifted down by 2, so raw 05 shows as index 3; MakeSettings adds
            ' the 2 back for indexes 2 and up.
            ivalue = CInt("&H" + Mid$(strSysAll, 379, 2)) '入力選択
            If ivalue >= 4 Then ivalue = ivalue - 2
            cmbSettings(66).SelectedIndex = ivalue
        End If
        ' Byte 149 chooses how cmbSettings(7) is encoded. Mode 04 means index 0, mode 02 takes the
        ' index directly from byte 49, and mode 03 adds 200 (&HC8) to byte 147; for example mode
        ' 03 with byte 147 = 05 gives index 205. Any other mode value leaves the combo as it was.
        ivalue = CInt("&H" + Mid$(strSysAll, 299, 2)) '警報Lint発報パラ「警報連動操作」
        If ivalue = &H4 Then
            cmbSettings(7).SelectedIndex = 0
        ElseIf ivalue = &H2 Then
            ivalue = CInt("&H" + Mid$(strSysAll, 99, 2))
            cmbSettings(7).SelectedIndex = ivalue
        ElseIf ivalue = &H3 Then
            ivalue = CInt("&H" + Mid$(strSysAll, 295, 2))
            cmbSettings(7).SelectedIndex = &HC8 + ivalue
        End If
        ' Same three-mode scheme for cmbSettings(14), with mode byte 158 and the value in byte 83
        ' (direct) or byte 84 (plus 200).
        ivalue = CInt("&H" + Mid$(strSysAll, 317, 2)) '警報Zint発報パラ「警報連動操作」
        If ivalue = &H4 Then
            cmbSettings(14).SelectedIndex = 0
        ElseIf ivalue = &H2 Then
            ivalue = CInt("&H" + Mid$(strSysAll, 167, 2))
            cmbSettings(14).SelectedIndex = ivalue
        ElseIf ivalue = &H3 Then
            ivalue = CInt("&H" + Mid$(strSysAll, 169, 2))
            cmbSettings(14).SelectedIndex = &HC8 + ivalue
        End If
        ' Same scheme for cmbSettings(13) using bytes 76, 74 and 75, plus a fourth mode 01 that
        ' selects the fixed index 211 (&HD3); MakeSettings writes 01 for any index above 210.
        ivalue = CInt("&H" + Mid$(strSysAll, 153, 2)) '警報D発報パラ「連動制御」
        If ivalue = &H4 Then
            cmbSettings(13).SelectedIndex = 0
        ElseIf ivalue = &H2 Then
            ivalue = CInt("&H" + Mid$(strSysAll, 149, 2))
            cmbSettings(13).SelectedIndex = ivalue
        ElseIf ivalue = &H3 Then
            ivalue = CInt("&H" + Mid$(strSysAll, 151, 2))
            cmbSettings(13).SelectedIndex = &HC8 + ivalue
        ElseIf ivalue = &H1 Then
            cmbSettings(13).SelectedIndex = &HD3
        End If
        ' strSys22 holds a 16-bit value low byte first: characters 9-10 are the low byte and 11-12
        ' the high byte, so "34" then "12" reads as &H1234 = 4660. Values above 511 fall back to
        ' index 0.
        ivalue = CInt("&H" + Mid$(strSys22, 11, 2) + Mid$(strSys22, 9, 2)) '機器情報
        If ivalue > 511 Then ivalue = 0
        cmbSettings(1).SelectedIndex = ivalue
        ' Same low-byte-first read from bytes 6 and 7; anything over 32767 shows as index 0.
        ivalue = CInt("&H" + Mid$(strSys22, 15, 2) + Mid$(strSys22, 13, 2)) '設定更新日時(下位)
        If ivalue > 32767 Then ivalue = 0
        cmbSettings(2).SelectedIndex = ivalue
        ' Each pair is (combo index, byte offset). MakeSettings uses the same pairs, so changing
        ' one here needs the matching change there.
        ExpandSettingsSub(3, 62) '動作リセット
        ExpandSettingsSub(5, 143) '電池電圧基準値
        ExpandSettingsSub(6, 148) '蓄電池周期間隔
        ExpandSettingsSub(8, 48) '端末番号・建物コード
        ExpandSettingsSub(9, 146)
        ExpandSettingsSub(10, 152)
        ExpandSettingsSub(11, 153)
        ExpandSettingsSub(12, 154)
        ExpandSettingsSub(15, 38)
        ExpandSettingsSub(16, 177)
        ExpandSettingsSub(17, 178)
        ExpandSettingsSub(18, 78)
        ExpandSettingsSub(19, 79)
        ExpandSettingsSub(4, 14)
        ExpandSettingsSub(20, 130)
        ExpandSettingsSub(21, 171)
        ExpandSettingsSub(22, 172)
        ExpandSettingsSub(23, 20)
        ExpandSettingsSub(24, 47)
        ExpandSettingsSub(25, 10)
        ExpandSettingsSub(26, 106)
        ExpandSettingsSub(27, 80)
        ExpandSettingsSub(28, 22)
        ExpandSettingsSub(29, 159)
        ExpandSettingsSub(30, 161)
        ExpandSettingsSub(31, 140)
        ExpandSettingsSub(32, 50)
        ExpandSettingsSub(33, 70)
        ExpandSettingsSub(34, 71)
        ExpandSettingsSub(35, 81)
        ExpandSettingsSub(36, 142)
        ExpandSettingsSub(37, 156)
        ExpandSettingsSub(38, 8)
        ExpandSettingsSub(39, 59)
        ExpandSettingsSub(40, 51)
        ExpandSettingsSub(41, 41)
        ExpandSettingsSub(42, 18)
        ExpandSettingsSub(43, 63)
        ExpandSettingsSub(44, 186)
        ExpandSettingsSub(46, 19)
        ExpandSettingsSub(49, 3)
        ExpandSettingsSub(51, 17)
        ExpandSettingsSub(52, 53)
        ExpandSettingsSub(53, 187)
        ExpandSettingsSub(54, 100)
        ExpandSettingsSub(55, 5)
        ExpandSettingsSub(56, 23)
        ExpandSettingsSub(57, 30)
        ExpandSettingsSub(58, 7)
        ExpandSettingsSub(59, 6)
        ExpandSettingsSub(60, 40)
        ExpandSettingsSub(0, 25) '電池クリア
        ExpandSettingsSub(65, 191)
        ExpandSettingsSub(67, 190)
        ExpandSettingsSub(68, 157)
        ExpandSettingsSub(69, 91)
        ExpandSettingsSub(70, 66)
        ExpandSettingsSub(71, 67)
        ExpandSettingsSub(72, 69)
        ExpandSettingsSub(73, 68)
        ExpandSettingsSub(80, 34)
        ExpandSettingsSub(81, 35)
        ExpandSettingsSub(82, 36)
        ExpandSettingsSub(83, 37)
        ExpandSettingsSub(84, 42)
        ExpandSettingsSub(86, 94)
        ExpandSettingsSub(87, 203)
        ExpandSettingsSub(88, 204)
        ExpandSettingsSub(89, 205)
        ExpandSettingsSub(90, 206)
        ExpandSettingsSub(91, 207)
        ExpandSettingsSub(92, 208)
        ExpandSettingsSub(93, 209)
        ExpandSettingsSub(94, 26)
        ExpandSettingsSub(95, 24)
        ExpandSettingsSub(96, 32)
        ExpandSettingsSub(97, 199)
        ExpandSettingsSub(98, 195)
        ExpandSettingsSub(99, 200)
        ExpandSettingsSub(100, 196)
        ExpandSettingsSub(101, 27)
        ExpandSettingsSub(102, 29)
        ExpandSettingsSub(103, 28)
        ExpandSettingsSub(104, 9)
        ' Flag byte 33 set to 01 overrides the value just read from byte 9 and selects the last
        ' item of cmbSettings(104).
        If Mid$(strSysAll, 67, 2) = "01" Then
            cmbSettings(104).SelectedIndex = cmbSettings(104).Items.Count - 1
        End If
        ExpandSettingsSub(105, 13)
        ExpandSettingsSub(47, 58) '設定モード
        ExpandSettingsSub(48, 184) '基準電池レベル
        ExpandSettingsSub(50, 139) '中継器(ファーム)
        ExpandSettingsSub(61, 150) '故障検出条件
        ExpandSettingsSub(85, 144) '蓄電池警報検出
        ExpandSettingsSub(108, 179) '電圧上昇速度判定LSB・MSB
        ExpandSettingsSub(74, 210) '生体検知センサON
        ExpandSettingsSub(75, 211)
        ExpandSettingsSub(76, 212)
        ExpandSettingsSub(77, 213)
        ExpandSettingsSub(78, 214) '外部制御入力
        ' Only the 71/61 models carry byte 31 for cmbSettings(79); for the other models that combo
        ' is left untouched.
        If rdoModelS71.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelM61.Checked OrElse rdoModelBU61D.Checked Then
            ExpandSettingsSub(79, 31) '中継器(親機時刻送信)
        End If
        ExpandSettingsSub(45, 216) '中継器(表示選択)
        ' The five disaster-link combos are loaded only when CheckBousaiExpandPC returns True.
        ' They use the same minimum/offset rule as ExpandSettingsSub but take the combo directly.
        If CheckBousaiExpandPC() Then
            ExpandSysSub(cmbBousaiFunc, 117) '防災連動機能
            ExpandSysSub(cmbUplinkChime, 118) '防災連動端末種別（上昇）
            ExpandSysSub(cmbDownlinkChime, 119) '防災連動端末種別（下降）
            ExpandSysSub(cmbEmgSiren, 120) '防災連動緊急鳴動
            ExpandSysSub(cmbBousaiCh, 121) '防災連動チャンネル
        End If
        ' Byte 15 is a bit field: the values 2, 4 and 8 each map to index 1 of cmbSettings(62),
        ' (63) and (64). For example 0A sets 62 and 64 to 1 and 63 to 0.
        ivalue = CInt("&H" + Mid$(strSysAll, 31, 2)) 'その他設定
        If ivalue And 2 Then
            cmbSettings(62).SelectedIndex = 1
        Else
            cmbSettings(62).SelectedIndex = 0
        End If
        If ivalue And 4 Then
            cmbSettings(63).SelectedIndex = 1
        Else
            cmbSettings(63).SelectedIndex = 0
        End If
        If ivalue And 8 Then
            cmbSettings(64).SelectedIndex = 1
        Else
            cmbSettings(64).SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' strDisReset equal to "01" selects index 1; any other value, including empty, selects 0.
    ''' </summary>
    Private Sub ExpandDisReset()
        If strDisReset = "01" Then
            cmbSettings(106).SelectedIndex = 1
        Else
            cmbSettings(106).SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rule applied to strDisEntSet and cmbSettings(107).
    ''' </summary>
    Private Sub ExpandDisEntSet()
        If strDisEntSet = "01" Then
            cmbSettings(107).SelectedIndex = 1
        Else
            cmbSettings(107).SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Runs only for the four BU models. Each row of arHideSettingsPosition pairs a chkSettings
    ''' index (column 0) with a byte position in strHideSetmode (column 1). "A5" at that byte means
    ''' the setting is hidden, so its box is unchecked; any other value checks it.
    ''' </summary>
    Private Sub ExpandHideSetmode()
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
            Dim indexItem As Integer
            Dim arItem As Integer
            ' Length of a two-column array counts every element, so Length / 2 is the row count.
            For indexItem = 0 To CInt(arHideSettingsPosition.Length / 2 - 1) Step 1
                arItem = arHideSettingsPosition(indexItem, 1)
                If Mid$(strHideSetmode, arItem * 2 + 1, 2) = "A5" Then
                    chkSettings(arHideSettingsPosition(indexItem, 0)).Checked = False
                Else
                    chkSettings(arHideSettingsPosition(indexItem, 0)).Checked = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows byte ofs of strSysAll as an index counted from the matching minimum byte in strMinAll.
    ''' For example, byte 07 with minimum 02 selects index 5, provided the combo has at least 6
    ''' items.
    ''' </summary>
    Private Sub ExpandSettingsSub(ByVal item As Integer, ByVal ofs As Integer)
        Dim ivalue1 As Integer
        Dim ivalue2 As Integer
        Dim ivalue3 As Integer

        ivalue1 = CInt("&H" + Mid$(strSysAll, ofs * 2 + 1, 2))
        ivalue2 = CInt("&H" + Mid$(strMinAll, ofs * 2 + 1, 2))
        ' A value below the minimum returns at once, leaving both the combo's previous selection
        ' and the byte unchanged.
        If ivalue1 < ivalue2 Then Exit Sub

        ivalue3 = cmbSettings(item).Items.Count
        ' An Items.Count greater than the offset means the value fits the list. Otherwise the byte
        ' in strSysAll itself is replaced by the same byte from the model's default image
        ' (strSysAllS70 or strSysAllM60), and that default is shown.
        If ivalue3 > (ivalue1 - ivalue2) Then
            '最小値と最大値の間
        Else
            If rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelS71.Checked OrElse rdoModelBU71D.Checked Then
                Mid$(strSysAll, ofs * 2 + 1, 2) = Mid$(strSysAllS70, ofs * 2 + 1, 2)
                ivalue1 = CInt("&H" + Mid$(strSysAll, ofs * 2 + 1, 2))
            Else
                Mid$(strSysAll, ofs * 2 + 1, 2) = Mid$(strSysAllM60, ofs * 2 + 1, 2)
                ivalue1 = CInt("&H" + Mid$(strSysAll, ofs * 2 + 1, 2))
            End If
        End If
        cmbSettings(item).SelectedIndex = ivalue1 - ivalue2

    End Sub

    ''' <summary>
    ''' Same logic as ExpandSettingsSub, but for a combo passed in directly rather than an index
    ''' into cmbSettings.
    ''' </summary>
    Private Sub ExpandSysSub(ByVal combo As ComboBox, ByVal ofs As Integer)
        Dim ivalue1 As Integer
        Dim ivalue2 As Integer
        Dim ivalue3 As Integer

        ivalue1 = CInt("&H" + Mid$(strSysAll, ofs * 2 + 1, 2))
        ivalue2 = CInt("&H" + Mid$(strMinAll, ofs * 2 + 1, 2))
        If ivalue1 < ivalue2 Then Exit Sub

        ivalue3 = combo.Items.Count
        If ivalue3 > (ivalue1 - ivalue2) Then
            '最小値と最大値の間
        Else
            If rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelS71.Checked OrElse rdoModelBU71D.Checked Then
                Mid$(strSysAll, ofs * 2 + 1, 2) = Mid$(strSysAllS70, ofs * 2 + 1, 2)
                ivalue1 = CInt("&H" + Mid$(strSysAll, ofs * 2 + 1, 2))
            Else
                Mid$(strSysAll, ofs * 2 + 1, 2) = Mid$(strSysAllM60, ofs * 2 + 1, 2)
                ivalue1 = CInt("&H" + Mid$(strSysAll, ofs * 2 + 1, 2))
            End If
        End If

        combo.SelectedIndex = ivalue1 - ivalue2

    End Sub

    ''' <summary>
    ''' Writes the controls back into strSysAll and returns it. With no model button checked it
    ''' returns strSysAll before anything is written. Otherwise strMinAll is set first so
    ''' MakeSettingsSub can add the minimums back.
    ''' </summary>
    Private Function MakeSettings() As String

        Dim ivalue As Integer
        Dim strBuf As String
        If rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelS71.Checked OrElse rdoModelBU71D.Checked Then
            strMinAll = strMinAllS70
            MakeSettingsSub(66, 189) '入力選択
        ElseIf rdoModelM60.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelM61.Checked OrElse rdoModelBU61D.Checked Then
            strMinAll = strMinAllM60                                       'M60対応
            ivalue = cmbSettings(66).SelectedIndex                         '入力選択
            If ivalue >= 2 Then ivalue = ivalue + 2
            ' Hex gives no leading zero, so the loop pads to two characters before writing into
            ' the fixed two-character slot; for example 5 becomes "05".
            strBuf = Hex(ivalue)
            Do While Len(strBuf) < 2
                strBuf = "0" & strBuf
            Loop
            Mid$(strSysAll, 379, 2) = strBuf
        Else
            Return strSysAll
        End If

        ' Inverse of the three-mode decoding in ExpandSettings. Index 0 writes mode 04; indexes 1
        ' to 200 write mode 02 with the index in byte 49; indexes above 200 write mode 03 with
        ' index minus 200 in byte 147, so 203 gives 03 and 03. Each branch writes only its own
        ' value byte, and the other value byte keeps its previous content.
        If cmbSettings(7).SelectedIndex = 0 Then
            Mid$(strSysAll, 299, 2) = "04"
        ElseIf cmbSettings(7).SelectedIndex <= 200 Then
            Mid$(strSysAll, 299, 2) = "02"
            strBuf = Hex(cmbSettings(7).SelectedIndex)
            Do While Len(strBuf) < 2
                strBuf = "0" & strBuf
            Loop
            Mid$(strSysAll, 99, 2) = strBuf
        Else
            Mid$(strSysAll, 299, 2) = "03"
            strBuf = Hex(cmbSettings(7).SelectedIndex - 200)
            Do While Len(strBuf) < 2
                strBuf = "0" & strBuf
            Loop
            Mid$(strSysAll, 295, 2) = strBuf
        End If
        If cmbSettings(14).SelectedIndex = 0 Then
            Mid$(strSysAll, 317, 2) = "04"
        ElseIf cmbSettings(14).SelectedIndex <= 200 Then
            Mid$(strSysAll, 317, 2) = "02"
            strBuf = Hex(cmbSettings(14).SelectedIndex)
            Do While Len(strBuf) < 2
                strBuf = "0" & strBuf
            Loop
            Mid$(strSysAll, 167, 2) = strBuf
        Else
            Mid$(strSysAll, 317, 2) = "03"
            strBuf = Hex(cmbSettings(14).SelectedIndex - 200)
            Do While Len(strBuf) < 2
                strBuf = "0" & strBuf
            Loop
            Mid$(strSysAll, 169, 2) = strBuf
        End If

        ' Indexes 201 to 210 use mode 03; anything above 210 writes mode 01 and no value byte.
        If cmbSettings(13).SelectedIndex = 0 Then
            Mid$(strSysAll, 153, 2) = "04"
        ElseIf cmbSettings(13).SelectedIndex <= 200 Then
            Mid$(strSysAll, 153, 2) = "02"
            strBuf = Hex(cmbSettings(13).SelectedIndex)
            Do While Len(strBuf) < 2
                strBuf = "0" & strBuf
            Loop
            Mid$(strSysAll, 149, 2) = strBuf
        ElseIf cmbSettings(13).SelectedIndex <= 210 Then
            Mid$(strSysAll, 153, 2) = "03"
            strBuf = Hex(cmbSettings(13).SelectedIndex - 200)
            Do While Len(strBuf) < 2
                strBuf = "0" & strBuf
            Loop
            Mid$(strSysAll, 151, 2) = strBuf
        Else
            Mid$(strSysAll, 153, 2) = "01"
        End If
        MakeSettingsSub22(1, 2) '機器情報
        MakeSettingsSub22(2, 3)
        MakeSettingsSub(3, 62) '動作リセット
        MakeSettingsSub(5, 143) '電池電圧基準値
        MakeSettingsSub(6, 148) '蓄電池周期間隔
        MakeSettingsSub(8, 48) '端末番号・建物コード
        MakeSettingsSub(9, 146)
        MakeSettingsSub(10, 152)
        MakeSettingsSub(11, 153)
        MakeSettingsSub(12, 154)
        MakeSettingsSub(15, 38)
        MakeSettingsSub(16, 177)
        MakeSettingsSub(17, 178)
        MakeSettingsSub(18, 78)
        MakeSettingsSub(19, 79)
        MakeSettingsSub(4, 14)
        MakeSettingsSub(20, 130)
        MakeSettingsSub(21, 171)
        MakeSettingsSub(22, 172)
        MakeSettingsSub(23, 20)
        MakeSettingsSub(24, 47)
        MakeSettingsSub(25, 10)
        MakeSettingsSub(26, 106)
        MakeSettingsSub(27, 80)
        MakeSettingsSub(28, 22)
        MakeSettingsSub(29, 159)
        MakeSettingsSub(30, 161)
        MakeSettingsSub(31, 140)
        MakeSettingsSub(32, 50)
        MakeSettingsSub(33, 70)
        MakeSettingsSub(34, 71)
        MakeSettingsSub(35, 81)
        MakeSettingsSub(36, 142)
        MakeSettingsSub(37, 156)
        MakeSettingsSub(38, 8)
        MakeSettingsSub(39, 59)
        MakeSettingsSub(40, 51)
        MakeSettingsSub(41, 41)
        MakeSettingsSub(42, 18)
        MakeSettingsSub(43, 63)
        MakeSettingsSub(44, 186)
        MakeSettingsSub(46, 19)
        MakeSettingsSub(49, 3)
        MakeSettingsSub(51, 17)
        MakeSettingsSub(52, 53)
        MakeSettingsSub(53, 187)
        MakeSettingsSub(54, 100)
        MakeSettingsSub(55, 5)
        MakeSettingsSub(56, 23)
        MakeSettingsSub(57, 30)
        MakeSettingsSub(58, 7)
        MakeSettingsSub(59, 6)
        MakeSettingsSub(60, 40)
        MakeSettingsSub(0, 25) '電池クリア
        MakeSettingsSub(65, 191)
        MakeSettingsSub(67, 190)
        MakeSettingsSub(68, 157)
        MakeSettingsSub(69, 91)
        MakeSettingsSub(70, 66)
        MakeSettingsSub(71, 67)
        MakeSettingsSub(72, 69)
        MakeSettingsSub(73, 68)
        MakeSettingsSub(80, 34)
        MakeSettingsSub(81, 35)
        MakeSettingsSub(82, 36)
        MakeSettingsSub(83, 37)
        MakeSettingsSub(84, 42)
        MakeSettingsSub(86, 94)
        MakeSettingsSub(87, 203)
        MakeSettingsSub(88, 204)
        MakeSettingsSub(89, 205)
        MakeSettingsSub(90, 206)
        MakeSettingsSub(91, 207)
        MakeSettingsSub(92, 208)
        MakeSettingsSub(93, 209)
        MakeSettingsSub(94, 26)
        MakeSettingsSub(95, 24)
        MakeSettingsSub(96, 32)
        MakeSettingsSub(97, 199)
        MakeSettingsSub(98, 195)
        MakeSettingsSub(99, 200)
        MakeSettingsSub(100, 196)
        MakeSettingsSub(101, 27)
        MakeSettingsSub(102, 29)
        MakeSettingsSub(103, 28)
        ' The last item of cmbSettings(104) is stored as flag byte 33 = 01, and byte 9 is not
        ' written. Otherwise the flag is cleared and the value goes to byte 9.
        If cmbSettings(104).SelectedIndex = cmbSettings(104).Items.Count - 1 Then
            Mid$(strSysAll, 67, 2) = "01"
        Else
            Mid$(strSysAll, 67, 2) = "00"
            MakeSettingsSub(104, 9)
        End If
        MakeSettingsSub(105, 13)
        MakeSettingsSub(47, 58) '設定モード
        MakeSettingsSub(48, 184) '基準電池レベル
        MakeSettingsSub(50, 139) '中継器(ファーム)
        MakeSettingsSub(61, 150) '故障検出条件
        MakeSettingsSub(85, 144) '蓄電池警報検出
        MakeSettingsSub(108, 179) '電圧上昇速度判定LSB・MSB
        MakeSettingsSub(74, 210) '生体検知センサON
        MakeSettingsSub(75, 211)
        MakeSettingsSub(76, 212)
        MakeSettingsSub(77, 213)
        MakeSettingsSub(78, 214) '外部制御入力
        If rdoModelS71.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelM61.Checked OrElse rdoModelBU61D.Checked Then
            MakeSettingsSub(79, 31) '中継器(親機時刻送信)
        End If
        MakeSettingsSub(45, 216) '中継器(表示選択)
        If CheckBousaiExpandPC() Then
            MakeSysSub(cmbBousaiFunc, 117) '防災連動機能
            MakeSysSub(cmbUplinkChime, 118) '防災連動端末種別（上昇）
            MakeSysSub(cmbDownlinkChime, 119) '防災連動端末種別（下降）
            MakeSysSub(cmbEmgSiren, 120) '防災連動緊急鳴動
            MakeSysSub(cmbBousaiCh, 121) '防災連動チャンネル
        End If
        ' Byte 15 is rebuilt from zero, so bits other than 2, 4 and 8 are cleared on every save.
        ivalue = 0
        If cmbSettings(62).SelectedIndex = 1 Then
            ivalue = ivalue + 2
        End If
        If cmbSettings(63).SelectedIndex = 1 Then
            ivalue = ivalue + 4
        End If
        If cmbSettings(64).SelectedIndex = 1 Then
            ivalue = ivalue + 8
        End If
        strBuf = Hex(ivalue)
        Do While Len(strBuf) < 2
            strBuf = "0" & strBuf
        Loop
        Mid$(strSysAll, 31, 2) = strBuf

        ' strSysAll is cut into four 128-character blocks of 64 bytes each. Bytes 192 and up, such
        ' as offsets 203 to 216 used above, fall into strLis.
        strSys = Mid$(strSysAll, 1, 128)
        strSys1 = Mid$(strSysAll, 129, 128)
        strSys2 = Mid$(strSysAll, 257, 128)
        strLis = Mid$(strSysAll, 385, 128)
        Return strSysAll

    End Function

    ''' <summary>
    ''' Builds a fresh 256-character mask of "F" (128 bytes of FF) each time, discarding the
    ''' previous strHideSetmode. For BU models, each unchecked box listed in arHideSettingsPosition
    ''' writes A5 at its byte, the reverse of ExpandHideSetmode; other models get the all-FF mask.
    ''' </summary>
    Private Function MakeHideSetmode() As String
        Dim indexItem As Integer
        Dim arItem As Integer
        strHideSetmode = ""
        Do While Len(strHideSetmode) < 256
            strHideSetmode = strHideSetmode & "F"
        Loop
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
            For indexItem = 0 To CInt(arHideSettingsPosition.Length / 2 - 1) Step 1
                If chkSettings(arHideSettingsPosition(indexItem, 0)).Checked = False Then
                    arItem = arHideSettingsPosition(indexItem, 1)
                    Mid$(strHideSetmode, arItem * 2 + 1, 2) = "A5"
                End If
            Next
        End If
        Return strHideSetmode
    End Function

End Class
