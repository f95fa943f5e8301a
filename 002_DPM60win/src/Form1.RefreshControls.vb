' Reshapes the form for whichever model radio button is checked. The four BU models get a 65-row
' channel grid, and the S/M models get a 35-row grid with some cells locked. Each row's header
' text comes from a per-family name array, and its data is set up by InitChData. The settings
' controls are then shown or hidden for the model family, and the Bluetooth tab is added only for
' the 71/61 models.
Imports System.IO.Ports
Imports System.ComponentModel

Partial Public Class Form1
    Inherits Form

#Region "Control Arrays"

#End Region

#Region "Refresh Controls"
    Private Sub RefreshControls()

        Dim i As Integer

        If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then

            ' The grid is rebuilt only when the row count differs, so switching between models of
            ' the same family keeps the rows already entered.
            If (dgv.RowCount <> 65) Then

                dgv.Rows.Clear()

                For i = 1 To 65

                    dgv.Rows.Add()
                    dgv.Rows.Item(i - 1).HeaderCell.Value = strChNumberBU(i - 1)

                    ' InitChData takes the 1-based channel number, while the row index is i - 1.
                    Call InitChData(i)

                Next

            End If

        ElseIf rdoModelS70.Checked OrElse rdoModelM60.Checked OrElse rdoModelS71.Checked OrElse rdoModelM61.Checked Then

            If (dgv.RowCount <> 35) Then

                dgv.Rows.Clear()

                For i = 1 To 35

                    dgv.Rows.Add()
                    dgv.Rows.Item(i - 1).HeaderCell.Value = strChNumberDP(i - 1)

                    Call InitChData(i)

                Next

                ' Rows 31 to 35 (indices 30 to 34) have column 1 locked and grayed. This runs only
                ' when the grid is rebuilt.
                Dim j As Integer = 31

                While (j <= 35)
                    dgv.Item(1, j - 1).ReadOnly = True
                    dgv.Item(1, j - 1).Style.BackColor = Color.Gray
                    j += 1
                End While

                ' Index 14 is the 15th row; its columns 2 to 5 are locked.
                dgv.Item(2, 14).ReadOnly = True
                dgv.Item(3, 14).ReadOnly = True
                dgv.Item(4, 14).ReadOnly = True
                dgv.Item(5, 14).ReadOnly = True


                dgv.Item(2, 14).Style.BackColor = Color.Gray
                dgv.Item(3, 14).Style.BackColor = Color.Gray
                dgv.Item(4, 14).Style.BackColor = Color.Gray
                dgv.Item(5, 14).Style.BackColor = Color.Gray

            End If

        End If

        dgv.Visible = True

        ' The loops split the indices so the last six go to the second loop. For example, a length
        ' of 110 gives 0 to 103 here and 104 to 109 below.
        For i = 0 To arSettingsLabel.Length - 1 - 6
            If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
                chkSettings(i).Visible = True
                lblSettings(i).Visible = False
            Else
                chkSettings(i).Visible = False
                lblSettings(i).Visible = True
            End If
        Next

        For i = arSettingsLabel.Length - 1 - 5 To arSettingsLabel.Length - 1
            cmbSettings(i).Visible = False
            lblSettings(i).Visible = False
            If rdoModelBU70D.Checked OrElse rdoModelBU60D.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelBU61D.Checked Then
                chkSettings(i).Visible = True
            Else : chkSettings(i).Visible = False
            End If
        Next

        ' This runs after both loops, so it overrides them and indices 104 to 108 end as
        ' label-only for every model.
        chkSettings(104).Visible = False
        chkSettings(105).Visible = False
        chkSettings(106).Visible = False
        chkSettings(107).Visible = False
        chkSettings(108).Visible = False

        lblSettings(104).Visible = True
        lblSettings(105).Visible = True
        lblSettings(106).Visible = True
        lblSettings(107).Visible = True
        lblSettings(108).Visible = True

        If rdoModelS71.Checked OrElse rdoModelBU71D.Checked OrElse rdoModelM61.Checked OrElse rdoModelBU61D.Checked Then
            If TabControl1.TabCount = 3 Then
            Else : TabControl1.TabPages.Add(TabBluetooth)
            End If
        Else
            ' The selection moves off the Bluetooth tab (index 2) before that tab is removed.
            If TabControl1.SelectedIndex = 2 Then TabControl1.SelectedIndex = 1
            If TabControl1.TabCount = 3 Then TabControl1.TabPages.Remove(TabBluetooth)
        End If


    End Sub

#End Region

#Region "Form Layout"

#End Region

End Class
