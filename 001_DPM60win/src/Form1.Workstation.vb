Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form1

    Inherits Form

    ''' <summary>
    ''' Runs every time the window loses focus, including when a modal dialog opens, so the stored
    ''' port is rewritten on each focus loss and follows the latest selection.
    ''' </summary>
    Private Sub Form1_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        ' With no port selected, the saved setting keeps the previous port.
        If cmbCom.SelectedItem IsNot Nothing Then My.Settings.comm = CType(cmbCom.SelectedItem, String)
    End Sub

End Class
