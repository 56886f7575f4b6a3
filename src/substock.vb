' Holds the designer-side half of a Windows Form with grid, printing and ODBC database fields. The
' constructor runs InitializeComponent, and Dispose frees the components container before the base
' form. The fields hold three separate ODBC connections with their commands, reader, adapter and
' dataset, along with cost totals and print settings. They also hold a large string buffer for
' printing, with page counters.
Imports LINENOTIFY
Imports EzWeb
Imports System.Drawing.Printing.PrinterSettings
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Math
Imports System.Diagnostics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class substock
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form is overriding dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone. The container is Nothing when the form registered no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the control fields are WithEvents, assigning a new instance moves any Handles-bound
    ''' event handlers to that instance automatically.
    ''' </summary>
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents reportprinter As System.Windows.Forms.ComboBox
    Friend WithEvents sPrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents sPrintPre As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents sPrintDia As System.Windows.Forms.PrintDialog
    Friend WithEvents useprinter As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    ''' <summary>
    ''' Col0 through Col22 give twenty-three grid text columns.
    ''' </summary>
    Friend WithEvents Col0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col22 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Each connection is created with the form but starts closed and has no connection string.
    ''' Each must be configured and opened before its command or reader can be used.
    ''' </summary>
    Private Conn As New System.Data.Odbc.OdbcConnection
    Private ConnCom As System.Data.Odbc.OdbcCommand
    Private rs As System.Data.Odbc.OdbcDataReader
    Private Compnox As String
    Private pConn As New System.Data.Odbc.OdbcConnection
    Private pConnCom As System.Data.Odbc.OdbcCommand
    Private VipGiftStr As String
    Private VipMemberStr As String
    Private VNGiftStr As String
    Private VNVipStr As String
    Private MDBStr As String
    ''' <summary>
    ''' These Double totals start at zero for each form instance.
    ''' </summary>
    Private precost As Double
    Private restcost As Double
    Private salecost As Double
    Private comecost As Double
    Private talkcost As Double
    Private Cn As New System.Data.Odbc.OdbcConnection
    Private da As New System.Data.Odbc.OdbcDataAdapter
    Private ds As New System.Data.DataSet
    Private SQL As String
    Private LogTime As String
    Private LogDay As String
    Private eYesNO As String
    Private RM As Resources.ResourceManager
    Private CI As System.Globalization.CultureInfo
    ''' <summary>
    ''' This one style object is shared by reference, so changing it affects every cell or row that
    ''' was given it.
    ''' </summary>
    Private RowStyle As New Windows.Forms.DataGridViewCellStyle
    Private NewRow As Boolean
    Private Result As MsgBoxResult
    Private RowList As Integer
    Private YYMM As String

    ''' <summary>
    ''' These are read once, when the form instance is built. They are declared without a type, and
    ''' later display changes do not update them.
    ''' </summary>
    Private screenWidth = Screen.PrimaryScreen.Bounds.Width
    Private screenHeight = Screen.PrimaryScreen.Bounds.Height
    ''' <summary>
    ''' VB array bounds are inclusive, so this allocates 100,001 rows by 21 columns, about 2.1
    ''' million string slots per form instance, all initially Nothing.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    ''' <summary>
    ''' Page and Count start at zero and Lines at 25.
    ''' </summary>
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 25
End Class
