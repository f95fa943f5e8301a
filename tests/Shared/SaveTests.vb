''' <summary>Saving the settings file where it cannot be written (both parts).</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SaveTests

    <Test>
    Public Sub SaveWhereNoFileCanBeMadeShowsError()
        Dim f As DPM60_win.Form1 = NewForm()
        Try
            Dim title As String = f.Text
            Dim said As List(Of String) = Answer(Sub() f.SaveToolStripMenuItem.PerformClick(), "/proc/" & Guid.NewGuid().ToString("N") & ".S70")
            Assert.That(said.Count, [Is].EqualTo(1))
            Assert.That(f.Text, [Is].EqualTo(title))
        Finally
            f.Close()
        End Try
    End Sub

End Class
