Imports System.Reflection

''' <summary>
''' Drives the program's own form as a user would: shows it, and answers the modal windows that
''' its handlers open (a file dialog gets the path, a message box is closed and its text kept).
''' </summary>
Public Module Ui

    Public Function NewForm() As DPM60_win.Form1
        Dim f As New DPM60_win.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Runs action; returns the texts of the message boxes that it showed.</summary>
    Public Function Answer(ByVal action As Action, Optional ByVal path As String = Nothing) As List(Of String)
        Dim said As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    Select Case f.GetType().Name
                        Case "MessageBoxForm"
                            said.Add(Field(Of String)(f, "msgbox_text"))
                            f.Close()
                        Case "DialogForm"
                            Dim all As List(Of Control) = Descendants(f)
                            all.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                            all.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                    End Select
                Next
            End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
        Return said
    End Function

    ''' <summary>
    ''' Picks value in a grid's combo cell as a user's edit reaches the grid, and commits it as the
    ''' program's own DropDownClosed handler does.
    ''' </summary>
    Public Sub EditCell(ByVal grid As DataGridView, ByVal col As Integer, ByVal row As Integer, ByVal value As String)
        grid.CurrentCell = grid(col, row)
        grid.BeginEdit(True)
        CType(grid.EditingControl, ComboBox).SelectedItem = value
        grid.NotifyCurrentCellDirty(True)
        grid.EndEdit()
    End Sub

    Private Function Descendants(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each x As Control In c.Controls
            all.Add(x)
            all.AddRange(Descendants(x))
        Next
        Return all
    End Function

    ''' <summary>A private field of the program's form, such as its settings combo array.</summary>
    Public Function Field(Of T)(ByVal o As Object, ByVal name As String) As T
        Return CType(o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o), T)
    End Function

End Module
