' Declares the designer half of a Windows Forms window class: a constructor, a Dispose override,
' the WithEvents control fields, and many instance fields that the class's methods share. The
' constructor calls InitializeComponent, which assigns the control fields. Dispose frees the
' component container before the base Form cleanup. The other fields hold working state: ODBC and
' OLE DB connections with command and reader slots, a serial port, timers, a print document, PC/SC
' reader state, byte send and receive buffers, and assorted flags, counters and strings. Because
' these are instance fields, one method can leave a result in a field that another method reads
' later.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.String
Imports System.Math
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Threading
Imports SrCardDotNet
Imports ACS.PCSC
Imports System.Text.ASCIIEncoding

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first. Every WithEvents control field stays Nothing until it is
    ''' assigned, and touching a control before then throws a NullReferenceException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form disposal run even if disposing the container
        ' throws, so the window handle is still released.
        Try
            ' The container is disposed only on an explicit Dispose call, when disposing is True.
            ' On the finalizer path, managed objects must not be touched. The field is Nothing
            ' when the form owns no container-held components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets methods subscribe to their events with Handles clauses.
    ''' Assigning a new object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents card_no As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents member_no As System.Windows.Forms.TextBox
    Friend WithEvents kindno As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents brano As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ShowGift As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents point As System.Windows.Forms.TextBox
    Friend WithEvents sbranch As System.Windows.Forms.TextBox
    Friend WithEvents credit As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents memberno As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents isudate As System.Windows.Forms.TextBox
    Friend WithEvents kindclass As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' A PrintDocument produces output only through handlers of its PrintPage event, which it
    ''' raises once per page after Print is called.
    ''' </summary>
    Friend WithEvents sPrint As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread. Its handler may use controls directly,
    ''' but the form does not respond while that handler runs.
    ''' </summary>
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    ''' <summary>
    ''' SerialPort raises DataReceived on a thread-pool thread, not the UI thread. A handler must
    ''' marshal back to the form, for example with Invoke, before it touches any control.
    ''' </summary>
    Friend WithEvents Reader As System.IO.Ports.SerialPort
    Friend WithEvents Paper_total As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents paperno As System.Windows.Forms.TextBox
    Friend WithEvents InsrtMSG As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents exbarcode As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents total As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents addtick As System.Windows.Forms.TextBox
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents level As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents exticket As System.Windows.Forms.Label
    Friend WithEvents KeyData As System.Windows.Forms.TextBox
    Friend WithEvents exlable As System.Windows.Forms.Label
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents storeno As System.Windows.Forms.TextBox
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents labe2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cardno As System.Windows.Forms.TextBox
    Friend WithEvents newtick As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ticket As System.Windows.Forms.TextBox
    Friend WithEvents redate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Msg As System.Windows.Forms.Label

    ''' <summary>
    ''' Because this field is typed As Object, member calls on it bind late and are checked only at
    ''' run time, which requires Option Strict Off.
    ''' </summary>
    Dim HttpClient As Object
    Dim PostData As String
    Dim cbPrinter As String
    ''' <summary>
    ''' Boolean fields like this one start as False, and numeric fields start at 0, until some
    ''' method assigns them.
    ''' </summary>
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
    ''' <summary>
    ''' Each of these reader slots holds one reader at a time. Assigning a new reader to a slot
    ''' without closing the old one leaves the old reader open on its connection.
    ''' </summary>
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader
    Dim autoeaterok As Integer
    Dim DebTotal As Long
    Dim VIP_ST As Boolean
    Dim RF_ST As Boolean
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean
    Dim DebitOK As Boolean
    Dim cbDayTime As String
    Dim Sname As String
    ''' <summary>
    ''' The connection objects for this group and the next two are created with the form but left
    ''' unopened. ConnectionString must be set and Open called before the command and reader fields
    ''' beside each one can be used.
    ''' </summary>
    Dim WinConn As Odbc.OdbcConnection = New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader

    Dim FunCardCon As Odbc.OdbcConnection = New Odbc.OdbcConnection
    Dim FunCardConCom As Odbc.OdbcCommand
    Dim FunCardRs As Odbc.OdbcDataReader

    Dim pConn As Odbc.OdbcConnection = New Odbc.OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader
    ''' <summary>
    ''' The OLE DB connection follows the same rule as the ODBC ones: it is created empty here and
    ''' must be given a connection string and opened before MDBCom or Mrs can run against it.
    ''' </summary>
    Dim MDBConn As OleDb.OleDbConnection = New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    Dim LogTime As String
    Dim LogDay As String
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim UseBan As String
    Dim Unpri As Double
    Dim Unpoint As Double
    Dim Unrate As Double
    Dim Tickprinter As String
    Dim SelReader As Integer
    ''' <summary>
    ''' This is one shared style instance, so every cell given it changes together if its properties
    ''' are edited later.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle
    Dim ResData As String
    Dim SendData As String
    Dim AreaNO As String
    Dim Factory_NO As String
    Dim YYM As String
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
    ''' VB array bounds are inclusive, so bDataOut(256) holds 257 bytes at indexes 0 to 256.
    ''' </summary>
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    ''' <summary>
    ''' The upper bound of 4 gives five integers, at indexes 0 to 4.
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
    ''' <summary>
    ''' Typed As Object, so a call such as rnd.Next(1, 10) binds late and returns 1 to 9. Keeping
    ''' one instance means repeated calls continue a single sequence instead of reseeding. As a
    ''' class member, the name also hides VB's Rnd function for unqualified calls inside this class.
    ''' </summary>
    Dim rnd As Object = New Random()
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    Dim Result As MsgBoxResult
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Private _pcscReader As PcscReader
    Dim CardRD As Boolean
    Dim ProCard As Boolean
    Dim _cardPolling As CardPolling
    Dim cbReader As String
    'System variable (some system message)
    Public retCode, hContext, hCard, Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' Each buffer has an upper bound of 262, which gives 263 bytes at indexes 0 to 262.
    ''' </summary>
    Public SendBuff(262), RecvBuff(262) As Byte
    ''' <summary>
    ''' Every name in this list is an Integer, because the one As clause covers all of them.
    ''' </summary>
    Public SendLen, RecvLen, nBytesRet, reqType, Aprotocol, dwProtocol, cbPciLength As Integer
    Public dwState As Long
    Public dwActProtocol As Long
    ''' <summary>
    ''' This field starts as UNKNOWN and keeps that value until code assigns another chip type.
    ''' </summary>
    Private currentChipType As ALDERIX.Mifare_Change_Key.CHIP_TYPE = Mifare_Change_Key.CHIP_TYPE.UNKNOWN
    Private acr1281UC1 As Mifare_Change_Key.Acr1281UC1
    Private mifareClassic As MifareClassic
    ''' <summary>
    ''' A Byte holds 0 to 255. With VB's default integer overflow checking, adding 1 to 255 throws
    ''' an OverflowException instead of wrapping.
    ''' </summary>
    Private currentSector As Byte
    Private currentSectorTrailer As Byte
End Class
