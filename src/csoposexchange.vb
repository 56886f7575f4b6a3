' Declares the designer half of a Windows form that pairs a serial port and a polling timer with a
' set of ODBC and OLE DB connection, command and reader fields plus card-reader buffers and status
' flags. The constructor builds the controls, and Dispose tears down the component container.
' Every field here is per form instance and shared by all of the class's methods, so values left
' by one handler are what the next one sees.
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Threading.Thread
Imports SrCardReader.cCRT288
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports ALDERIX.Mifare_Change_Key
Imports System.Threading
Imports System.Globalization
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents controls and the components
    ''' container stay Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Disposing is True only on an explicit Dispose call, so the container's members are
            ' skipped during finalization, when they may already have been finalized.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running this in Finally means the base form still releases its window handle even if
            ' disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents exbarcode As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents paperno As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Paper_total As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared WithEvents, so its handlers attach automatically once the designer assigns an
    ''' instance, and they detach if the field is reassigned.
    ''' </summary>
    Friend WithEvents Reader As System.IO.Ports.SerialPort
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch the controls
    ''' directly but will block the form while it runs.
    ''' </summary>
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button

#Region " -- Varibale -- "

    Dim HttpClient As Object
    Dim PostData As String
    Dim cbPrinter As String
    Dim SmallURL As String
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
    Dim DebTotal As Long '累計扣款
    Dim exRate As Integer = 100 '兌換比率  1:100
    Dim VIP_ST As Boolean  '信用
    Dim RF_ST As Boolean '感應
    Dim IC_Port As Integer '序列埠
    Dim PressSTOP As Boolean '強制停止
    Dim ReaderReady As Boolean '讀卡機準備好
    Dim DebitOK As Boolean '扣款狀態
    Dim cbDayTime As String '目前時段
    Dim Sname As String '廳名
    ''' <summary>
    ''' Created without a connection string, so ConnectionString must be set before Open is called.
    ''' The same holds for the other connections declared with New below.
    ''' </summary>
    Dim WinConn As New OdbcConnection '視窗
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As New OdbcConnection '樂游
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    Dim pConn As New OdbcConnection 'PC連接
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    Dim MDBConn As New OleDbConnection 'MDB連接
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
    Dim Tickprinter As String
    Dim SelReader As Integer
    Dim DColor As New DataGridViewCellStyle
    Dim ComboEX As Boolean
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
    ''' VB array bounds are inclusive, so this holds 257 bytes, indexed 0 to 256.
    ''' </summary>
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    ''' <summary>
    ''' Upper bound 4 gives five elements, indexed 0 to 4.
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
    ''' Typed as Object, so every call on it is late-bound and needs Option Strict Off. Inside this
    ''' class the name also hides the Visual Basic Rnd function, because names are case-insensitive.
    ''' </summary>
    Dim rnd As Object = New Random()
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    Dim Result As Microsoft.VisualBasic.MsgBoxResult

    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim _pcscReader As PcscReader
    Dim CardRD As Boolean
    Dim ProCard As Boolean
    Dim _cardPolling As CardPolling
    Dim cbReader As String

#End Region

#Region " -- Windows 讀卡機 -- "

    ''' <summary>
    ''' All four names share the trailing As clause, so each of them is a 64-bit Long.
    ''' </summary>
    Public retCode, hContext, hCard, Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' Both buffers hold 263 bytes, indexes 0 to 262.
    ''' </summary>
    Public SendBuff(262), RecvBuff(262) As Byte
    ''' <summary>
    ''' The As Integer clause covers every name from SendLen to cbPciLength, while dwState and
    ''' dwActProtocol take the later As Long.
    ''' </summary>
    Public SendLen, RecvLen, nBytesRet, reqType, Aprotocol, dwProtocol, cbPciLength As Integer, dwState, dwActProtocol As Long
    ''' <summary>
    ''' Starts as UNKNOWN, so it keeps that value until code sets it.
    ''' </summary>
    Dim currentChipType As CHIP_TYPE = CHIP_TYPE.UNKNOWN
    Dim acr1281UC1 As Acr1281UC1
    Dim mifareClassic As MifareClassic
    Dim currentSector As Byte
    Dim currentSectorTrailer As Byte
#End Region

#Region " -- SCardReader -- "
#End Region

End Class
