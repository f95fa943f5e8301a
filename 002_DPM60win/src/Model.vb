''' <summary>
''' Help: the program's name and version.
''' </summary>
Public Class Model
    Inherits Form

    Public Sub New()
        Dim lbl As New Label
        lbl.AutoSize = True
        lbl.Location = New Point(12, 12)
        lbl.Text = My.Application.Info.AssemblyName & " " & My.Application.Info.Version.ToString()
        Controls.Add(lbl)
        Text = "Model"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(240, 48)
    End Sub

End Class
