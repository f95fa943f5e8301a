''' <summary>Reading from and writing to the radio, and its Bluetooth pairings, with the stand-in (both parts).</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RadioTests

    Private f As DPM60_win.Form1
    Private cmb() As ComboBox

    <SetUp>
    Public Sub OpenForm()
        Assume.That(Radio.Port, [Is].Not.Null, "run under stubs/radio.sh")
        f = NewForm()
        f.cmbCom.SelectedItem = Radio.Port
        cmb = Field(Of ComboBox())(f, "cmbSettings")
    End Sub

    <TearDown>
    Public Sub CloseForm()
        f.Close()
    End Sub

    ''' <summary>The M60 defaults with 録音動作設定 (item 16, byte 177) at index 5.</summary>
    Private Function M60Settings() As String
        Dim sys As String = Field(Of String)(f, "strSysAllM60")
        Dim min As Integer = Convert.ToInt32(Field(Of String)(f, "strMinAllM60").Substring(177 * 2, 2), 16)
        Return sys.Substring(0, 354) & (min + 5).ToString("X2") & sys.Substring(356)
    End Function

    <Test>
    Public Sub ReadShowsWhatTheRadioHolds()
        f.rdoModelM60.Checked = True
        Radio.Prime(M60Settings(), 35)
        Radio.Poke(&H2000 + 32 * 3, Radio.Channel("ﾁｬﾝﾈﾙ3", 1))
        Radio.Poke(&H1000 + 16 * 7, Radio.Name16("営業部"))
        Radio.Poke(&H900 + &H40 * 2, Radio.Message("至急連絡"))
        Radio.Poke(&H400 + &H10 * 1, Radio.Name16("ようこそ"))
        Radio.Send("AL~PINMW12343")

        Assert.That(Answer(Sub() f.btRead.PerformClick()), [Is].Empty)

        Assert.That(cmb(16).SelectedIndex, [Is].EqualTo(5))
        Assert.That({f.dgv(0, 2).Value, f.dgv(1, 2).Value}, [Is].EqualTo({"ﾁｬﾝﾈﾙ3", "1W"}))
        Assert.That(f.dgv2(0, 6).Value, [Is].EqualTo("営業部"))
        Assert.That(f.txtSMS2.Text.TrimEnd(ChrW(0)), [Is].EqualTo("至急連絡"))
        Assert.That(f.txtOpen1.Text, [Is].EqualTo("ようこそ"))
        Assert.That(f.chkMasterPIN.Checked, [Is].True)
        Assert.That({f.cmbMasterPIN.SelectedIndex, f.cmbMasterPINlimit.SelectedIndex}, [Is].EqualTo({1234, 3}))
        Assert.That(f.cmbMasterPIN.Visible, [Is].True)
        Assert.That(PortOpen(), [Is].False)
        Assert.That({f.btRead.Enabled, f.TabControl1.Enabled, f.cmbCom.Enabled}, [Is].All.True)
    End Sub

    <Test>
    Public Sub ReadForAnotherModelShowsErrorAndChangesNothing()
        Radio.Prime(M60Settings(), 35)
        Radio.Poke(&H2000 + 32 * 3, Radio.Channel("ﾁｬﾝﾈﾙ3", 1))
        f.dgv(0, 2).Value = "mine"
        Assert.That(Answer(Sub() f.btRead.PerformClick()), [Is].EqualTo({"ERROR"}))
        Assert.That(f.dgv(0, 2).Value, [Is].EqualTo("mine"))
        Assert.That(cmb(16).SelectedIndex, [Is].Not.EqualTo(5))
        Assert.That(PortOpen(), [Is].False)
        Assert.That({f.btRead.Enabled, f.TabControl1.Enabled, f.cmbCom.Enabled}, [Is].All.True)
    End Sub

    <Test>
    Public Sub WrittenFormComesBackOnRead()
        f.rdoModelM60.Checked = True
        cmb(16).SelectedIndex = 4
        f.dgv(0, 4).Value = "ABC"
        f.dgv(1, 4).Value = "2W"
        f.dgv2(0, 11).Value = "ｶｲｷﾞ"
        f.txtSMS3.Text = "了解"
        f.txtOpen2.Text = "HELLO"
        f.chkMasterPIN.Checked = True
        f.cmbMasterPIN.SelectedIndex = 4321
        f.cmbMasterPINlimit.SelectedIndex = 2
        f.chkSetmodePIN.Checked = True
        f.cmbSetmodePIN.SelectedIndex = 77
        Assert.That(Answer(Sub() f.WriteALLDataToolStripMenuItem.PerformClick()), [Is].Empty)
        Assert.That(PortOpen(), [Is].False)
        Assert.That({f.btRead.Enabled, f.TabControl1.Enabled, Not f.pbar.Visible}, [Is].All.True)

        cmb(16).SelectedIndex = 0
        f.dgv(0, 4).Value = ""
        f.dgv(1, 4).Value = "5W"
        f.dgv2(0, 11).Value = ""
        f.txtSMS3.Text = ""
        f.txtOpen2.Text = ""
        f.chkMasterPIN.Checked = False
        f.cmbMasterPIN.SelectedIndex = 0
        f.cmbMasterPINlimit.SelectedIndex = 0
        f.chkSetmodePIN.Checked = False
        f.cmbSetmodePIN.SelectedIndex = 0
        Assert.That(Answer(Sub() f.btRead.PerformClick()), [Is].Empty)

        Assert.That(cmb(16).SelectedIndex, [Is].EqualTo(4))
        Assert.That({f.dgv(0, 4).Value, f.dgv(1, 4).Value}, [Is].EqualTo({"ABC", "2W"}))
        Assert.That(f.dgv2(0, 11).Value, [Is].EqualTo("ｶｲｷﾞ"))
        Assert.That(f.txtSMS3.Text.TrimEnd(ChrW(0)), [Is].EqualTo("了解"))
        Assert.That(f.txtOpen2.Text, [Is].EqualTo("HELLO"))
        Assert.That({f.chkMasterPIN.Checked, f.chkSetmodePIN.Checked}, [Is].All.True)
        Assert.That({f.cmbMasterPIN.SelectedIndex, f.cmbMasterPINlimit.SelectedIndex, f.cmbSetmodePIN.SelectedIndex}, [Is].EqualTo({4321, 2, 77}))
    End Sub

    <Test>
    Public Sub WriteForAnotherModelShowsErrorAndLeavesTheRadio()
        Radio.Prime(M60Settings(), 35)
        Dim before As String = Radio.Peek(0) & Radio.Peek(&H2000)
        f.dgv(0, 0).Value = "XYZ"
        cmb(16).SelectedIndex = 2
        Assert.That(Answer(Sub() f.WriteALLDataToolStripMenuItem.PerformClick()), [Is].EqualTo({"ERROR"}))
        Assert.That(Radio.Peek(0) & Radio.Peek(&H2000), [Is].EqualTo(before))
        Assert.That(PortOpen(), [Is].False)
        Assert.That({f.btRead.Enabled, f.TabControl1.Enabled}, [Is].All.True)
    End Sub

    <Test>
    Public Sub PairingsAreListedConnectedAndDeleted()
        f.rdoModelS71.Checked = True
        f.TabControl1.SelectedTab = f.TabBluetooth

        Assert.That(Answer(Sub() f.btReadPairing.PerformClick()), [Is].Empty)
        Assert.That(f.listPairing.Items.Cast(Of String)(), [Is].EqualTo({"0011223344AA:PhoneA", "0011223344BB:HeadsetB"}))
        f.listPairing.SelectedIndex = 0
        f.btConnectPairing.PerformClick()
        Assert.That(f.txtDebug.Text, [Is].EqualTo("AL~BTSID0011223344AA"))
        Assert.That(Field(Of String)(f, "strRx"), [Is].EqualTo("OK"))

        f.listPairing.SelectedIndex = 1
        Assert.That(Answer(Sub() f.btDeletePairing.PerformClick()), [Is].EqualTo({"ペアリング情報を解除しました"}))
        Answer(Sub() f.btReadPairing.PerformClick())
        Assert.That(f.listPairing.Items.Cast(Of String)(), [Is].EqualTo({"0011223344AA:PhoneA"}))
        f.btnListClear.PerformClick()
        Assert.That(f.listPairing.Items, [Is].Empty)

        Answer(Sub() f.btReadPairing.PerformClick())
        f.listPairing.SelectedIndex = 0
        Answer(Sub() f.btDeletePairing.PerformClick())
        Assert.That(Answer(Sub() f.btReadPairing.PerformClick()), [Is].EqualTo({"ペアリングされた機器はありません"}))
        Assert.That(f.listPairing.Items, [Is].Empty)
        Assert.That(PortOpen(), [Is].False)
    End Sub

    <Test>
    Public Sub PairingCountOverNineEndsTheRead()
        f.rdoModelS71.Checked = True
        f.TabControl1.SelectedTab = f.TabBluetooth
        Dim pairs() As String = Enumerable.Range(0, 10).Select(Function(i) "0011223344C" & i & ":Device" & i).ToArray()
        Dim took As Stopwatch = Stopwatch.StartNew()
        Radio.WithOther("DJ-DPS71", pairs, Sub() Assert.That(Answer(Sub() f.btReadPairing.PerformClick()), [Is].EqualTo({"ペアリング情報を取得できませんでした"})))
        ' ten tries, not until the radio stops answering
        Assert.That(took.Elapsed.TotalSeconds, [Is].LessThan(15))
    End Sub

End Class
