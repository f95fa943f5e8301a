''' <summary>The model buttons and the other controls of part 001.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ControlTests

    Private f As DPM60_win.Form1
    Private cmb() As ComboBox
    Private chk() As CheckBox
    Private lbl() As Label

    <SetUp>
    Public Sub OpenForm()
        f = NewForm()
        cmb = Field(Of ComboBox())(f, "cmbSettings")
        chk = Field(Of CheckBox())(f, "chkSettings")
        lbl = Field(Of Label())(f, "lblSettings")
    End Sub

    <TearDown>
    Public Sub CloseForm()
        f.Close()
    End Sub

    <Test>
    Public Sub ModelSwitchKeepsSettingsAndChangesLayout()
        f.TabControl1.SelectedTab = f.TabSettings
        ' eight settings a row: the ninth starts the next row
        Assert.That(cmb(13).Top - cmb(5).Top, [Is].EqualTo(cmb(21).Top - cmb(13).Top).And.GreaterThan(0))
        cmb(16).SelectedIndex = 5
        Dim settings = Function() CStr(f.GetType().GetMethod("MakeSettings", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing))
        Dim atStart As String = settings()
        Assert.That({cmb(14).Visible, cmb(47).Visible, lbl(15).Text}, [Is].EqualTo({True, False, "▼／▲キー動作"}))
        f.rdoModelM60.Checked = True
        Assert.That({cmb(14).Visible, cmb(47).Visible, lbl(15).Text}, [Is].EqualTo({False, True, "ダイヤル動作"}))
        Assert.That(cmb(68).Items.Count, [Is].EqualTo(43))
        Assert.That(cmb(16).SelectedIndex, [Is].EqualTo(5))
        f.rdoModelS70.Checked = True
        Assert.That({cmb(14).Visible, cmb(47).Visible, lbl(15).Text}, [Is].EqualTo({True, False, "▼／▲キー動作"}))
        Assert.That(cmb(16).SelectedIndex, [Is].EqualTo(5))
        ' a round trip through another model keeps every setting
        Assert.That(settings(), [Is].EqualTo(atStart))
        f.rdoModelS71.Checked = True
        f.rdoModelS70.Checked = True
        Assert.That(settings(), [Is].EqualTo(atStart))
    End Sub

    <Test>
    Public Sub S71ShowsTheBluetoothTab()
        f.rdoModelS71.Checked = True
        Assert.That(f.TabControl1.TabPages.Contains(f.TabBluetooth), [Is].True)
        f.rdoModelM60.Checked = True
        Assert.That(f.TabControl1.TabPages.Contains(f.TabBluetooth), [Is].False)
    End Sub

    <Test>
    Public Sub PinBoxesShowTheirLists()
        f.chkMasterPIN.Checked = True
        f.chkSetmodePIN.Checked = True
        Assert.That({f.cmbMasterPIN.Visible, f.cmbMasterPINlimit.Visible, f.cmbSetmodePIN.Visible}, [Is].All.True)
        f.chkMasterPIN.Checked = False
        f.chkSetmodePIN.Checked = False
        Assert.That({f.cmbMasterPIN.Visible, f.cmbMasterPINlimit.Visible, f.cmbSetmodePIN.Visible}, [Is].All.False)
    End Sub

    <Test>
    Public Sub CheckAllTicksThenClearsTheHideBoxes()
        f.rdoModelBU70D.Checked = True
        Assert.That(f.btChkAll.Visible, [Is].True)
        f.btChkAll.PerformClick()
        Assert.That(chk.Select(Function(c) c.Checked), [Is].All.False)
        f.btChkAll.PerformClick()
        Assert.That(chk.Select(Function(c) c.Checked), [Is].All.True)
    End Sub

    <Test>
    Public Sub OpeningAMotFileEnablesTheWriter()
        f.btnOpenMOT.Visible = True
        Dim good As String = Mot.WriteFile(New KeyValuePair(Of Integer, String)(&HFFF00, "4452"))
        Answer(Sub() f.btnOpenMOT.PerformClick(), good)
        Assert.That({f.btnFlash.Enabled, f.txtMOT.Text = good}, [Is].All.True)
        Dim bad As String = good & ".bad"
        File.WriteAllText(bad, "S2060FFF004452FF" & vbCrLf)
        Answer(Sub() f.btnOpenMOT.PerformClick(), bad)
        Assert.That({f.btnFlash.Enabled, f.txtMOT.Text = ""}, [Is].EqualTo({False, True}))
    End Sub

    <Test>
    Public Sub ClearButtonsEmptyCsmAndSerial()
        f.btCSMclear.Visible = True
        f.btSERclear.Visible = True
        f.txtCSM.Text = "1A2B"
        f.txtSER.Text = "0042"
        f.btCSMclear.PerformClick()
        f.btSERclear.PerformClick()
        Assert.That({f.txtCSM.Text, f.txtSER.Text}, [Is].All.Empty)
    End Sub

End Class
