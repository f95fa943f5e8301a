Imports System.IO.Ports

''' <summary>Start, model choice, the channel table and the settings file of part 002.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FileTests

    Private f As DPM60_win.Form1

    <TearDown>
    Public Sub CloseForm()
        If f IsNot Nothing Then f.Close()
    End Sub

    <Test>
    Public Sub StartListsThePortsAndSelectsTheSavedOne()
        Dim ports() As String = SerialPort.GetPortNames()
        Assume.That(ports, [Is].Not.Empty)
        DPM60_win.My.MySettings.Default.comm = ports.Last()
        f = NewForm()
        Assert.That(f.cmbCom.Items.Cast(Of String)(), [Is].EquivalentTo(ports))
        Assert.That(f.cmbCom.SelectedItem, [Is].EqualTo(ports.Last()))
        Assert.That({f.rdoModelS70.Visible, f.rdoModelS71.Visible, f.rdoModelM60.Visible, f.rdoModelM61.Visible}, [Is].All.True)
        Assert.That(f.TabControl1.TabPages.Cast(Of TabPage)(), [Is].EqualTo({f.TabCH, f.TabSettings}))
    End Sub

    <Test>
    Public Sub ModelSwitchChangesTheLayoutAndBack()
        f = NewForm()
        Dim lbl() As Label = Field(Of Label())(f, "lblSettings")
        Dim cmb() As ComboBox = Field(Of ComboBox())(f, "cmbSettings")
        ' eight settings a row: the ninth starts the next row
        Assert.That(cmb(13).Top - cmb(5).Top, [Is].EqualTo(cmb(21).Top - cmb(13).Top).And.GreaterThan(0))
        Assert.That(lbl(15).Text, [Is].EqualTo("▼／▲キー動作"))
        f.rdoModelM60.Checked = True
        Assert.That(lbl(15).Text, [Is].EqualTo("ダイヤル動作"))
        f.rdoModelS70.Checked = True
        Assert.That(lbl(15).Text, [Is].EqualTo("▼／▲キー動作"))
        f.rdoModelM61.Checked = True
        Assert.That(f.TabControl1.TabPages.Contains(f.TabBluetooth), [Is].True)
    End Sub

    <Test>
    Public Sub SaveThenOpenBringsTheFormBack()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".S70")
        f = NewForm()
        Dim cmb() As ComboBox = Field(Of ComboBox())(f, "cmbSettings")
        f.dgv(0, 2).Value = "ﾁｬﾝﾈﾙ3"
        f.dgv(1, 2).Value = "1W"
        f.dgv2(0, 4).Value = "営業部"
        f.txtSMS1.Text = "至急連絡"
        cmb(16).SelectedIndex = 3
        f.chkMasterPIN.Checked = True
        f.cmbMasterPIN.SelectedIndex = 1234
        f.cmbMasterPINlimit.SelectedIndex = 3
        f.chkSetmodePIN.Checked = True
        f.cmbSetmodePIN.SelectedIndex = 42
        Assert.That(Answer(Sub() f.SaveToolStripMenuItem.PerformClick(), path), [Is].Empty)
        Assert.That(File.ReadAllLines(path).First(), [Is].EqualTo("START:S70"))

        f.dgv(0, 2).Value = ""
        f.dgv(1, 2).Value = "5W"
        f.dgv2(0, 4).Value = ""
        f.txtSMS1.Text = ""
        cmb(16).SelectedIndex = 0
        f.chkMasterPIN.Checked = False
        f.cmbMasterPIN.SelectedIndex = 0
        f.cmbMasterPINlimit.SelectedIndex = 0
        f.chkSetmodePIN.Checked = False
        f.cmbSetmodePIN.SelectedIndex = 0
        Assert.That(Answer(Sub() f.OpenToolStripMenuItem.PerformClick(), path), [Is].Empty)

        Assert.That(f.dgv(0, 2).Value, [Is].EqualTo("ﾁｬﾝﾈﾙ3"))
        Assert.That(f.dgv(1, 2).Value, [Is].EqualTo("1W"))
        Assert.That(f.dgv2(0, 4).Value, [Is].EqualTo("営業部"))
        Assert.That(f.txtSMS1.Text.TrimEnd(ChrW(0)), [Is].EqualTo("至急連絡"))
        Assert.That(cmb(16).SelectedIndex, [Is].EqualTo(3))
        Assert.That({f.chkMasterPIN.Checked, f.chkSetmodePIN.Checked}, [Is].All.True)
        Assert.That({f.cmbMasterPIN.SelectedIndex, f.cmbMasterPINlimit.SelectedIndex, f.cmbSetmodePIN.SelectedIndex}, [Is].EqualTo({1234, 3, 42}))
        Assert.That(f.Text, Does.EndWith("[" & path & "]"))
    End Sub

End Class
