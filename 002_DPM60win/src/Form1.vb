' Declares the fields of one part of a Windows Forms window class. These include the window's
' controls, two Boolean flags, a constant and three sets of text fields. It holds no logic, but
' every field is shared state visible to all members of the partial class. WithEvents lets
' handlers elsewhere in the class bind to the controls through Handles clauses. The two Imports
' let this file name registry and security-permission types without their namespace.
Imports Microsoft.Win32
Imports System.Security.Permissions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one detaches its
    ''' Handles-bound handlers from the old control and attaches them to the new one.
    ''' </summary>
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
    ''' The combo-box columns show a drop-down in each cell. A cell value that is not among the
    ''' column's items raises the grid's DataError event.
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
    Friend WithEvents chkDrawTest As System.Windows.Forms.CheckBox
    Friend WithEvents TabSettings As System.Windows.Forms.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbEmgSiren As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBousaiFunc As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBousaiCh As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDownlinkChime As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUplinkChime As System.Windows.Forms.ComboBox
    Friend WithEvents grpBousai As System.Windows.Forms.GroupBox
    Friend WithEvents rdoModelBU71D As System.Windows.Forms.RadioButton
    Friend WithEvents rdoModelM61 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoModelBU61D As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Class-level Boolean fields start as False, so both flags stay cleared until some member sets
    ''' them.
    ''' </summary>
    Dim blSkipChangedModel As Boolean
    Dim blModelChangedOnceDone As Boolean

    ''' <summary>
    ''' As a Const, this value is fixed at compile time, and every use of it changes only when the
    ''' class is rebuilt.
    ''' </summary>
    Private Const DISTRIBUTER_NAME As String = ""   '<- please edit here

    'set mode ctrl layout

    Const BR_NML As Integer = 115200

    '＜Clip Save＞
    Dim strSys As String
    ''' <summary>
    ''' This group and the two below use the same eleven name stems, told apart only by no suffix,
    ''' S70 or M60. Until assigned, String fields hold Nothing rather than an empty string, so their
    ''' length or methods cannot be used before they are set.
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

    ''' <summary>
    ''' This is the S70-suffixed set with the same eleven stems as the group above.
    ''' </summary>
    Dim strSysS70 As String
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

    ''' <summary>
    ''' This is the M60-suffixed set, again with the same eleven stems.
    ''' </summary>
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

    Dim strHideSetmode As String

    Dim strDisReset As String
    Dim strDisEntSet As String

    ''' <summary>
    ''' Despite its constant-style name, this is an ordinary private field that can be reassigned at
    ''' run time.
    ''' </summary>
    Dim TITLE_FILE_NAME As String

    Dim strRx As String


    ''' <summary>
    ''' These arrays are declared without a size, so they are Nothing until created or assigned.
    ''' Indexing them before then throws a NullReferenceException.
    ''' </summary>
    Dim txtSMS() As TextBox
    Dim txtOpen() As TextBox


End Class
