Partial Public Class Form1
    Inherits System.Windows.Forms.Form

''' <summary>
''' Runs each time the form loses focus, so the chosen port is stored whenever the user switches
''' away, not only on exit.
''' </summary>
Private Sub Form1_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    ' If no port is selected, the stored port is kept.
    If cmbCom.SelectedItem IsNot Nothing Then My.Settings.comm = CStr(cmbCom.SelectedItem)
End Sub

''' <summary>0243拡張対象機ならTrueをかえす</summary>
Public Function CheckBousaiExpandPC() As Boolean
    ' The pattern is anchored only at the start, so the machine name needs only to begin with
    ' PD351 or PD445. Later characters are not checked, so "pd445-lab" and "PD3519" both match.
    ' Only the two letters are case-insensitive; the digits must match exactly.
    If System.Text.RegularExpressions.Regex.IsMatch(
               System.Environment.MachineName, "^[Pp][Dd](351|445)") Then Return True

    ' Any other workstation, including one whose name merely contains these codes later in the
    ' name, gets False.
    Return False
End Function

End Class
