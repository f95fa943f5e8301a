''' <summary>The serial link and the firmware image in WLAN104LS_WinLibs.</summary>
<TestFixture>
Public Class LibraryTests

    <Test>
    Public Sub MotFileBytesLandAtTheirAddresses()
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllLines(path, {Record("0", "0000414C"), Record("1", "0010ABCD"), Record("2", "0FFF00445231"), Record("3", "000A00001234"), Record("9", "0000")})
        Dim cpu As New RX113_CPU
        Assert.That(cpu.OpenBinFile(path), [Is].True)
        Assert.That({cpu(&H10), cpu(&H11), cpu(&HFFF00), cpu(&HFFF01), cpu(&HFFF02), cpu(&HA0000), cpu(&HA0001)}, [Is].EqualTo({&HAB, &HCD, &H44, &H52, &H31, &H12, &H34}))
        Assert.That({cpu(&H0), cpu(&H12), cpu(&HFFF03), cpu(&HFFFFF)}, [Is].All.EqualTo(&HFF))
    End Sub

    <Test>
    Public Sub BadChecksumOrMissingFileIsRefused()
        Dim path As String = IO.Path.GetTempFileName()
        Dim good As String = Record("1", "0010ABCD")
        File.WriteAllLines(path, {good.Substring(0, good.Length - 2) & "00"})
        Dim cpu As New RX113_CPU
        Assert.That(cpu.OpenBinFile(path), [Is].False)
        Assert.That(cpu.OpenBinFile(path & ".none"), [Is].False)
    End Sub

    <Test>
    Public Sub NoPortGivesAnEmptyReply()
        sio.COMM = Nothing
        Assert.That(sio.SioSendData("AL", 100), [Is].EqualTo(""))
        sio.COMM = "/dev/ttyNONE"
        Assert.That(sio.SioSendData("AL", 100), [Is].EqualTo(""))
        sio.SioClose()
    End Sub

End Class
