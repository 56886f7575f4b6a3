' Designer-generated half of a Windows Forms window: the constructor builds its controls, and
' Dispose releases the designer's component container. It also holds per-form state: four ODBC
' connections and one OleDb connection, each paired with its own command and data reader, plus
' working strings, counters, a resource manager with a culture, and a grid cell style.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dayreport
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, where managed components
            ' must not be touched, and components stays Nothing if the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form's cleanup still runs if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean
    Dim RM As Resources.ResourceManager, CI As Globalization.CultureInfo
    Dim Result As Microsoft.VisualBasic.MsgBoxResult
    Dim Tabno As Integer


    ''' <summary>
    ''' Created with the form but not opened here; each source gets its own connection object.
    ''' </summary>
    Dim FunConn As New Odbc.OdbcConnection
    Dim FunConnCom As Odbc.OdbcCommand
    Dim rs, rs2 As Odbc.OdbcDataReader


    Dim FunCardCon As New Odbc.OdbcConnection
    Dim FunCardConCom As Odbc.OdbcCommand
    Dim FunCardRs As Odbc.OdbcDataReader


    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader

    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader

    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader

    Dim LogTime, LogDay As String
    Dim hubqty As Integer
    Dim Checksum As Long

    Private myerror As Exception
    Dim Unpri As Double, xKindno As String
    Dim lastset As Integer, machno, machine, machser As String
    Dim bYYMMDD As String, eYYMMDD As String, UseBan As String
    ''' <summary>
    ''' A single shared instance, so changing it alters every cell that was assigned this same style
    ''' object.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle

End Class
