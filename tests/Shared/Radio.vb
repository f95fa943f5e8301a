Imports System.Reflection

''' <summary>
''' Reaches the radio stand-in that stubs/radio.sh runs on $RADIO_PORT, through the program's own
''' serial link (sio), to set up or look at what the radio holds.
''' </summary>
Public Module Radio

    Public ReadOnly Port As String = Environment.GetEnvironmentVariable("RADIO_PORT")
    Private ReadOnly sjis As Text.Encoding = Text.Encoding.GetEncoding(932)

    Public Function Send(ByVal cmd As String) As String
        sio.COMM = Port
        Send = sio.SioSendData(cmd, 3000)
        sio.SioClose()
    End Function

    Public Sub Poke(ByVal adr As Integer, ByVal hex As String)
        Assert.That(Send("AL~F" & adr.ToString("X4") & "W" & hex), [Is].EqualTo("OK"))
    End Sub

    ''' <summary>&amp;H100 bytes of settings memory from adr, as hex.</summary>
    Public Function Peek(ByVal adr As Integer) As String
        Return Send("AL~F" & adr.ToString("X4") & "M")
    End Function

    ''' <summary>
    ''' Fills what a read expands with valid records: the given settings, blank channels, messages
    ''' of NULs, no PINs.
    ''' </summary>
    Public Sub Prime(ByVal settings As String, ByVal channels As Integer)
        Poke(0, settings)
        For ch As Integer = 0 To channels
            Poke(&H2000 + 32 * ch, Channel("", If(ch >= 31 AndAlso channels < 65, 0, 3)))
        Next
        Poke(&H900, New String("0"c, 512))
        Send("AL~PINMW")
        Send("AL~PINSW")
        Send("AL~SCREXW")
    End Sub

    ''' <summary>A channel record as the radio keeps it: power index and a 16-byte name.</summary>
    Public Function Channel(ByVal name As String, ByVal power As Integer) As String
        Return "A500" & power.ToString("X2") & New String("0"c, 24) & Name16(name) & "00"
    End Function

    ''' <summary>A name in Shift_JIS, padded with NULs to 16 bytes, as hex.</summary>
    Public Function Name16(ByVal s As String) As String
        Return BitConverter.ToString(sjis.GetBytes(s)).Replace("-", "").PadRight(32, "0"c)
    End Function

    ''' <summary>A short message: 32 characters of two bytes each, as hex.</summary>
    Public Function Message(ByVal s As String) As String
        Dim hex As String = ""
        For Each c As Char In s
            hex &= BitConverter.ToString(sjis.GetBytes(c)).Replace("-", "").PadLeft(4, "0"c)
        Next
        Return hex.PadRight(128, "0"c)
    End Function

    ''' <summary>
    ''' Runs action with the program's link on a second stand-in of the given model and pairings,
    ''' on a socat link of its own, and stops both afterwards. The stand-in stops after 20 s at the
    ''' latest, so a program that keeps asking gets no more replies.
    ''' </summary>
    Public Sub WithOther(ByVal model As String, ByVal pairs() As String, ByVal action As Action)
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim link As Process = Run("socat", String.Format("pty,raw,echo=0,link={0}/a pty,raw,echo=0,link={0}/b", dir))
        Dim other As Process = Nothing
        Dim late As Threading.Timer = Nothing
        Try
            For n As Integer = 1 To 50
                If File.Exists(dir & "/b") Then Exit For
                Threading.Thread.Sleep(100)
            Next
            other = Run("mono", String.Join(" ", {"stubs/RadioStandIn/bin/Debug/net48/RadioStandIn.exe", dir & "/b", model, "0001", "0100"}.Concat(pairs)))
            late = New Threading.Timer(Sub() other.Kill(), Nothing, 20000, Threading.Timeout.Infinite)
            sio.SioClose()
            sio.COMM = dir & "/a"
            For n As Integer = 1 To 50
                If sio.SioSendData("AL", 200) = "OK" Then Exit For
            Next
            sio.SioClose()
            action()
        Finally
            sio.SioClose()
            sio.COMM = Port
            If late IsNot Nothing Then late.Dispose()
            If other IsNot Nothing AndAlso Not other.HasExited Then other.Kill()
            link.Kill()
        End Try
    End Sub

    Private Function Run(ByVal file As String, ByVal args As String) As Process
        Return Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False})
    End Function

    ''' <summary>Whether the program's serial port is open.</summary>
    Public Function PortOpen() As Boolean
        Dim p As IO.Ports.SerialPort = CType(GetType(sio).GetField("port", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), IO.Ports.SerialPort)
        Return p IsNot Nothing AndAlso p.IsOpen
    End Function

End Module
