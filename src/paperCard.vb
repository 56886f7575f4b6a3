' Holds the state of a Windows Forms window that brings together card readers, databases and a
' printed-card grid. Controls are declared WithEvents, so handlers can attach to them with Handles
' clauses. Each database link is a connection created empty at construction, paired with a command
' and a reader: three use ODBC and one uses OLE DB. A serial port, two timers, PC/SC handles with
' fixed byte buffers, and Mifare helper objects sit beside them as shared instance state. The
' constructor must run first to build the controls, and Dispose releases them at the end.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Diagnostics
Imports System.Convert
Imports System.Runtime.InteropServices
Imports SCARDHANDLE = System.Int32
Imports DWORD = System.Int32
Imports SCARD_PROTOCOL = System.Int32
Imports LPCTSTR = System.String
Imports SCARDCONTEXT = System.Int32
Imports EZUSB
Imports IniFile
Imports INFCON
Imports System.Globalization
Imports QRCoder
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class papercard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed container
            ' is left alone. A form built with no components leaves the field as Nothing, which
            ' the null check skips.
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
    ''' WithEvents fields can be targets of Handles clauses, and reassigning one moves its event
    ''' wiring to the new instance.
    ''' </summary>
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents paperno As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Paper_total As System.Windows.Forms.Label
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents card_no As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents member_no As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents brano As System.Windows.Forms.TextBox
    Friend WithEvents memberno As System.Windows.Forms.TextBox
    Friend WithEvents sbranch As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents isudate As System.Windows.Forms.TextBox
    Friend WithEvents kindclass As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents labe2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents newtick As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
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
    Friend WithEvents InsrtMSG As System.Windows.Forms.Label
    Friend WithEvents Msg As System.Windows.Forms.Label
    ''' <summary>
    ''' The serial port and the two timers are declared here next to the controls, so handlers for
    ''' them can run on the form.
    ''' </summary>
    Friend WithEvents Reader As System.IO.Ports.SerialPort
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    Friend WithEvents Flag As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Because this is typed as Object, calls on it are resolved at run time through late binding,
    ''' and no member is checked at compile time.
    ''' </summary>
    Dim HttpClient As Object
    Dim PostData As String

    Dim KeyOk As Boolean
    Dim LocalUser As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim HostURL As String
    Dim BoothNo As String

    Dim EXCOME As Boolean                           '判斷是否啟動強制刷卡
    Dim ToTalPoint As Long
    Dim FirstVip As Boolean
    Dim SubCost As Double  '消費金額
    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean
    Dim Token_port As Integer  ' HDY3233 專用
    ''' <summary>
    ''' In VB.NET a single As clause after a comma list applies to every name, so rs, rs1 and rs2
    ''' are all OdbcDataReader.
    ''' </summary>
    Dim rs, rs1, rs2 As OdbcDataReader                 '驅動讀卡機及查詢資料庫
    ''' <summary>
    ''' Boolean fields already default to False, so this initializer only makes the starting state
    ''' explicit.
    ''' </summary>
    Dim Rfnewcard As Boolean = False
    Dim VIP_ST As Boolean          ' 儲值計算用
    Dim RF_ST As Boolean           ' 扣款成功與否
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean        ' 退幣時按鍵停止
    Dim ReaderReady As Boolean
    Dim autoeaterok As Integer      ' 啟動自動通吃功能

    ''' <summary>
    ''' The connection is created here without a connection string, so ConnectionString has to be
    ''' set before Open is called on it.
    ''' </summary>
    Dim WinConn As New OdbcConnection              '遊藝卡資料庫聯結
    Dim WinConnCom As OdbcCommand                  '遊藝卡管理資料庫
    Dim Winrs As OdbcDataReader                    '遊藝卡資料庫

    Dim FunCardCon As New OdbcConnection      ' 個人遊藝卡使用資料
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader


    Dim pConn As New OdbcConnection               '	遊戲幣資料庫聯結
    Dim pConnCom As OdbcCommand                   '遊戲幣管理資料庫
    Dim Pcrs As OdbcDataReader                     '遊戲幣資料庫

    ''' <summary>
    ''' This OLE DB connection, command and reader form a separate path from the ODBC ones above,
    ''' and each has its own reader type.
    ''' </summary>
    Dim MDBConn As New OleDbConnection         '	月票資料庫聯結
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    Dim LogTime As String
    Dim LogDay As String
    Dim bYYMMDD As String   '遊藝卡起始期限
    Dim eYYMMDD As String   '遊藝卡終止期限
    Dim UseBan As String    '次數種類
    Dim Unpri As Double     '使用金額單價
    Dim Unpoint As Double   ' 使用點數單價
    Dim Unrate As Double    '轉換點數比例
    Dim Tickprinter As String
    Dim SelReader As Integer
    ''' <summary>
    ''' A single style object is created once with the form so that it can be reused for any number
    ''' of grid cells.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle
    Dim ResData As String
    Dim SendData As String
    Dim AreaNO As String
    Dim Factory_NO As String
    Dim YYM As String
    Dim DataChecksum As Long
    Dim Workmon As String  '記錄上級耗用記錄
    Dim Tickmon As String
    Dim Loseqty As Integer
    Dim UseDay As Integer
    Private RM As System.Resources.ResourceManager
    Private CI As CultureInfo

    Dim ViPIDSTR As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim codeB As String
    ''' <summary>
    ''' VB array bounds are upper indices, so bDataOut(256) holds 257 bytes numbered 0 to 256.
    ''' </summary>
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    ''' <summary>
    ''' Eater_NO(4) has five slots, indices 0 to 4.
    ''' </summary>
    Dim Eater_NO(4) As Integer

    Dim LCD As Integer
    Dim LcdData As String
    Dim Picpath As String
    Dim ReadCardOnly As Integer ' 只讀卡
    Dim Cardname As String     '紙面卡名稱
    Dim Newday As String          ' 開卡後期限
    Dim tempStr As String
    Dim Tcost As Double
    ''' <summary>
    ''' YY, MM and DD all become String through the shared As clause.
    ''' </summary>
    Dim YY, MM, DD As String
    ''' <summary>
    ''' The Random object is stored as Object, so calls such as Next on it are late-bound.
    ''' </summary>
    Dim rnd As Object = New Random()
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    Dim Result As MsgBoxResult
    Dim newticket, debticket As Integer
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Private _pcscReader As PcscReader
    Dim CardRD As Boolean
    Dim ProCard As Boolean
    Private _cardPolling As CardPolling

    Dim cbReader As String
    ''' <summary>
    ''' These Public fields are visible to any code that holds a reference to the form. Long is
    ''' 64-bit in VB.NET, while the Integer fields below are 32-bit.
    ''' </summary>
    Public retCode As Long                     ' Return Code
    Public hContext As Long                    ' Context Handle
    Public hCard As Long                       ' Connection Handle
    Public Protocol As Long                    ' Active Protocol
    Public connActive As Boolean                    ' Connection To Reader Active/Inactive
    Public autoDet As Boolean                       ' Autodetect Card Type
    ''' <summary>
    ''' SendBuff(262) and RecvBuff(262) each hold 263 bytes, indices 0 to 262.
    ''' </summary>
    Public SendBuff(262) As Byte      ' Send Buffer
    Public RecvBuff(262) As Byte      ' Receive Buffer
    ''' <summary>
    ''' The single As Integer applies to all four names on this line.
    ''' </summary>
    Public SendLen, RecvLen, nBytesRet, reqType As Integer  ' Length Variables
    Public Aprotocol As Integer
    Public dwProtocol, cbPciLength As Integer
    Public dwState, dwActProtocol As Long

    ''' <summary>
    ''' The chip type starts as UNKNOWN until some other code assigns it.
    ''' </summary>
    Private currentChipType As ALDERIX.Mifare_Change_Key.CHIP_TYPE = ALDERIX.Mifare_Change_Key.CHIP_TYPE.UNKNOWN
    Private acr1281UC1 As ALDERIX.Mifare_Change_Key.Acr1281UC1

    Private mifareClassic As MifareClassic

    Private currentSector As Byte
    Private currentSectorTrailer As Byte

    ''' <summary>
    ''' The constructor calls InitializeComponent before anything else, so the controls exist before
    ''' any other member of the form uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
