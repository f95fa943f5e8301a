''' <summary>
''' Stand-in for the radio (the device is not here). It opens one end of a serial link and
''' answers the command set in shared/DESIGN.md from its own state: 64 KB of settings memory and
''' a 1 MB firmware image, all &amp;HFF at start, the stored PINs and scrambler assignment, and the
''' model, serial number, version and Bluetooth pairings given on its command line.
''' Usage: RadioStandIn PORT MODEL SERIAL VERSION [ADDRESS:NAME ...]
''' </summary>
Module Program

    Private ReadOnly Models() As String = {"DJ-DPS70", "DJ-DPS71", "DR-DPM60", "DR-DPM61", "DJ-BU70D", "DJ-BU71D", "DR-BU60D", "DR-BU61D"}

    Private model, serial, version As String
    Private ReadOnly memory(&HFFFF) As Byte
    Private ReadOnly image(&HFFFFF) As Byte
    Private ReadOnly stored As New Dictionary(Of String, String)
    Private ReadOnly pairings As New List(Of String)

    Sub Main(ByVal args() As String)
        model = args(1)
        serial = args(2)
        version = args(3)
        pairings.AddRange(args.Skip(4))
        Fill(memory, 0, memory.Length)
        Fill(image, 0, image.Length)

        Dim port As New SerialPort(args(0), 115200, Parity.None, 8, StopBits.One)
        port.Open()
        Dim line As New Text.StringBuilder
        Do
            Dim c As Integer = port.ReadByte()
            If c = 13 Then
                port.Write(Answer(line.ToString()) & vbCr)
                line.Clear()
            ElseIf c >= 0 Then
                line.Append(ChrW(c))
            End If
        Loop
    End Sub

    Function Answer(ByVal cmd As String) As String
        Dim m As Match
        If cmd = "AL" Then Return "OK"
        If Not cmd.StartsWith("AL~") Then Return "NG"
        Dim body As String = cmd.Substring(3)
        If Models.Contains(body) Then Return If(body = model, "OK", "NG")

        Select Case body
            Case "WHO" : Return model
            Case "CSM" : Return (image.Sum(Function(b) CInt(b)) And &HFFFF).ToString("X4")
            Case "SER" : Return serial
            Case "VER" : Return version
            Case "PINM", "PINS", "SCREX" : Return If(stored.ContainsKey(body), stored(body), "NG")
            Case "BTPI?" : Return pairings.Count.ToString()
            Case "FWSTART"
                Fill(image, 0, image.Length)
                Return "OK"
            Case "FWEND" : Return "OK"
        End Select

        m = Regex.Match(body, "^(PINM|PINS|SCREX)W(.*)$")
        If m.Success Then
            If m.Groups(2).Value = "" Then stored.Remove(m.Groups(1).Value) Else stored(m.Groups(1).Value) = m.Groups(2).Value
            Return "OK"
        End If
        m = Regex.Match(body, "^F([0-9A-F]{4})([RML])$")
        If m.Success Then
            Return ToHex(memory, Convert.ToInt32(m.Groups(1).Value, 16), If(m.Groups(2).Value = "R", &H40, If(m.Groups(2).Value = "M", &H100, &H400)))
        End If
        m = Regex.Match(body, "^F([0-9A-F]{4})W((?:[0-9A-F]{2})+)$")
        If m.Success Then
            Store(memory, Convert.ToInt32(m.Groups(1).Value, 16), m.Groups(2).Value)
            Return "OK"
        End If
        m = Regex.Match(body, "^FWR([0-9A-F]{5})$")
        If m.Success Then Return ToHex(image, Convert.ToInt32(m.Groups(1).Value, 16), &H100)
        m = Regex.Match(body, "^FW([0-9A-F]{5})((?:[0-9A-F]{2})+)$")
        If m.Success Then
            Store(image, Convert.ToInt32(m.Groups(1).Value, 16), m.Groups(2).Value)
            Return "OK"
        End If
        m = Regex.Match(body, "^BTPI([0-9])$")
        If m.Success AndAlso CInt(m.Groups(1).Value) < pairings.Count Then Return pairings(CInt(m.Groups(1).Value))
        m = Regex.Match(body, "^BT(SID|PC)([0-9A-F]{12})$")
        If m.Success Then
            Dim i As Integer = pairings.FindIndex(Function(p) p.StartsWith(m.Groups(2).Value & ":"))
            If i < 0 Then Return "NG"
            If m.Groups(1).Value = "PC" Then pairings.RemoveAt(i)
            Return "OK"
        End If
        Return "NG"
    End Function

    Private Sub Fill(ByVal area() As Byte, ByVal start As Integer, ByVal count As Integer)
        For i As Integer = start To start + count - 1
            area(i) = &HFF
        Next
    End Sub

    Private Function ToHex(ByVal area() As Byte, ByVal start As Integer, ByVal count As Integer) As String
        Return BitConverter.ToString(area, start, Math.Min(count, area.Length - start)).Replace("-", "")
    End Function

    Private Sub Store(ByVal area() As Byte, ByVal start As Integer, ByVal hex As String)
        For i As Integer = 0 To hex.Length \ 2 - 1
            area((start + i) Mod area.Length) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
    End Sub

End Module
