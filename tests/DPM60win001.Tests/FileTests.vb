''' <summary>Start and the settings file of part 001.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FileTests

    Private f As DPM60_win.Form1

    <TearDown>
    Public Sub CloseForm()
        If f IsNot Nothing Then f.Close()
    End Sub

    Private Shared Function NewPath(ByVal ext As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
    End Function

    <Test>
    Public Sub StartShowsTheModelButtons()
        f = NewForm()
        Assert.That({f.rdoModelS70.Visible, f.rdoModelS71.Visible, f.rdoModelM60.Visible}, [Is].All.True)
        Assert.That({f.rdoModelBU70D.Visible, f.rdoModelBU60D.Visible}, [Is].All.False)
        Assert.That(f.rdoModelS70.Checked, [Is].True)
    End Sub

    <Test>
    Public Sub SaveThenOpenBringsTheSettingsBack()
        Dim path As String = NewPath(".S70")
        f = NewForm()
        Dim cmb() As ComboBox = Field(Of ComboBox())(f, "cmbSettings")
        f.dgv(0, 0).Value = "ABC"
        f.dgv(5, 1).Value = "11"
        f.dgv2(0, 9).Value = "ｸﾞﾙｰﾌﾟ"
        cmb(16).SelectedIndex = 5
        cmb(13).SelectedIndex = 203
        cmb(7).SelectedIndex = 150
        cmb(101).SelectedIndex = cmb(101).Items.Count - 1
        cmb(104).SelectedIndex = 1
        Assert.That(Answer(Sub() f.SaveToolStripMenuItem.PerformClick(), path), [Is].Empty)

        f.dgv(0, 0).Value = ""
        f.dgv(5, 1).Value = "01"
        f.dgv2(0, 9).Value = ""
        For Each i As Integer In {16, 13, 7, 101, 104}
            cmb(i).SelectedIndex = 0
        Next
        Assert.That(Answer(Sub() f.OpenToolStripMenuItem.PerformClick(), path), [Is].Empty)

        Assert.That(f.dgv(0, 0).Value, [Is].EqualTo("ABC"))
        Assert.That(f.dgv(5, 1).Value, [Is].EqualTo("11"))
        Assert.That(f.dgv2(0, 9).Value, [Is].EqualTo("ｸﾞﾙｰﾌﾟ"))
        Assert.That({cmb(16).SelectedIndex, cmb(13).SelectedIndex, cmb(7).SelectedIndex, cmb(104).SelectedIndex}, [Is].EqualTo({5, 203, 150, 1}))
        Assert.That(cmb(101).SelectedItem, [Is].EqualTo("デュアル"))
    End Sub

    <Test>
    Public Sub M60SettingComesBackUnderM60()
        Dim path As String = NewPath(".M60")
        f = NewForm()
        f.rdoModelM60.Checked = True
        Dim cmb() As ComboBox = Field(Of ComboBox())(f, "cmbSettings")
        cmb(63).SelectedIndex = 3
        Answer(Sub() f.SaveToolStripMenuItem.PerformClick(), path)
        Assert.That(File.ReadAllLines(path).First(), [Is].EqualTo("START:M60"))
        cmb(63).SelectedIndex = 0
        Answer(Sub() f.OpenToolStripMenuItem.PerformClick(), path)
        Assert.That(cmb(63).SelectedIndex, [Is].EqualTo(3))
    End Sub

End Class
