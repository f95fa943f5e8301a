' Moves device settings between hex-string images and the form's controls: Expand routines decode
' hex text into combo boxes, check boxes, text boxes or grid cells, and Make routines encode the
' controls back. In strSysAll, strMinAll and strHideSetmode each byte is two hex characters, so
' byte n starts at character 2n+1. A combo index is the stored byte minus that byte's minimum in
' strMinAll. The model radio buttons pick the minimum and default tables, so they must be set
' before either direction runs. MakeSettings finally cuts strSysAll into four 128-character
' blocks.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads strHideSetmode into the check boxes listed in arHideSettingsPosition; only the BU70D
    ''' and BU60D models use it, so for other models the boxes are left as they are.
    ''' </summary>
    Private Sub ExpandHideSetmode()
        Dim strData As String
        Dim position As Integer
        Dim arrPosition As Integer
        Dim maxrange As Integer

        If rdoModelBU70D.Checked = False AndAlso rdoModelBU60D.Checked = False Then Exit Sub

        ' arHideSettingsPosition has two columns (check box index, byte position), so half its
        ' element count is the row count; with 6 elements rows 0 to 2 are visited.
        maxrange = arHideSettingsPosition.Length / 2 - 1

        For arrPosition = 0 To maxrange
            position = arHideSettingsPosition(arrPosition, 1)
            strData = Mid(strHideSetmode, position * 2 + 1, 2)
            ' A byte of "A5" marks a hidden setting and clears the box; any other value, including
            ' the "FF" that MakeHideSetmode fills with, checks it.
            If strData = "A5" Then
                chkSettings(arHideSettingsPosition(arrPosition, 0)).Checked = False
            Else
                chkSettings(arHideSettingsPosition(arrPosition, 0)).Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows one byte of strSysAll in combo item: the index is the byte minus its minimum from
    ''' strMinAll, so strMinAll must already be set for the current model. Example: minimum "01" and
    ''' byte "05" give index 4.
    ''' </summary>
    Private Sub ExpandSettingsSub(ByVal item As Integer, ByVal ofs As Integer)
        Dim setting As Integer
        Dim i As Integer
        Dim minval As Integer

        ' Assigning "&H" plus two hex digits to an Integer converts the hex text, so "1F" becomes
        ' 31.
        setting = "&H" & Mid(strSysAll, ofs * 2 + 1, 2)
        minval = "&H" & Mid(strMinAll, ofs * 2 + 1, 2)
        ' Below the minimum there is no index to show, so the combo keeps its earlier selection
        ' and the byte is left as is.
        If setting < minval Then
            Exit Sub
        End If
        i = cmbSettings(item).Items.Count
        ' An index past the last item would throw, so the byte in strSysAll itself is overwritten
        ' with the model's default from strSysAllS70 or strSysAllM60 and read again; reading can
        ' therefore change strSysAll. Example: 3 items, minimum 1 and byte 5 give 4, which is not
        ' below 3.
        If i <= setting - minval Then
            If (rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelS71.Checked) Then
                Mid(strSysAll, ofs * 2 + 1, 2) = Mid(strSysAllS70, ofs * 2 + 1, 2)
            Else
                Mid(strSysAll, ofs * 2 + 1, 2) = Mid(strSysAllM60, ofs * 2 + 1, 2)
            End If
            setting = "&H" & Mid(strSysAll, ofs * 2 + 1, 2)
        End If
        cmbSettings(item).SelectedIndex = setting - minval
    End Sub

    ''' <summary>
    ''' The reverse of MakeSettings: shows strSysAll and strSys22 in the settings combo boxes.
    ''' </summary>
    Private Sub ExpandSettings()
        Dim setting As Integer

        ' The S70, BU70D and S71 store combo 63 as a plain offset byte, while the M60 and BU60D
        ' use a coded byte at 189. The strMinAll chosen here also serves every ExpandSettingsSub
        ' call below; for any other model it keeps whatever it held before.
        If (rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelS71.Checked) Then
            strMinAll = strMinAllS70
            ExpandSettingsSub(63, 189)
        ElseIf rdoModelM60.Checked OrElse rdoModelBU60D.Checked Then
            strMinAll = strMinAllM60
            ' Codes 4 and up stand for index 2 and up.
            setting = "&H" & Mid(strSysAll, 379, 2)
            ' MakeSettings writes index 2 as code 4, so codes 2 and 3 never come from this form;
            ' read here they stay index 2 and 3. Example: code 5 gives index 3.
            If setting >= 4 Then
                setting = setting - 2
            End If
            cmbSettings(63).SelectedIndex = setting
        End If

        ' Flag byte 149: "04" is index 0, "02" takes the index from byte 49, "03" is 200 plus byte
        ' 147.
        setting = "&H" & Mid(strSysAll, 299, 2)
        If setting = &H4 Then
            cmbSettings(7).SelectedIndex = 0
        ElseIf setting = &H2 Then
            setting = "&H" & Mid(strSysAll, 99, 2)
            cmbSettings(7).SelectedIndex = setting
        ElseIf setting = &H3 Then
            setting = "&H" & Mid(strSysAll, 295, 2)
            cmbSettings(7).SelectedIndex = 200 + setting
        End If
        ' Same scheme for combo 14: flag byte 158, index up to 200 from byte 83, above 200 from
        ' byte 84 plus 200.
        setting = "&H" & Mid(strSysAll, 317, 2)
        If setting = &H4 Then
            cmbSettings(14).SelectedIndex = 0
        ElseIf setting = &H2 Then
            setting = "&H" & Mid(strSysAll, 167, 2)
            cmbSettings(14).SelectedIndex = setting
        ElseIf setting = &H3 Then
            setting = "&H" & Mid(strSysAll, 169, 2)
            cmbSettings(14).SelectedIndex = 200 + setting
        End If
        ' Flag byte 76, and "01" is the last entry, 211.
        setting = "&H" & Mid(strSysAll, 153, 2)
        If setting = &H4 Then
            cmbSettings(13).SelectedIndex = 0
        ElseIf setting = &H2 Then
            ' Indexes up to 200 come from byte 74, and 201 and up from byte 75 plus 200; any flag
            ' not handled here leaves combo 13 unchanged.
            setting = "&H" & Mid(strSysAll, 149, 2)
            cmbSettings(13).SelectedIndex = setting
        ElseIf setting = &H3 Then
            setting = "&H" & Mid(strSysAll, 151, 2)
            cmbSettings(13).SelectedIndex = 200 + setting
        ElseIf setting = &H1 Then
            cmbSettings(13).SelectedIndex = 211
        End If
        ' Words 2 and 3 of strSys22, low byte first.
        setting = "&H" & Mid(strSys22, 11, 2) & Mid(strSys22, 9, 2)
        ' Example: characters 9-12 "2C01" give "&H012C", 300. Values past 511 for combo 1 and past
        ' 32767 for combo 2 fall back to index 0.
        If setting > 511 Then
            setting = 0
        End If
        cmbSettings(1).SelectedIndex = setting
        setting = "&H" & Mid(strSys22, 15, 2) & Mid(strSys22, 13, 2)
        If setting > 32767 Then
            setting = 0
        End If
        cmbSettings(2).SelectedIndex = setting

        ' Each call pairs a combo index with a byte offset; the pairs match the MakeSettingsSub
        ' list in MakeSettings one for one, so a change to either list must be copied to the
        ' other.
        ExpandSettingsSub(3, 62)
        ExpandSettingsSub(5, 143)
        ExpandSettingsSub(6, 148)
        ExpandSettingsSub(8, 48)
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
        ExpandSettingsSub(0, 25)
        ExpandSettingsSub(62, 191)
        ExpandSettingsSub(64, 190)
        ExpandSettingsSub(65, 157)
        ExpandSettingsSub(66, 91)
        ExpandSettingsSub(67, 66)
        ExpandSettingsSub(68, 67)
        ExpandSettingsSub(69, 69)
        ExpandSettingsSub(70, 68)
        ExpandSettingsSub(77, 34)
        ExpandSettingsSub(78, 35)
        ExpandSettingsSub(79, 36)
        ExpandSettingsSub(80, 37)
        ExpandSettingsSub(81, 42)
        ExpandSettingsSub(83, 94)
        ExpandSettingsSub(84, 203)
        ExpandSettingsSub(85, 204)
        ExpandSettingsSub(86, 205)
        ExpandSettingsSub(87, 206)
        ExpandSettingsSub(88, 207)
        ExpandSettingsSub(89, 208)
        ExpandSettingsSub(90, 209)
        ExpandSettingsSub(91, 26)
        ExpandSettingsSub(92, 24)
        ExpandSettingsSub(93, 32)
        ExpandSettingsSub(94, 199)
        ExpandSettingsSub(95, 195)
        ExpandSettingsSub(96, 200)
        ExpandSettingsSub(97, 196)
        ExpandSettingsSub(98, 27)
        ExpandSettingsSub(99, 29)
        ExpandSettingsSub(100, 28)
        ' Byte 33 = "01" means the last entry, whatever byte 9 holds.
        ExpandSettingsSub(101, 9)
        ' This runs after ExpandSettingsSub so that the flag overrides whatever index byte 9 gave.
        If Mid(strSysAll, 67, 2) = "01" Then
            cmbSettings(101).SelectedIndex = cmbSettings(101).Items.Count - 1
        End If
        ExpandSettingsSub(102, 13)
        ExpandSettingsSub(47, 58)
        ExpandSettingsSub(48, 184)
        ExpandSettingsSub(50, 139)
        ExpandSettingsSub(61, 150)
        ExpandSettingsSub(82, 144)
        ExpandSettingsSub(105, 179)
        ExpandSettingsSub(71, 210)
        ExpandSettingsSub(72, 211)
        ExpandSettingsSub(73, 212)
        ExpandSettingsSub(74, 213)
        ExpandSettingsSub(75, 214)
        ' Byte 31 is this setting on the S71 only; the M60 keeps another value there.
        If rdoModelS71.Checked Then
            ExpandSettingsSub(76, 31)
        End If
        ExpandSettingsSub(45, 216)
    End Sub

    ''' <summary>
    ''' Writes the combo selections back into strSysAll, the reverse of ExpandSettings, and returns
    ''' it. For a model outside the five checked here strSysAll comes back untouched and the four
    ''' block strings are not refreshed.
    ''' </summary>
    Private Function MakeSettings() As String
        Dim i As Integer
        Dim strResult As String

        If (rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelS71.Checked) Then
            strMinAll = strMinAllS70
            MakeSettingsSub(63, 189)
        ElseIf rdoModelM60.Checked OrElse rdoModelBU60D.Checked Then
            strMinAll = strMinAllM60
            i = cmbSettings(63).SelectedIndex
            ' Index 2 and up are stored 2 higher, so index 3 becomes code 5 and codes 2 and 3 are
            ' skipped.
            If i >= 2 Then
                i = i + 2
            End If
            ' Hex gives no leading zero, so the loop pads to two digits, e.g. 9 becomes "09".
            strResult = Hex(i)
            While Len(strResult) < 2
                strResult = "0" + strResult
            End While
            Mid(strSysAll, 379, 2) = strResult
        Else
            Return (strSysAll)
        End If

        ' Combo 7 uses flag byte 149: index 0 writes only flag "04"; 1 to 200 write flag "02" and
        ' the index into byte 49; above 200 write flag "03" and the index minus 200 into byte 147,
        ' e.g. 205 gives "05". The value byte not chosen keeps its old contents.
        If cmbSettings(7).SelectedIndex = 0 Then
            Mid(strSysAll, 299, 2) = "04"
        ElseIf cmbSettings(7).SelectedIndex <= 200 Then
            Mid(strSysAll, 299, 2) = "02"
            strResult = Hex(cmbSettings(7).SelectedIndex)
            While Len(strResult) < 2
                strResult = "0" + strResult
            End While
            Mid(strSysAll, 99, 2) = strResult
        Else
            Mid(strSysAll, 299, 2) = "03"
            strResult = Hex(cmbSettings(7).SelectedIndex - 200)
            While Len(strResult) < 2
                strResult = "0" + strResult
            End While
            Mid(strSysAll, 295, 2) = strResult
        End If
        ' Combo 14 follows the same scheme with flag byte 158 and value bytes 83 and 84.
        If cmbSettings(14).SelectedIndex = 0 Then
            Mid(strSysAll, 317, 2) = "04"
        ElseIf cmbSettings(14).SelectedIndex <= 200 Then
            Mid(strSysAll, 317, 2) = "02"
            strResult = Hex(cmbSettings(14).SelectedIndex)
            While Len(strResult) < 2
                strResult = "0" + strResult
            End While
            Mid(strSysAll, 167, 2) = strResult
        Else
            Mid(strSysAll, 317, 2) = "03"
            strResult = Hex(cmbSettings(14).SelectedIndex - 200)
            While Len(strResult) < 2
                strResult = "0" + strResult
            End While
            Mid(strSysAll, 169, 2) = strResult
        End If
        ' Here the flag is byte 76. Indexes 201-210 write flag "03" with the index minus 200 in
        ' byte 75. Above 210, only flag "01" is written.
        If cmbSettings(13).SelectedIndex = 0 Then
            Mid(strSysAll, 153, 2) = "04"
        ElseIf cmbSettings(13).SelectedIndex <= 200 Then
            Mid(strSysAll, 153, 2) = "02"
            strResult = Hex(cmbSettings(13).SelectedIndex)
            While Len(strResult) < 2
                strResult = "0" + strResult
            End While
            Mid(strSysAll, 149, 2) = strResult
        Else
            If cmbSettings(13).SelectedIndex <= 210 Then
                Mid(strSysAll, 153, 2) = "03"
                strResult = Hex(cmbSettings(13).SelectedIndex - 200)
                While Len(strResult) < 2
                    strResult = "0" + strResult
                End While
                Mid(strSysAll, 151, 2) = strResult
            Else
                ' Bytes 74 and 75 keep their old values here; ExpandSettings maps flag "01" back
                ' to index 211.
                Mid(strSysAll, 153, 2) = "01"
            End If
        End If
        ' Combos 1 and 2 go into words 2 and 3 of strSys22 rather than into strSysAll.
        MakeSettingsSub22(1, 2)
        MakeSettingsSub22(2, 3)

        MakeSettingsSub(3, 62)
        MakeSettingsSub(5, 143)
        MakeSettingsSub(6, 148)
        MakeSettingsSub(8, 48)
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
        MakeSettingsSub(0, 25)
        MakeSettingsSub(62, 191)
        MakeSettingsSub(64, 190)
        MakeSettingsSub(65, 157)
        MakeSettingsSub(66, 91)
        MakeSettingsSub(67, 66)
        MakeSettingsSub(68, 67)
        MakeSettingsSub(69, 69)
        MakeSettingsSub(70, 68)
        MakeSettingsSub(77, 34)
        MakeSettingsSub(78, 35)
        MakeSettingsSub(79, 36)
        MakeSettingsSub(80, 37)
        MakeSettingsSub(81, 42)
        MakeSettingsSub(83, 94)
        MakeSettingsSub(84, 203)
        MakeSettingsSub(85, 204)
        MakeSettingsSub(86, 205)
        MakeSettingsSub(87, 206)
        MakeSettingsSub(88, 207)
        MakeSettingsSub(89, 208)
        MakeSettingsSub(90, 209)
        MakeSettingsSub(91, 26)
        MakeSettingsSub(92, 24)
        MakeSettingsSub(93, 32)
        MakeSettingsSub(94, 199)
        MakeSettingsSub(95, 195)
        MakeSettingsSub(96, 200)
        MakeSettingsSub(97, 196)
        MakeSettingsSub(98, 27)
        MakeSettingsSub(99, 29)
        MakeSettingsSub(100, 28)
        ' The last entry of combo 101 is stored only as flag "01" in byte 33, with byte 9 left as
        ' it was; any other entry clears the flag and writes byte 9.
        If cmbSettings(101).SelectedIndex = cmbSettings(101).Items.Count - 1 Then
            Mid(strSysAll, 67, 2) = "01"
        Else
            Mid(strSysAll, 67, 2) = "00"
            MakeSettingsSub(101, 9)
        End If
        MakeSettingsSub(102, 13)
        MakeSettingsSub(47, 58)
        MakeSettingsSub(48, 184)
        MakeSettingsSub(50, 139)
        MakeSettingsSub(61, 150)
        MakeSettingsSub(82, 144)
        MakeSettingsSub(105, 179)
        MakeSettingsSub(71, 210)
        MakeSettingsSub(72, 211)
        MakeSettingsSub(73, 212)
        MakeSettingsSub(74, 213)
        MakeSettingsSub(75, 214)
        ' Byte 31 is this setting on the S71 only; the M60 keeps another value there.
        If rdoModelS71.Checked Then
            MakeSettingsSub(76, 31)
        End If
        MakeSettingsSub(45, 216)
        ' strSysAll is split into four 64-byte blocks: bytes 0-63, 64-127, 128-191 and 192-255; a
        ' strSysAll shorter than 512 characters leaves strLis short.
        strSys = Mid(strSysAll, 1, 128)
        strSys1 = Mid(strSysAll, 129, 128)
        strSys2 = Mid(strSysAll, 257, 128)
        strLis = Mid(strSysAll, 385, 128)
        Return (strSysAll)
    End Function

    ''' <summary>
    ''' Builds strHideSetmode as 128 bytes of "FF"; only for the BU70D and BU60D are the positions
    ''' of unchecked boxes from arHideSettingsPosition then set to "A5", the reverse of
    ''' ExpandHideSetmode.
    ''' </summary>
    Private Function MakeHideSetmode() As String
        Dim position As Integer
        Dim arrPosition As Integer
        Dim maxrange As Integer

        strHideSetmode = ""
        While Len(strHideSetmode) < 256
            strHideSetmode = strHideSetmode & "F"
        End While
        If rdoModelBU70D.Checked = False AndAlso rdoModelBU60D.Checked = False Then
            Return strHideSetmode
        End If

        maxrange = arHideSettingsPosition.Length / 2 - 1

        For arrPosition = 0 To maxrange
            If chkSettings(arHideSettingsPosition(arrPosition, 0)).Checked = False Then
                position = arHideSettingsPosition(arrPosition, 1)
                Mid(strHideSetmode, position * 2 + 1, 2) = "A5"
            End If
        Next
        Return strHideSetmode
    End Function

    ''' <summary>
    ''' "01" selects the second entry; any other value shows index 0.
    ''' </summary>
    Private Sub ExpandDisReset()
        If strDisReset = "01" Then
            cmbSettings(103).SelectedIndex = 1
        Else
            cmbSettings(103).SelectedIndex = 0
        End If
    End Sub

    Private Sub ExpandDisEntSet()
        If strDisEntSet = "01" Then
            cmbSettings(104).SelectedIndex = 1
        Else
            cmbSettings(104).SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' For the five listed models the setting becomes "00" for index 0 and "01" otherwise; for any
    ''' other model "00" is stored whatever is selected. The result is also kept in strDisReset.
    ''' </summary>
    Private Function MakeSettingsDisReset() As String
        If (rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelM60.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelS71.Checked) Then
            If cmbSettings(103).SelectedIndex = 0 Then
                strDisReset = "00"
            Else
                strDisReset = "01"
            End If
        Else
            strDisReset = "00"
        End If
        Return strDisReset
    End Function

    ''' <summary>
    ''' Same rule as MakeSettingsDisReset, using combo 104 and strDisEntSet.
    ''' </summary>
    Private Function MakeSettingsDisEntSet() As String
        If (rdoModelS70.Checked OrElse rdoModelBU70D.Checked OrElse rdoModelM60.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelS71.Checked) Then
            If cmbSettings(104).SelectedIndex = 0 Then
                strDisEntSet = "00"
            Else
                strDisEntSet = "01"
            End If
        Else
            strDisEntSet = "00"
        End If
        Return strDisEntSet
    End Function

    ''' <summary>
    ''' Encodes a combo as a byte: index plus the byte's minimum from strMinAll, in two hex digits.
    ''' Example: index 4 with minimum "01" writes "05".
    ''' </summary>
    Private Sub MakeSettingsSub(ByVal item As Integer, ByVal ofs As Integer)
        Dim min As Integer
        Dim strResult As String
        Dim val As Integer

        min = "&H" & Mid(strMinAll, ofs * 2 + 1, 2)
        val = cmbSettings(item).SelectedIndex + min
        strResult = Hex(val)
        While Len(strResult) < 2
            strResult = "0" + strResult
        End While
        Mid(strSysAll, ofs * 2 + 1, 2) = strResult
    End Sub

    ''' <summary>
    ''' Stores a combo index as a 16-bit word, low byte first, at word ofs of strSys22 (four
    ''' characters per word, starting at character ofs*4+1). Example: 300 is "012C" and is written
    ''' as "2C01".
    ''' </summary>
    Private Sub MakeSettingsSub22(ByVal item As Integer, ByVal ofs As Integer)
        Dim val As Integer
        Dim strResult As String

        val = cmbSettings(item).SelectedIndex
        strResult = Hex(val)
        While Len(strResult) < 4
            strResult = "0" + strResult
        End While
        strResult = Mid(strResult, 3, 2) & Mid(strResult, 1, 2)
        Mid(strSys22, ofs * 4 + 1, 4) = strResult
    End Sub

    ''' <summary>
    ''' Encodes text box index as four hex digits per character from Asc, high byte first, then pads
    ''' with "0" and cuts to 128 characters, so only the first 32 characters fit. Example: "A" gives
    ''' "0041". The result is stored in the strSMS field as well as returned; the local of the same
    ''' name is why Me is needed.
    ''' </summary>
    Private Function MakeSMS(ByVal index As Integer) As String
        Dim strSMS As String
        Dim strText As String
        Dim strWork As String
        Dim data As Integer

        strSMS = ""
        strText = txtSMS(index).Text
        While Len(strText) > 0
            strWork = Mid(strText, 1, 1)
            data = Asc(strWork)
            strWork = Hex(data)
            While Len(strWork) < 4
                strWork = "0" + strWork
            End While
            strSMS = strSMS & Mid(strWork, Len(strWork) - 3, 4)
            strText = Mid(strText, 2)
        End While
        While Len(strSMS) < 128
            strSMS = strSMS & "0"
        End While
        Me.strSMS(index) = Mid(strSMS, 1, 128)
        Return Me.strSMS(index)
    End Function

    ''' <summary>
    ''' Decodes exactly 32 four-digit groups from strSMS back through Chr, so the text always gets
    ''' 32 characters, and padding groups "0000" become Chr(0) characters.
    ''' </summary>
    Private Sub ExpandSMS(ByVal index As Integer)
        Dim strWork As String
        Dim strText As String
        Dim value As Integer
        Dim i As Integer

        strWork = Me.strSMS(index)
        strText = ""
        i = 1
        While i <= 32
            value = Val("&H" & Mid(strWork, 1, 2) & Mid(strWork, 3, 2))
            strText = strText & Chr(value)
            strWork = Mid(strWork, 5)
            i = i + 1
        End While
        txtSMS(index).Text = strText
    End Sub

    ''' <summary>
    ''' Encodes text as Asc codes in hex: characters whose code fits two digits take one byte,
    ''' others take the last four digits. The result is padded with "0" and cut to 32 characters, 16
    ''' bytes, the same length as the name field ExpandCh reads.
    ''' </summary>
    Private Function MakeCharacters2hex(ByVal strText As String) As String
        Dim strWork As String
        Dim strHex As String
        Dim data As Integer

        strHex = ""
        While Len(strText) > 0
            strWork = Mid(strText, 1, 1)
            data = Asc(strWork)
            strWork = Hex(data)
            While Len(strWork) < 2
                strWork = "0" + strWork
            End While
            If Len(strWork) = 2 Then
                strHex = strHex & strWork
            Else
                strHex = strHex & Mid(strWork, Len(strWork) - 3, 4)
            End If
            strText = Mid(strText, 2)
        End While
        While Len(strHex) < 32
            strHex = strHex & "0"
        End While
        Return (Mid(strHex, 1, 32))
    End Function

    ''' <summary>
    ''' Decodes hex bytes to text: a lead byte in 81-9F or E0-EF, the Shift JIS double-byte lead
    ''' ranges, is joined with the next byte into one Chr code. Other bytes are kept only if in
    ''' 20-7E or A1-DF, so the "00" padding from MakeCharacters2hex and control bytes are dropped.
    ''' </summary>
    Private Function ExpandHex2characters(ByVal hexData As String) As String
        Dim value As Integer
        Dim strWork As String
        Dim strResult As String

        strWork = hexData
        strResult = ""
        While strWork <> ""
            value = Val("&H" & Mid(strWork, 1, 2))
            If (value >= &H81 And value <= &H9F) OrElse (value >= &HE0 And value <= &HEF) Then
                value = Val("&H" & Mid(strWork, 1, 2) & Mid(strWork, 3, 2))
                strWork = Mid(strWork, 5)
                strResult = strResult & Chr(value)
            Else
                strWork = Mid(strWork, 3)
                If (value >= &H20 And value <= &H7E) OrElse (value >= &HA1 And value <= &HDF) Then
                    strResult = strResult & Chr(value)
                End If
            End If
        End While
        Return (strResult)
    End Function

    ''' <summary>
    ''' Fills grid row ch-1 from strCh(ch), so channel numbers start at 1. Single bytes index the
    ''' lookup arrays directly; two-byte fields are low byte first and read as high then low, e.g.
    ''' "2C01" at characters 9-12 gives 300.
    ''' </summary>
    Private Sub ExpandCh(ByVal ch As Integer)
        Dim setting As Integer
        Dim chdata As String

        setting = "&H" & Mid(strCh(ch), 5, 2)
        dgv.Rows(ch - 1).Cells(1).Value = strPow(setting)
        setting = "&H" & Mid(strCh(ch), 11, 2) & Mid(strCh(ch), 9, 2)
        ' Out-of-range codes fall back to the first entry: above 1FF (511) for strUC here, above
        ' 7FFF (32767) for strScrCode below.
        If setting > &H1FF Then
            setting = 0
        End If
        dgv.Rows(ch - 1).Cells(2).Value = strUC(setting)
        setting = "&H" & Mid(strCh(ch), 15, 2) & Mid(strCh(ch), 13, 2)
        If setting > &H7FFF Then
            setting = 0
        End If
        dgv.Rows(ch - 1).Cells(3).Value = strScrCode(setting)
        setting = "&H" & Mid(strCh(ch), 17, 2)
        dgv.Rows(ch - 1).Cells(4).Value = strScrType(setting)
        setting = "&H" & Mid(strCh(ch), 23, 2) & Mid(strCh(ch), 21, 2)
        ' Bytes 10-11 hold 1 to 50 (32 hex); the value is shifted to a zero-based index 0-49, and
        ' anything outside shows the first entry.
        If setting < &H1 Or setting > &H32 Then
            setting = 1
        End If
        dgv.Rows(ch - 1).Cells(5).Value = strScrEx(setting - 1)
        setting = "&H" & Mid(strCh(ch), 7, 2)
        dgv.Rows(ch - 1).Cells(6).Value = strSkip(setting)
        setting = "&H" & Mid(strCh(ch), 3, 2)
        ' Byte 1 of "A5" means the last entry of arChAssign; codes above 41 hex (65) show entry 0.
        If setting = &HA5 Then
            setting = arChAssign.Length - 1
        ElseIf setting > &H41 Then
            setting = 0
        End If
        dgv.Rows(ch - 1).Cells(7).Value = arChAssign(setting)
        ' Characters 31-62 are bytes 15 to 30, the 16-byte name, which becomes cell 0.
        chdata = Mid(strCh(ch), 31, 32)
        dgv.Rows(ch - 1).Cells(0).Value = ExpandHex2characters(chdata)
    End Sub

End Class
