' Declares the designer-managed partial form coinval, which holds ODBC connection, command, reader
' and adapter fields, Double running totals, query and log strings, paging counters and a large
' string table, plus a constructor that builds its controls and a Dispose override that releases
' them.
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Windows.Forms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class coinval
    Inherits System.Windows.Forms.Form

    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand

    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    Dim FunCardStr As String

    Dim CSO_pay As Double = 0
    Dim CSO_income As Double = 0
  
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String

    Dim tmoney, tlottery, tprize, tavepr, funavepr, vipvepr, pavepr, ABCDmny As Double
    Dim tspend As Double

    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet
    Dim SQL, LogTime, LogDay, eYesNO As String


    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    Dim YYMM As String
    ''' <summary>
    ''' VB array bounds are inclusive, so this allocates 100,001 rows by 21 columns of strings when
    ''' the form is created.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50

    ''' <summary>
    ''' Calls InitializeComponent so the designer-defined controls exist once construction finishes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures base Form disposal runs even if disposing the component container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose call and only when the
            ' container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

End Class
