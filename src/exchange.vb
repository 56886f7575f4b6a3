' Declares the controls and the shared state of the exchange form: buttons, a text box, grid
' columns, a serial port, timers, a print document, ODBC and OleDb connections with their commands
' and readers, buffers and handles for PC/SC card exchanges, and chip-type state for Mifare key
' changes. All these fields sit at class level, so every method of the partial class reads and
' writes the same copies. The constructor runs InitializeComponent, which builds the designer-made
' controls. Dispose releases the designer's component container and then the base form.
Imports System.Text
Imports System.Data.odbc
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports SrCardReader
Imports System.Data.OleDb
Imports System.Drawing.Printing

Imports System.Math
Imports System.Net.Sockets
Imports System.Runtime.InteropServices 'Added for pcsc
Imports System.Threading 'Added for pcsc sleep
Imports System.Text.RegularExpressions 'Added for regular expression
Imports ALDERIX.CardPolling

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class exchange
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in the partial class use Handles on these fields, and assigning a
    ''' new object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents newtick As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' With WithEvents a DataReceived handler can be bound here, and SerialPort raises that event
    ''' on a worker thread, so any code it runs that touches controls must marshal to the UI thread.
    ''' </summary>
    Friend WithEvents Reader As System.IO.Ports.SerialPort
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so a slow Tick handler blocks the form
    ''' until it returns.
    ''' </summary>
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    ''' <summary>
    ''' Output for this document is produced in its PrintPage handler, which runs for each page
    ''' after Print is called.
    ''' </summary>
    Friend WithEvents sPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button17 As Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Declared As Object, so every member call on it is resolved late, at run time.
    ''' </summary>
    Dim HttpClient As Object
    Dim PostData As String
    Dim cbPrinter As String

    Dim KeyOk As Boolean
    Dim LocalUser As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim HostURL As String
    Dim BoothNo As String

    Dim EXCOME As Boolean
    Dim ToTalPoint As Long
    Dim FirstVip As Boolean
    Dim SubCost As Double
    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean

    Dim Token_port As Integer
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader
    Dim autoeaterok As Integer
    Dim DebTotal As Long
    Dim VIP_ST As Boolean
    Dim RF_ST As Boolean  'Debut Finance Smart Card
    Dim IC_Port As Integer

    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean  'IC Reader
    Dim DebitOK As Boolean 'Ticket Voucher for IT 
    Dim cbDayTime As String ' Ticket Voucher
    Dim Sname As String

    ''' <summary>
    ''' Each connection object is created with the form but has no connection string, so one must be
    ''' set before Open succeeds.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand 'FunCard ODBC 
    Dim FunCardRs As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand 'Poker ODBC DataBase Connect Command
    Dim Pcrs As OdbcDataReader 'Poker ODBC DataBase Connect Command

    ''' <summary>
    ''' The OleDb connection, command and reader below form a separate set from the ODBC ones above.
    ''' </summary>
    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    Dim LogTime As String
    Dim LogDay As String
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim UseBan As String
    Dim Unpri As Double
    Dim Unpoint As Double
    Dim Unrate As Double
    Dim Tickprinter As String 'Ticket Printer 
    Dim SelReader As Integer

    Dim DColor As New DataGridViewCellStyle
    Dim ResData As String
    Dim SendData As String

    Dim AreaNO As String
    Dim Factory_NO As String
    Dim YYM As String 'Year,Month

    Dim DataChecksum As Long
    Dim Workmon As String
    Dim Tickmon As String

    Dim Loseqty As Integer
    Dim UseDay As Integer
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo

    Dim ViPIDSTR As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim codeB As String
    ''' <summary>
    ''' A VB array bound is the upper index, so this holds 257 bytes, indices 0 to 256.
    ''' </summary>
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    ''' <summary>
    ''' Five elements, indices 0 to 4.
    ''' </summary>
    Dim Eater_NO(4) As Integer
    Dim LCD As Integer
    Dim LcdData As String
    Dim Picpath As String
    Dim ReadCardOnly As Integer
    Dim Cardname As String
    Dim Newday As String
    Dim tempStr As String
    Dim Tcost As Double
    Dim YY As String
    Dim MM As String
    Dim DD As String
    Dim rnd = New Random
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    Dim Result As MsgBoxResult

    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String

    Dim _pcscReader As PcscReader
    Dim CardRD As Boolean
    Dim ProCard As Boolean 'Read Card Error 
    Dim _cardPolling As CardPolling

    Dim cbReader As String

    'Added for pcsc
    Public retCode As Long
    Public hContext As Long
    Public hCard As Long
    Public Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' Each buffer holds 263 bytes, indices 0 to 262; SendLen and RecvLen are kept beside them as
    ''' separate length fields.
    ''' </summary>
    Public SendBuff(262) As Byte
    Public RecvBuff(262) As Byte
    Public SendLen As Integer
    Public RecvLen As Integer
    Public nBytesRet As Integer
    Public reqType As Integer
    Public Aprotocol As Integer
    Public dwProtocol As Integer
    Public cbPciLength As Integer
    Public dwState As Long
    Public dwActProtocol As Long


    'Mifare 1k/4k Key Change and factory default acquire function

    Private currentChipType As Mifare_Change_Key.CHIP_TYPE = Mifare_Change_Key.CHIP_TYPE.UNKNOWN
    ''' <summary>
    ''' Starts as Nothing and currentChipType starts as UNKNOWN, so code using these must assign
    ''' them first.
    ''' </summary>
    Private acr1281UC1 As Mifare_Change_Key.Acr1281UC1
    Private mifareClassic As MifareClassic
    Private currentSector As Byte
    Private currentSectorTrailer As Byte
    'Acquire Key Ends

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, and managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
