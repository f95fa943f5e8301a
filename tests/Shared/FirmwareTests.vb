Imports System.Reflection

''' <summary>
''' Firmware update, read PIN and the serial/version boxes, with the distributor controls shown
''' as the distributor edition shows them (both parts, with the stand-in).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FirmwareTests

    Private f As DPM60_win.Form1

    <SetUp>
    Public Sub OpenForm()
        Assume.That(Radio.Port, [Is].Not.Null, "run under stubs/radio.sh")
        f = NewForm()
        f.cmbCom.SelectedItem = Radio.Port
        f.GetType().GetMethod("SetToyamaControl", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {True})
    End Sub

    <TearDown>
    Public Sub CloseForm()
        f.Close()
    End Sub

    Private Shared Function Hex(ByVal model As String) As String
        Return BitConverter.ToString(Text.Encoding.ASCII.GetBytes(model)).Replace("-", "")
    End Function

    Private Shared Function Data(ByVal adr As Integer, ByVal hex As String) As KeyValuePair(Of Integer, String)
        Return New KeyValuePair(Of Integer, String)(adr, hex)
    End Function

    ''' <summary>Opens the file through 開く .mot and presses RX113; returns the messages.</summary>
    Private Function Flash(ByVal path As String) As List(Of String)
        Answer(Sub() f.btnOpenMOT.PerformClick(), path)
        Assert.That(f.btnFlash.Enabled, [Is].True)
        Return Answer(Sub() f.btnFlash.PerformClick())
    End Function

    Private Shared Function Block(ByVal adr As Integer) As String
        Return Radio.Send("AL~FWR" & adr.ToString("X5"))
    End Function

    <Test>
    Public Sub FirmwareForTheRadioIsWrittenAndVerified()
        Dim code As String = "0123456789ABCDEF"
        Dim path As String = Mot.WriteFile(Data(&HA0000, code), Data(&HC0000, code), Data(&HE1234, code), Data(&HFBFF8, code),
                                           Data(&HFC000, code), Data(&HFFF00, Hex(Radio.Send("AL~WHO"))))
        Assert.That(Flash(path), [Is].Empty)
        Assert.That(f.txtFlash.Text, [Is].EqualTo("Complete"))
        Assert.That(Block(&HC0000), [Is].EqualTo(code.PadRight(512, "F"c)))
        Assert.That(Block(&HE1200), [Is].EqualTo(New String("F"c, &H68) & code & New String("F"c, 512 - &H68 - 16)))
        Assert.That(Block(&HFBF00), [Is].EqualTo(New String("F"c, 512 - 16) & code))
        ' font area skipped, OS area not sent
        Assert.That({Block(&HA0000), Block(&HFC000), Block(&HFFF00)}, [Is].All.EqualTo(New String("F"c, 512)))
        Assert.That({f.btnFlash.Enabled, f.btRead.Enabled, Not f.pbar.Visible, Not PortOpen()}, [Is].All.True)
    End Sub

    <Test>
    Public Sub FirmwareForAnotherModelIsRefused()
        Dim before As String = Block(&HC0000)
        Dim path As String = Mot.WriteFile(Data(&HC0000, "55AA55AA"), Data(&HFFF00, Hex("XX-OTHER")))
        Assert.That(Flash(path), [Is].EqualTo({"MODEL NG"}))
        Assert.That(Block(&HC0000), [Is].EqualTo(before))
        Assert.That({f.btRead.Enabled, PortOpen()}, [Is].EqualTo({True, False}))
    End Sub

    <Test>
    Public Sub FirmwareAgainstAShortModelReplyIsRefused()
        Dim path As String = Mot.WriteFile(Data(&HC0000, "55AA"), Data(&HFFF00, Hex("DPM60XYZ")))
        Radio.WithOther("DPM60", {}, Sub() Assert.That(Flash(path), [Is].EqualTo({"MODEL NG"})))
        Assert.That({f.btnFlash.Enabled, f.btRead.Enabled}, [Is].All.True)
    End Sub

    <Test>
    Public Sub FirmwareWithoutModelCodeIsWritten()
        Dim path As String = Mot.WriteFile(Data(&HD0000, "A1B2C3"))
        Assert.That(Flash(path), [Is].Empty)
        Assert.That(Block(&HD0000), [Is].EqualTo("A1B2C3".PadRight(512, "F"c)))
    End Sub

    <Test>
    Public Sub FlashWithNoRadioAnsweringShowsError()
        Answer(Sub() f.btnOpenMOT.PerformClick(), Mot.WriteFile(Data(&HD0000, "A1B2C3")))
        sio.COMM = "/dev/ttyUSB_gone"
        Assert.That(Answer(Sub() f.btnFlash.PerformClick()), [Is].EqualTo({"ERROR"}))
        Assert.That({f.btRead.Enabled, Not f.pbar.Visible}, [Is].All.True)
    End Sub

    <Test>
    Public Sub ReadPinShowsTheMasterPin()
        f.btReadPIN.Visible = True
        Radio.Send("AL~PINMW12345")
        Assert.That(Answer(Sub() f.btReadPIN.PerformClick()), [Is].EqualTo({"12345"}))
        Radio.Send("AL~PINMW")
        Assert.That(Answer(Sub() f.btReadPIN.PerformClick()), [Is].Empty)
    End Sub

    <Test>
    Public Sub ReadFillsChecksumSerialAndVersion()
        f.rdoModelM60.Checked = True
        Radio.Prime(Field(Of String)(f, "strSysAllM60"), 35)
        Dim csm As String = Radio.Send("AL~CSM")
        Assert.That(Answer(Sub() f.btRead.PerformClick()), [Is].Empty)
        Assert.That({f.txtCSM.Text, f.txtSER.Text, f.txtVer.Text}, [Is].EqualTo({csm, "1234", "0105"}))
    End Sub

End Class
