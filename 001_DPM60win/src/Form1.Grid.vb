' Handles editing events for the dgv grid. Entering any of seven named columns opens that cell's
' drop-down, and a combo edit is committed as soon as its drop-down closes. When the all-channels
' box is checked, a parsed value is copied to every row of the edited column, with a row range
' that depends on the selected model. Several handlers are empty.
Imports System.IO.Ports


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub GridCellEnter1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles dgv.CellEnter
        ' Sending F4 opens the drop-down of the entered cell, so the user can pick a value without
        ' an extra click.
        If sender.Columns(e.ColumnIndex).Name = "pow" OrElse
           sender.Columns(e.ColumnIndex).Name = "uc" OrElse
           sender.Columns(e.ColumnIndex).Name = "scrCode" OrElse
           sender.Columns(e.ColumnIndex).Name = "scrType" OrElse
           sender.Columns(e.ColumnIndex).Name = "scrEx" OrElse
           sender.Columns(e.ColumnIndex).Name = "skip" OrElse
           sender.Columns(e.ColumnIndex).Name = "chAssign" Then SendKeys.Send("{F4}")

    End Sub

    Private Sub dgv_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs) Handles dgv.CellParsing

        Dim i, j As Integer
        Dim value As String

        ' With the box unchecked, the parsed value reaches only the edited cell, as DataGridView
        ' normally does.
        If chkAllch.Checked = False Then Exit Sub

        value = e.Value

        ' At most one i matches the current column. These two models use columns 1–7 over rows
        ' 0–64, and the others use columns 1–6 over rows 0–34. A value in any other column is not
        ' copied.
        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked Then

            For i = 1 To 7
                If dgv.CurrentCell.ColumnIndex = i Then
                    ' Each of rows 0–64 is indexed directly, so the grid needs at least 65 rows
                    ' here, or Item throws.
                    For j = 0 To 64
                        dgv.Item(i, j).Value = value
                    Next
                End If
            Next
        Else

            For i = 1 To 6
                If dgv.CurrentCell.ColumnIndex = i Then
                    For j = 0 To 34
                        dgv.Item(i, j).Value = value
                    Next
                End If
            Next

            ' Because j - 1 turns j = 31..35 into rows 30..34, those rows in column 1 and row 14
            ' in columns 2–5 are reset to fixed first entries after the copy.
            For j = 31 To 35
                dgv.Item(1, j - 1).Value = strPow(0)
            Next

            dgv.Item(2, 14).Value = strUC(0)
            dgv.Item(3, 14).Value = strScrCode(0)
            dgv.Item(4, 14).Value = strScrType(0)
            dgv.Item(5, 14).Value = strScrEx(0)

        End If

    End Sub

    Private Sub dgv_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellValueChanged

    End Sub

    Private Sub dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv.KeyDown

    End Sub

    Private Sub dgv_LostFocus(sender As Object, e As EventArgs) Handles dgv.LostFocus

    End Sub

    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
       Handles dgv.EditingControlShowing
        Dim cb As DataGridViewComboBoxEditingControl = TryCast(e.Control, DataGridViewComboBoxEditingControl)
        If cb Is Nothing Then
            Return
        End If
        ' The editing control is reused across edits, so removing the handler before adding it
        ' keeps exactly one subscription.
        RemoveHandler cb.DropDownClosed, AddressOf dataGridViewComboBox_DropDownClosed
        AddHandler cb.DropDownClosed, AddressOf dataGridViewComboBox_DropDownClosed
    End Sub

    ' Marks the current cell dirty and ends the edit so that the
    ' selected value is committed when the drop-down closes.
    Private Sub dataGridViewComboBox_DropDownClosed(sender As Object, e As EventArgs)
        Dim cb As DataGridViewComboBoxEditingControl = DirectCast(sender, DataGridViewComboBoxEditingControl)
        cb.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        cb.EditingControlDataGridView.EndEdit()
    End Sub

    Private Sub dgv_MouseEnter(sender As Object, e As EventArgs) Handles dgv.MouseEnter

    End Sub

    Private Sub dgv_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgv.MouseUp

    End Sub

End Class
