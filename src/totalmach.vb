' Declares the designer part of a Windows Forms form: its constructor, its disposal, and the
' form-level state its other members share. That state includes several ODBC connections, each
' paired with a command and a data reader, one OLE DB connection set, SQL text holders, resource
' and culture objects, and a large string grid. The constructor calls InitializeComponent before
' anything else.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Resources
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class totalmach
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Form disposal run even if disposing the component container
        ' throws.
        Try
            ' components stays Nothing when the designer added no components, so it is disposed
            ' only on explicit disposal with a container present.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim Tickcost As Double
    Dim rate As Double
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    ''' <summary>
    ''' All four names get the String type from the single As clause.
    ''' </summary>
    Dim SQL1, SQL2, SQL3, SQL4 As String
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID As String
    Dim LogTime As String
    Dim LogDay As String
    Dim Mach_no As String
    Dim Mach_ser As String
    Dim Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String  ' SQL string
    Dim rs As OdbcDataReader  'Databasen RecordSet
    Dim rs1 As OdbcDataReader  'Databasen RecordSet
    Dim rs2 As OdbcDataReader  'Databasen RecordSet
    Dim WinGiftStr As String
    ''' <summary>
    ''' Created unopened, with no connection string set at declaration.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim PCOINStr As String
    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim VIPCARDStr As String
    Dim VIPConn As New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader


    Dim MDBStr As String
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader

    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String
    Dim Workmon As String
    Dim RM As ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim IsueLogDay As String
    ''' <summary>
    ''' All three names are Integer and start at zero.
    ''' </summary>
    Dim Foreign, Cgift, Cmsg As Integer
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim All_Mach As String
    Dim Mach_N As String
    Dim Mach_X As String
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 20001 rows by 13 columns, 260,013 cells, each
    ''' starting as Nothing.
    ''' </summary>
    Dim ShowTable(20000, 12) As String
End Class
