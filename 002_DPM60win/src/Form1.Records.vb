' Converts between the form's controls and the hex-digit strings that hold device records, and
' opens file pickers. Settings combos are written into strSysAll as byte values offset by the
' minimums in strMinAll, or into strSys22 as little-endian 16-bit words. SMS text and channel
' descriptions become per-character hex codes. Each channel record in strCh is unpacked into a
' grid row by ExpandCh and rebuilt from that row by MakeCh. The Make routines overwrite these
' shared strings in place, so each string must already be long enough to hold the positions being
' written.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the eight listed model buttons use combo 106: index 0 gives "00" and any other index
    ''' gives "01". Every other model always gets "00". The result is also kept in strDisReset.
    ''' </summary>
    Private Function MakeSettingsDisReset() As String

        If rdoModelS70.Checked OrElse _
            rdoModelBU70D.Checked OrElse _
            rdoModelM60.Checked OrElse _
            rdoModelM61.Checked OrElse _
            rdoModelBU60D.Checked OrElse _
            rdoModelBU61D.Checked OrElse _
            rdoModelS71.Checked OrElse _
            rdoModelBU71D.Checked Then
            If cmbSettings(106).SelectedIndex = 0 Then
                strDisReset = "00"
            Else
                strDisReset = "01"
            End If
        Else
            strDisReset = "00"
        End If
        MakeSettingsDisReset = strDisReset

    End Function
    ''' <summary>
    ''' Same rule as MakeSettingsDisReset but driven by combo 107, with the result also kept in
    ''' strDisEntSet.
    ''' </summary>
    Private Function MakeSettingsDisEntSet() As String

        If rdoModelS70.Checked OrElse _
            rdoModelBU70D.Checked OrElse _
            rdoModelM60.Checked OrElse _
            rdoModelM61.Checked OrElse _
            rdoModelBU60D.Checked OrElse _
            rdoModelBU61D.Checked OrElse _
            rdoModelS71.Checked OrElse _
            rdoModelBU71D.Checked Then
            If cmbSettings(107).SelectedIndex = 0 Then
                strDisEntSet = "00"
            Else
                strDisEntSet = "01"
            End If
        Else
            strDisEntSet = "00"
        End If
        MakeSettingsDisEntSet = strDisEntSet
    End Function

    ''' <summary>
    ''' Stores a combo choice as the minimum for that byte plus the selected index. The byte at
    ''' offset ofs occupies hex characters ofs*2+1 and ofs*2+2 in both strMinAll and strSysAll.
    ''' Example: a minimum of "05" and index 3 give 8, which is written as "08".
    ''' </summary>
    Private Sub MakeSettingsSub(ByVal item As Integer, ByVal ofs As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim sHex As String

        j = CType("&H" & Mid(strMinAll, ofs * 2 + 1, 2), Integer)
        i = cmbSettings(item).SelectedIndex + j
        sHex = Hex(i)
        While Len(sHex) < 2
            sHex = "0" & sHex
        End While
        Mid(strSysAll, ofs * 2 + 1, 2) = sHex

    End Sub
    ''' <summary>
    ''' Identical encoding to MakeSettingsSub, but it takes the ComboBox directly instead of an
    ''' index into cmbSettings.
    ''' </summary>
    Private Sub MakeSysSub(ByVal combo As ComboBox, ByVal ofs As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim sHex As String

        j = CType("&H" & Mid(strMinAll, ofs * 2 + 1, 2), Integer)
        i = combo.SelectedIndex + j
        sHex = Hex(i)
        While Len(sHex) < 2
            sHex = "0" & sHex
        End While
        Mid(strSysAll, ofs * 2 + 1, 2) = sHex

    End Sub

    ''' <summary>
    ''' Writes the selected index as a 16-bit little-endian word at four hex characters per offset,
    ''' with no minimum added. Example: index 300 is "012C", which is swapped to "2C01".
    ''' </summary>
    Private Sub MakeSettingsSub22(ByVal item As Integer, ByVal ofs As Integer)
        Dim i As Integer
        Dim sHex As String

        i = cmbSettings(item).SelectedIndex
        sHex = Hex(i)
        While Len(sHex) < 4
            sHex = "0" & sHex
        End While
        ' Swaps the high and low byte pairs so the low byte is stored first.
        sHex = Mid(sHex, 3, 2) & Mid(sHex, 1, 2)

        Mid(strSys22, ofs * 4 + 1, 4) = sHex

    End Sub
    ''' <summary>
    ''' Encodes each character's Asc code as four hex digits, then pads with "0" and cuts to 128
    ''' digits. That gives room for 32 characters, and any text beyond them is dropped. Example: "A"
    ''' becomes "0041" followed by 124 zeros.
    ''' </summary>
    Private Function MakeSMS(ByVal index As Integer) As String

        Dim iVal As Integer
        Dim sSMS As String
        Dim sData As String
        Dim sText0 As String
        sSMS = ""
        sText0 = txtSMS(index).Text
        While Len(sText0) > 0
            sData = Mid(sText0, 1, 1)
            iVal = Asc(sData)
            sData = Hex(iVal)

            While Len(sData) < 4
                sData = "0" & sData
            End While
            ' Keeps only the last four digits, which matters when Hex returns more than four.
            sSMS = sSMS & Mid(sData, Len(sData) - 3, 4)

            sText0 = Mid(sText0, 2)
        End While
        While Len(sSMS) < 128
            sSMS = sSMS & "0"
        End While
        strSMS(index) = Mid(sSMS, 1, 128)
        MakeSMS = strSMS(index)

    End Function
    ''' <summary>
    ''' Reverses MakeSMS by reading 32 groups of four hex digits and passing each value to Chr. Zero
    ''' padding therefore comes back as Chr(0) characters in the text box.
    ''' </summary>
    Private Sub ExpandSMS(ByVal index As Integer)
        Dim i As Integer
        Dim iVal As Integer
        Dim sText0 As String
        Dim sText1 As String
        sText0 = strSMS(index)
        sText1 = ""
        For i = 1 To 32
            iVal = Val("&H" & Mid(sText0, 1, 2) & Mid(sText0, 3, 2))
            sText1 = sText1 & Chr(iVal)
            sText0 = Mid(sText0, 5)
        Next
        txtSMS(index).Text = sText1

    End Sub

    ''' <summary>
    ''' Builds a 16-byte description field. A single-byte character takes two hex digits, and a
    ''' longer code keeps its last four digits. The result is padded with "0" or cut to exactly 32
    ''' digits. Example: "AB" gives "4142" plus 28 zeros.
    ''' </summary>
    Private Function MakeCharacters2hex(ByVal strText As String) As String
        Dim iVal As Integer
        Dim sText1 As String
        sText1 = ""
        While Len(strText) > 0

            Dim sData As String = Mid(strText, 1, 1)
            iVal = Asc(sData)
            sData = Hex(iVal)

            While Len(sData) < 2
                sData = "0" & sData
            End While
            If Len(sData) = 2 Then
                sText1 = sText1 & sData
            Else
                sText1 = sText1 & Mid(sData, Len(sData) - 3, 4)
            End If
            strText = Mid(strText, 2)

        End While
        While Len(sText1) < 32
            sText1 = sText1 & "0"
        End While

        MakeCharacters2hex = Mid(sText1, 1, 32)

    End Function

    ''' <summary>
    ''' Decodes a description field two digits at a time. A byte in 81–9F or E0–EF starts a two-byte
    ''' character, so four digits are combined and passed to Chr. Bytes in 20–7E or A1–DF become one
    ''' character. All other bytes, including the 00 padding written by MakeCharacters2hex, are
    ''' skipped. Example: "414200" gives "AB".
    ''' </summary>
    Private Function ExpandHex2characters(ByVal hexData As String) As String

        Dim iVal As Integer
        Dim sText0 As String
        Dim sText1 As String
        sText0 = hexData
        sText1 = ""
        While sText0 <> ""
            iVal = Val("&H" & Mid(sText0, 1, 2))
            If (iVal >= &H81 AndAlso iVal <= &H9F) _
            OrElse (iVal >= &HE0 AndAlso iVal <= &HEF) Then
                iVal = Val("&H" & Mid(sText0, 1, 2) & Mid(sText0, 3, 2))
                sText0 = Mid(sText0, 5)
                sText1 = sText1 & Chr(iVal)
            Else
                sText0 = Mid(sText0, 3)
                If (iVal >= &H20 AndAlso iVal <= &H7E) OrElse _
                (iVal >= &HA1 AndAlso iVal <= &HDF) Then
                    sText1 = sText1 & Chr(iVal)
                ElseIf iVal < &HFF Then

                End If
            End If
        End While
        ExpandHex2characters = sText1

    End Function

    ''' <summary>
    ''' Fills grid row ch-1 from strCh(ch), where each field is read at fixed 1-based character
    ''' positions. Power is at 5, skip at 7, assignment at 3 and screen type at 17, each one byte.
    ''' The 16-bit little-endian fields are at 9 (UC), 13 (screen code) and 21 (screen extra). The
    ''' description fills the 32 digits from 31.
    ''' </summary>
    Private Sub ExpandCh(ByVal ch As Integer)
        Dim i As Integer
        Dim sData As String

        i = CType("&H" & Mid(strCh(ch), 5, 2), Integer)
        dgv(1, ch - 1).Value = strPow(i)

        ' Low byte at 9 and high byte at 11. For example, "3412" read this way becomes &H1234.
        ' Values above &H1FF fall back to index 0.
        i = CType("&H" & _
                  Mid(strCh(ch), 11, 2) & _
                  Mid(strCh(ch), 9, 2), Integer)
        If i > &H1FF Then i = 0
        dgv(2, ch - 1).Value = strUC(i)

        i = CType("&H" & _
                  Mid(strCh(ch), 15, 2) & _
                  Mid(strCh(ch), 13, 2), Integer)
        If i > &H7FFF Then i = 0
        dgv(3, ch - 1).Value = strScrCode(i)

        i = CType("&H" & Mid(strCh(ch), 17, 2), Integer)
        dgv(4, ch - 1).Value = strScrType(i)

        ' Screen extra is stored as list index plus one. Values outside 1–50 are treated as 1,
        ' which shows the first entry.
        i = CType("&H" & _
                  Mid(strCh(ch), 23, 2) & _
                  Mid(strCh(ch), 21, 2), Integer)
        If Not (i >= 1 AndAlso i <= 50) Then
            i = 1
        End If
        dgv(5, ch - 1).Value = strScrEx(i - 1)

        i = CType("&H" & Mid(strCh(ch), 7, 2), Integer)
        dgv(6, ch - 1).Value = strSkip(i)

        ' &HA5 maps to the last arChAssign entry, and any other value above &H41 falls back to the
        ' first entry.
        i = CType("&H" & Mid(strCh(ch), 3, 2), Integer)
        If i = &HA5 Then
            i = arChAssign.Length - 1
        ElseIf i > &H41 Then
            i = 0
        End If
        dgv(7, ch - 1).Value = arChAssign(i)

        sData = Mid(strCh(ch), 31, 32)
        dgv(0, ch - 1).Value = ExpandHex2characters(sData)

    End Sub

    ''' <summary>
    ''' Rebuilds strCh(ch) in place from grid row ch-1 by finding each cell's text in its list and
    ''' writing that list position as hex, using the same layout ExpandCh reads. When a cell matches
    ''' no entry, its field keeps its previous digits.
    ''' </summary>
    Private Function MakeCh(ByVal ch As Integer) As String

        Dim i As Integer
        Dim sHex As String

        For i = 0 To strPow.Length - 1
            If dgv(1, ch - 1).Value = strPow(i) Then
                sHex = Hex(i)
                While Len(sHex) < 2
                    sHex = "0" & sHex
                End While
                Mid(strCh(ch), 5, 2) = sHex
                Exit For
            End If
        Next

        For i = 0 To strUC.Length - 1
            If dgv(2, ch - 1).Value = strUC(i) Then
                sHex = Hex(i)
                While Len(sHex) < 4
                    sHex = "0" & sHex
                End While
                Mid(strCh(ch), 11, 2) = Mid(sHex, 1, 2)
                Mid(strCh(ch), 9, 2) = Mid(sHex, 3, 2)
                Exit For
            End If
        Next

        For i = 0 To strScrCode.Length - 1
            If dgv(3, ch - 1).Value = strScrCode(i) Then
                sHex = Hex(i)
                While Len(sHex) < 4
                    sHex = "0" & sHex
                End While
                Mid(strCh(ch), 15, 2) = Mid(sHex, 1, 2)
                Mid(strCh(ch), 13, 2) = Mid(sHex, 3, 2)

                Exit For
            End If
        Next

        For i = 0 To strScrType.Length - 1
            If dgv(4, ch - 1).Value = strScrType(i) Then
                sHex = Hex(i)
                While Len(sHex) < 2
                    sHex = "0" & sHex
                End While
                Mid(strCh(ch), 17, 2) = sHex

                Exit For
            End If
        Next

        ' Writes the position plus one to match ExpandCh. Example: index 4 is stored as "0500" and
        ' read back as 5-1=4.
        For i = 0 To strScrEx.Length - 1
            If dgv(5, ch - 1).Value = strScrEx(i) Then
                sHex = Hex(i + 1)
                While Len(sHex) < 4
                    sHex = "0" & sHex
                End While
                Mid(strCh(ch), 23, 2) = Mid(sHex, 1, 2)
                Mid(strCh(ch), 21, 2) = Mid(sHex, 3, 2)
                Exit For
            End If
        Next

        For i = 0 To strSkip.Length - 1
            If dgv(6, ch - 1).Value = strSkip(i) Then
                sHex = Hex(i)
                While Len(sHex) < 2
                    sHex = "0" & sHex
                End While
                Mid(strCh(ch), 7, 2) = sHex
                Exit For
            End If
        Next
        ' Only the four BU models store a channel assignment, with the last list entry encoded as
        ' "A5". All other models always store "00".
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
            For i = 0 To arChAssign.Length - 1
                If dgv(7, ch - 1).Value = arChAssign(i) Then
                    If i = arChAssign.Length - 1 Then
                        sHex = "A5"
                    Else
                        sHex = Hex(i)
                        While Len(sHex) < 2
                            sHex = "0" & sHex
                        End While
                    End If
                    Mid(strCh(ch), 3, 2) = sHex
                    Exit For
                End If
            Next
        Else
            Mid(strCh(ch), 3, 2) = "00"
        End If

        'description 
        Mid(strCh(ch), 31, 32) = MakeCharacters2hex(dgv(0, ch - 1).Value)
        MakeCh = strCh(ch)

    End Function
    ''' <summary>
    ''' Returns the chosen path, or "" if the dialog is cancelled. Because CheckFileExists is False,
    ''' the returned path may name a file that does not exist yet.
    ''' </summary>
    Private Function SelectOpenFile(ByVal filter As String) As String
        Dim fileOpenDialog As New OpenFileDialog()
        Dim strPathName As String = ""
        If Not String.IsNullOrEmpty(filter) Then
            fileOpenDialog.Filter = filter
        End If
        fileOpenDialog.FilterIndex = 0
        fileOpenDialog.RestoreDirectory = True
        fileOpenDialog.CheckFileExists = False
        fileOpenDialog.CheckPathExists = True
        If fileOpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strPathName = fileOpenDialog.FileName
        End If
        SelectOpenFile = strPathName

    End Function

    ''' <summary>
    ''' When txtSER is visible, proposes the receipt number as the file name and appends the serial
    ''' in parentheses if one is entered. Returns "" on cancel.
    ''' </summary>
    Private Function SelectSaveFile(ByVal filter As String) As String

        Dim fileSaveDialog As New SaveFileDialog()
        Dim strPathName As String = ""

        If txtSER.Visible Then
            fileSaveDialog.FileName = txtReceiptNo.Text
            If txtSER.Text = "" Then

            Else
                fileSaveDialog.FileName = fileSaveDialog.FileName & "(" & txtSER.Text & ")"
            End If
        End If
        If Not String.IsNullOrEmpty(filter) Then
            fileSaveDialog.Filter = filter
        End If
        fileSaveDialog.FilterIndex = 0
        fileSaveDialog.RestoreDirectory = True
        fileSaveDialog.CheckFileExists = False
        fileSaveDialog.CheckPathExists = True
        If fileSaveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strPathName = fileSaveDialog.FileName
        End If

        SelectSaveFile = strPathName

    End Function

End Class
