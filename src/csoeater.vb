' Declares a Windows Forms form: the constructor builds its controls, and Dispose releases the
' designer's component container before the base form is disposed. The WithEvents fields hold the
' form's labels, text boxes, group boxes, panels, seven buttons, five SerialPort objects, a Timer
' and a PrintDocument. The remaining fields are form-wide state that every method of this partial
' class can share. That state includes ODBC and OleDb connection, command and reader objects, date
' and text work strings, and fixed byte buffers. It also holds Int64 handles, a Mifare chip type
' and sector bytes.
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Math
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first because every control field below stays Nothing until it
    ''' is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when components.Dispose throws, so the form's
        ' own resources are still released.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched. components is Nothing when no designer component was
            ' added to the container.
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
    ''' A WithEvents field connects its Handles-clause event handlers when an object is assigned to
    ''' it. Replacing the control at run time moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Flag As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents newtick As System.Windows.Forms.TextBox
    Friend WithEvents addtick As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents total As System.Windows.Forms.TextBox
    Friend WithEvents point As System.Windows.Forms.TextBox
    Friend WithEvents credit As System.Windows.Forms.TextBox
    Friend WithEvents kindno As System.Windows.Forms.TextBox
    Friend WithEvents level As System.Windows.Forms.TextBox
    Friend WithEvents storeno As System.Windows.Forms.TextBox
    Friend WithEvents cardno As System.Windows.Forms.TextBox
    Friend WithEvents ticket As System.Windows.Forms.TextBox
    Friend WithEvents redate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents card_no As System.Windows.Forms.TextBox
    Friend WithEvents machine As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents machno As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents member_no As System.Windows.Forms.TextBox
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents sbranch As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents memberno As System.Windows.Forms.TextBox
    Friend WithEvents isudate As System.Windows.Forms.TextBox
    Friend WithEvents brano As System.Windows.Forms.TextBox
    Friend WithEvents kindclass As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents escbutton As System.Windows.Forms.Button
    ''' <summary>
    ''' Eater1 through Eater4 and Reader are separate SerialPort instances, so each keeps its own
    ''' port name, settings and open state.
    ''' </summary>
    Friend WithEvents Eater1 As System.IO.Ports.SerialPort
    Friend WithEvents Eater3 As System.IO.Ports.SerialPort
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents InsrtMSG As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    Friend WithEvents funhead As System.Windows.Forms.Label
    Friend WithEvents vticket As System.Windows.Forms.TextBox
    Friend WithEvents f8button As System.Windows.Forms.Button
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents Msg As System.Windows.Forms.Label
    Friend WithEvents sPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents eaterno As System.Windows.Forms.Label
    Friend WithEvents escgroup As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents f4button As System.Windows.Forms.Button
    Friend WithEvents fungroup As System.Windows.Forms.GroupBox
    Friend WithEvents f6button As System.Windows.Forms.Button
    Friend WithEvents f5button As System.Windows.Forms.Button
    Friend WithEvents f3button As System.Windows.Forms.Button
    Friend WithEvents f2button As System.Windows.Forms.Button
    Friend WithEvents f1button As System.Windows.Forms.Button
    Friend WithEvents Eater2 As System.IO.Ports.SerialPort
    Friend WithEvents Eater4 As System.IO.Ports.SerialPort
    Friend WithEvents Reader As System.IO.Ports.SerialPort
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents QrCode As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Declared As Object, so member calls on HttpClient are late-bound and checked only at run
    ''' time.
    ''' </summary>
    Dim HttpClient As Object
    Dim PostData As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim HostURL As String
    Dim BoothNo As String
    Dim EXCOME As Boolean
    Dim Cardkind As String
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
    ''' These reader fields live as long as the form, so a reader opened in one method stays open
    ''' until some code closes it.
    ''' </summary>
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader

    ''' <summary>
    ''' In VB.NET one As clause covers every name in the list, so VIP_ST and RF_ST are both Boolean.
    ''' </summary>
    Dim VIP_ST, RF_ST As Boolean
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean
    Dim Cardname As String
    Dim SmallURL As String
    ''' <summary>
    ''' Each connection object exists from form construction but has no connection string here, so
    ''' it must be configured before Open.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader
    ''' <summary>
    ''' All five names are String, following the same rule that one As clause types the whole list.
    ''' </summary>
    Dim LogTime, LogDay, bYYMMDD As String
    Dim eYYMMDD, UseBan As String
    Dim Unpri, Unpoint, Unrate As Double
    Dim Tickprinter As String
    Dim SelReader As Integer
    Dim DColor As New DataGridViewCellStyle
    '臨時設計區
    Dim ResData, SendData, AreaNO, Factory_NO, YYM As String
    Dim DataChecksum As Long
    Dim Workmon As String
    Dim Tickmon As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo
    Dim ViPIDSTR, newViPIDSTR, newViPIDSTR2 As String
    Dim codeB As String
    Dim LCD As Integer
    Dim LcdData As String
    Dim EaterQTY As Integer
    Dim Fun_Key As String
    ''' <summary>
    ''' Integer fields already start at 0, so these initializers only make the starting value
    ''' explicit.
    ''' </summary>
    Dim CKID As Integer = 0
    Dim IDoK As Integer = 0
    Dim cbDayTime As String
    Dim SETPORT As Integer '設備代碼(用於集點系統)
    Dim DIG As Integer '電子寫值
    Dim User1 As String
    Dim Limitqty As Double '發票額度
    Dim Sname As String
    Dim Useday As Integer
    Dim Loseqty As Integer
    Dim cbPrinter As String
    ''' <summary>
    ''' VB array bounds are inclusive, so bDataOut(256) holds 257 bytes, indices 0 to 256.
    ''' </summary>
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String '資料
    ''' <summary>
    ''' Eater_NO(4) has five elements, indices 0 to 4.
    ''' </summary>
    Dim Eater_NO(4) As Integer
    Dim Result As MsgBoxResult
    Dim newticket As Integer
    Dim debticket As Integer
    Dim YY, MM, DD As String
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim _pcscReader As PcscReader
    Dim CardRD As Boolean
    Dim ProCard As Boolean
    Dim _cardPolling As CardPolling
    Dim cbReader As String


    ''' <summary>
    ''' These handles and status values are Public Int64, so other classes holding a reference to
    ''' this form can read or set them.
    ''' </summary>
    Public retCode As Int64
    Public hContext As Int64
    Public hCard As Int64
    Public Protocol As Int64
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' The bounds 0 To 262 give SendBuff and RecvBuff 263 bytes each. SendLen and RecvLen must stay
    ''' within that size.
    ''' </summary>
    Public SendBuff(0 To 262) As Byte
    Public RecvBuff(0 To 262) As Byte
    ''' <summary>
    ''' Every name in this list and the next is Integer, and dwState and dwActProtocol are Int64.
    ''' </summary>
    Public SendLen, RecvLen, nBytesRet, reqType, Aprotocol As Integer
    Public dwProtocol, cbPciLength As Integer
    Public dwState, dwActProtocol As Int64
    ''' <summary>
    ''' currentChipType begins as UNKNOWN, so code that branches on the chip type sees that value
    ''' until something assigns another.
    ''' </summary>
    Dim currentChipType As Mifare_Change_Key.CHIP_TYPE = Mifare_Change_Key.CHIP_TYPE.UNKNOWN
    Dim acr1281UC1 As Mifare_Change_Key.Acr1281UC1
    Dim mifareClassic As MifareClassic

    ''' <summary>
    ''' currentSector and currentSectorTrailer are both Byte, limiting them to 0 through 255.
    ''' </summary>
    Dim currentSector, currentSectorTrailer As Byte


End Class
