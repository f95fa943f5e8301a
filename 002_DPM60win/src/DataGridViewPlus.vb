''' <summary>
''' The grid used for the channel and ID tables.
''' </summary>
Public Class DataGridViewPlus
    Inherits DataGridView

    ' Set once CellParsing is raised for the edit under way.
    Private blParsed As Boolean

    Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
        blParsed = False
        MyBase.OnCellBeginEdit(e)
    End Sub

    Protected Overrides Sub OnCellParsing(e As DataGridViewCellParsingEventArgs)
        blParsed = True
        MyBase.OnCellParsing(e)
    End Sub

    ''' <summary>
    ''' A grid that commits a changed cell's edit without raising CellParsing (Mono's) gets it
    ''' raised here, before the value is set, as .NET's grid raises it: once an edit.
    ''' </summary>
    Protected Overrides Sub OnCellValidated(e As DataGridViewCellEventArgs)
        Dim cell As DataGridViewCell = CurrentCell
        If Not blParsed AndAlso IsCurrentCellInEditMode AndAlso
           (IsCurrentCellDirty OrElse Not Equals(cell.EditedFormattedValue, cell.FormattedValue)) Then
            OnCellParsing(New DataGridViewCellParsingEventArgs(e.RowIndex, e.ColumnIndex, cell.EditedFormattedValue, cell.ValueType, cell.InheritedStyle))
        End If
        MyBase.OnCellValidated(e)
    End Sub

End Class
