''' <summary>
''' The radio CPU's firmware image (1 MB, &amp;H00000-&amp;HFFFFF) loaded from a Motorola S-record
''' file, and the writer that sends it to the radio over sio.
''' </summary>
Public Class RX113_CPU

    Private Const IMAGE_SIZE As Integer = &H100000
    Private Const BLOCK As Integer = &H100
    Private Const FONT_SIZE As Integer = &H20000
    Private Const OS_START As Integer = &HFC000

    Private image(IMAGE_SIZE - 1) As Byte

    ''' <summary>ROMの大きさ(KB)。イメージの上端からこの大きさがROM</summary>
    Public ROM_SIZE As Integer = 384
    ''' <summary>ROM下端の128KB(フォント領域)を書き込まない</summary>
    Public SKIP_FONT As Boolean
    ''' <summary>上端16KB(OS領域)も書き込む</summary>
    Public INCLUDE_OS As Boolean

    Default Public ReadOnly Property Item(ByVal address As Integer) As Byte
        Get
            Return image(address)
        End Get
    End Property

    ''' <summary>
    ''' Loads an S-record file into a fresh image of &amp;HFF. False for a missing file or a
    ''' record whose hex or checksum is wrong.
    ''' </summary>
    Public Function OpenBinFile(ByVal path As String) As Boolean
        Dim line As String
        Dim rec() As Byte
        Dim sum, adrLen, adr, i As Integer

        For i = 0 To IMAGE_SIZE - 1
            image(i) = &HFF
        Next
        If Not IO.File.Exists(path) Then Return False
        Try
            For Each line In IO.File.ReadAllLines(path)
                line = line.Trim()
                If line = "" Then Continue For
                If line.Length < 4 OrElse line(0) <> "S"c OrElse line.Length Mod 2 <> 0 Then Return False
                ReDim rec(line.Length \ 2 - 2)
                sum = 0
                For i = 0 To rec.Length - 1
                    rec(i) = Convert.ToByte(line.Substring(2 + i * 2, 2), 16)
                    sum += rec(i)
                Next
                If rec(0) <> rec.Length - 1 OrElse (sum And &HFF) <> &HFF Then Return False
                Select Case line(1)
                    Case "1"c : adrLen = 2
                    Case "2"c : adrLen = 3
                    Case "3"c : adrLen = 4
                    Case Else : Continue For
                End Select
                adr = 0
                For i = 1 To adrLen
                    adr = (adr << 8) Or rec(i)
                Next
                For i = adrLen + 1 To rec.Length - 2
                    image((adr + i - adrLen - 1) And &HFFFFF) = rec(i)
                Next
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Erases the radio's image, writes every 256-byte block of the ROM that is to be written,
    ''' reads each back when verify is set, and ends the update. False at the first wrong reply.
    ''' </summary>
    Public Function FlashMacro(ByVal verify As Boolean, ByVal txt As TextBox, ByVal bar As ProgressBar) As Boolean
        Dim first As Integer = IMAGE_SIZE - ROM_SIZE * 1024
        Dim last As Integer = IMAGE_SIZE
        Dim adr As Integer

        If SKIP_FONT Then first += FONT_SIZE
        If Not INCLUDE_OS Then last = OS_START
        bar.Value = 0
        bar.Maximum = Math.Max(1, ((last - first) \ BLOCK) * If(verify, 2, 1))
        bar.Visible = True

        Show(txt, "Erase")
        If sio.SioSendData("AL~FWSTART", 5000) <> "OK" Then Return False

        Show(txt, "Write")
        For adr = first To last - 1 Step BLOCK
            If sio.SioSendData("AL~FW" & adr.ToString("X5") & BlockHex(adr), 1000) <> "OK" Then Return False
            Progress(bar)
        Next

        If verify Then
            Show(txt, "Verify")
            For adr = first To last - 1 Step BLOCK
                If sio.SioSendData("AL~FWR" & adr.ToString("X5"), 1000) <> BlockHex(adr) Then Return False
                Progress(bar)
            Next
        End If

        If sio.SioSendData("AL~FWEND", 1000) <> "OK" Then Return False
        Show(txt, "Complete")
        Return True
    End Function

    Private Function BlockHex(ByVal adr As Integer) As String
        Return BitConverter.ToString(image, adr, BLOCK).Replace("-", "")
    End Function

    Private Sub Show(ByVal txt As TextBox, ByVal s As String)
        txt.Text = s
        txt.Refresh()
    End Sub

    Private Sub Progress(ByVal bar As ProgressBar)
        bar.Value += 1
        If bar.Value Mod 32 = 0 Then bar.Refresh()
    End Sub

End Class
