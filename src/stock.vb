' Declares a Windows Forms window holding two data grids, a set of labelled text boxes, a group
' box, buttons, and print preview, print document and print dialog components. Alongside the
' controls it keeps form-level ODBC connection, command, reader, adapter and dataset fields, plus
' SQL text, culture, resource manager, grid row style and a large string table with integer
' counters. The constructor builds the controls, and Dispose releases the designer component
' container before the base form tears down.
Imports System.Data
Imports System.Data.Odbc
Imports System.Globalization
Imports EZPrintReport


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class stock
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ttalking As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tlost As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbeuse As System.Windows.Forms.TextBox
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents tsalecost As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents trtncost As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents trestcost As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tprecost As System.Windows.Forms.TextBox
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents mm As System.Windows.Forms.TextBox
    Friend WithEvents yy As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GRID2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents sPrintPre As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents sPrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents sPrintDia As System.Windows.Forms.PrintDialog

  ''' <summary>
  ''' Each OdbcConnection here is created eagerly but starts closed, and Conn, pConn and Cn are
  ''' three independent objects, so opening or closing one has no effect on the others.
  ''' </summary>
  Dim Conn As New OdbcConnection
  Dim ConnCom As OdbcCommand
  Dim rs As OdbcDataReader
  Dim pConn As New OdbcConnection
  Dim pConnCom As OdbcCommand
  Dim VipGiftStr As String
  Dim VipMemberStr As String
  Dim VNGiftStr As String
  Dim VNVipStr As String
  Dim MDBStr As String
  Dim Cn As New OdbcConnection
  Dim da As New OdbcDataAdapter
  Dim ds As New DataSet
  Dim SQL As String
  Dim LogTime As String
  Dim LogDay As String
  Dim eYesNO As String
  Dim RM As Resources.ResourceManager 'Declare resource manager
  Dim CI As Globalization.CultureInfo ' Declare culture

  Dim RowStyle As New DataGridViewCellStyle
  Dim NewRow As Boolean
  Dim Result As MsgBoxResult
  Dim RowList As Integer
  Dim YYMM As String

  ''' <summary>
  ''' Visual Basic array bounds are inclusive, so this allocates 100,001 rows by 21 columns of
  ''' String, every cell Nothing until assigned, as soon as the form instance is constructed.
  ''' </summary>
  Dim PTdata(100000, 20) As String
  Dim TotalLines As Integer = 0
  Dim Page As Integer = 0
  Dim Count As Integer = 0
  ''' <summary>
  ''' Lines starts at 50 while TotalLines, Page and Count start at zero; no member shown here
  ''' changes any of them.
  ''' </summary>
  Dim Lines As Integer = 50

    ''' <summary>
    ''' Field initializers such as the string table above run before this body, and the controls
    ''' declared above stay Nothing until InitializeComponent returns, so nothing may touch them
    ''' earlier.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees MyBase.Dispose runs even if disposing the container throws,
        ' so the base form's resources are still released.
        Try
            ' The container is skipped when disposing is False, as on the finalizer path, or when
            ' no components were ever registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
