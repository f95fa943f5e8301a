' Declares the form's controls and form-level state: WithEvents fields for text boxes, combo
' boxes, buttons, radio buttons, a list box and grid columns, three parallel groups of string
' fields, two Boolean flags, a few constants and two text-box arrays. The System.IO.Ports import
' brings the serial port types into scope for this class.
Imports System.IO.Ports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events with Handles clauses,
    ''' and Friend makes the fields reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents txtCSM As System.Windows.Forms.TextBox
    Friend WithEvents txtMOT As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenMOT As System.Windows.Forms.Button
    Friend WithEvents btnFlash As System.Windows.Forms.Button
    Friend WithEvents txtFlash As System.Windows.Forms.TextBox
    Friend WithEvents cmbScrSpCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbScrSpGrp As System.Windows.Forms.ComboBox
    Friend WithEvents cmbScrSpType As System.Windows.Forms.ComboBox
    Friend WithEvents grpScrSp As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkScrSp As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Grid columns: one plain text column, then combo-box columns whose cells pick from a list.
    ''' </summary>
    Friend WithEvents chname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pow As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents uc As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents scrCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents scrType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents scrEx As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents skip As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents chAssign As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtScrSpName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbScrSpVisible As System.Windows.Forms.ComboBox
    Friend WithEvents rdoModelBU60D As System.Windows.Forms.RadioButton
    Friend WithEvents btDeletePairing As System.Windows.Forms.Button
    Friend WithEvents btConnectPairing As System.Windows.Forms.Button
    Friend WithEvents txtDebug As System.Windows.Forms.TextBox
    Friend WithEvents btnListClear As System.Windows.Forms.Button
    Friend WithEvents btReadPairing As System.Windows.Forms.Button
    Friend WithEvents listPairing As System.Windows.Forms.ListBox
    Friend WithEvents rdoModelS71 As System.Windows.Forms.RadioButton

    Const DISTRIBUTER_NAME As String = ""

    ''' <summary>
    ''' Boolean fields start as False until some code sets them.
    ''' </summary>
    Dim blSkipChangedModel As Boolean
    Dim blModelChangedOnceDone As Boolean

    ' 新規データ作成時 [[[MODEL]]]
    Dim strSys As String
    ''' <summary>
    ''' String fields start as Nothing, not an empty string, until assigned, so code that reads them
    ''' first must allow for Nothing.
    ''' </summary>
    Dim strSys1 As String
    Dim strSys2 As String
    Dim strSys22 As String
    Dim strLis As String
    Dim strSysAll As String
    Dim strSysMin As String
    Dim strSys1Min As String
    Dim strSys2Min As String
    Dim strLisMin As String
    Dim strMinAll As String
    '[[[MODEL]]] S70
    Dim strSysS70 As String
    ''' <summary>
    ''' Each model group declares the same eleven names, so any field added to one group needs a
    ''' matching field in the other two.
    ''' </summary>
    Dim strSys1S70 As String
    Dim strSys2S70 As String
    Dim strSys22S70 As String
    Dim strLisS70 As String
    Dim strSysAllS70 As String
    Dim strSysMinS70 As String
    Dim strSys1MinS70 As String
    Dim strSys2MinS70 As String
    Dim strLisMinS70 As String
    Dim strMinAllS70 As String
    '[[[MODEL]]] M60
    Dim strSysM60 As String
    Dim strSys1M60 As String
    Dim strSys2M60 As String
    Dim strSys22M60 As String
    Dim strLisM60 As String
    Dim strSysAllM60 As String
    Dim strSysMinM60 As String
    Dim strSys1MinM60 As String
    Dim strSys2MinM60 As String
    Dim strLisMinM60 As String
    Dim strMinAllM60 As String

    Const SETMODE_CONTROL_LAYOUT_PARAM As Integer = &H2C    ' 44=0x2C
    Dim strHideSetmode As String

    Dim strDisReset As String
    Dim strDisEntSet As String
    Dim TITLE_FILE_NAME As String
    Dim strRx As String

    ''' <summary>
    ''' Declared with no size, so these arrays are Nothing until assigned or ReDim'd, and indexing
    ''' them before that throws NullReferenceException.
    ''' </summary>
    Dim txtSMS() As TextBox
    Dim txtOpen() As TextBox

    ''' <summary>
    ''' 115200 is a standard serial baud rate, which fits the System.IO.Ports import.
    ''' </summary>
    Const BR_NML As Integer = 115200
End Class
