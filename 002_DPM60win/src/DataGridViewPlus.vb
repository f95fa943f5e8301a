''' <summary>
''' The grid used for the channel and ID tables.
''' </summary>
Public Class DataGridViewPlus
    Inherits DataGridView

End Class
