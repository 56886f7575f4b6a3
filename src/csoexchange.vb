' Declares the state of a Windows Forms form: the grid, text boxes, labels, print document and
' button whose events it can handle, plus working fields for three ODBC connections, one OLE DB
' connection, card-reader handles and byte buffers. The constructor calls InitializeComponent
' first, the usual designer order that builds the controls before any other code on the form uses
' them. Dispose frees the component container and then always hands off to the base form. Each
' database has its own connection, command and reader fields, shared by whatever methods of the
' form use them.
Imports System.Drawing.Printing
Imports System.XML.XPath
Imports System.Runtime.InteropServices
Imports WinSCard = SrCardReader.Smartcard
Imports SrCardReader
Imports System.Data.SqlTypes
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.IO.File
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.Collections.CollectionBase
Imports System.Globalization
Imports System.Reflection.StrongNameKeyPair
Imports System.Runtime.CompilerServices
Imports QRCoder

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures the base form's cleanup still runs if disposing the container
        ' throws.
        Try
            ' disposing is False when called from a finalizer, where other managed objects must
            ' not be touched, and components stays Nothing when the designer added no
            ' container-owned components.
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
    ''' WithEvents lets methods declared with Handles on these fields receive their controls'
    ''' events, and reassigning a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents storeno As System.Windows.Forms.TextBox
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents labe2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cardno As System.Windows.Forms.TextBox
    Friend WithEvents newtick As System.Windows.Forms.TextBox
    Friend WithEvents ticket As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents redate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Printing through this document raises its PrintPage event, which a Handles method on the
    ''' form can draw into.
    ''' </summary>
    Friend WithEvents sPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents Msg As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents QrCode As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn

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
    ''' <summary>
    ''' Each of these readers keeps its connection busy until it is closed.
    ''' </summary>
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader
    Dim autoeaterok As Integer
    Dim DebTotal As Long
    ''' <summary>
    ''' Starts at 100 for each new instance of the form and keeps that value until some code assigns
    ''' it.
    ''' </summary>
    Dim exRate As Integer = 100
    Dim VIP_ST As Boolean
    Dim RF_ST As Boolean
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean
    Dim DebitOK As Boolean
    Dim cbDayTime As String
    Dim Sname As String

    ''' <summary>
    ''' Created unopened, so a connection string must be set and Open called before WinConnCom can
    ''' run against it.
    ''' </summary>
    Dim WinConn As New Odbc.OdbcConnection    '第二台資料庫
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader

    Dim FunCardCon As New Odbc.OdbcConnection    '第三台資料庫
    Dim FunCardConCom As Odbc.OdbcCommand
    Dim FunCardRs As Odbc.OdbcDataReader

    Dim pConn As New Odbc.OdbcConnection        '控制台資料庫
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader

    ''' <summary>
    ''' This connection uses OLE DB rather than ODBC, so only the OleDb command and reader declared
    ''' with it can work with it.
    ''' </summary>
    Dim MDBConn As New OleDb.OleDbConnection    '第四台資料庫
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader

    Dim LogTime As String
    Dim LogDay As String

    Dim bYYMMDD As String          '交易開始日期
    Dim eYYMMDD As String          '交易截止日期

    Dim UseBan As String            '禮品編號
    Dim Unpri As Double             '一般會員票價
    Dim Unpoint As Double           '一般會員點數
    Dim Unrate As Double            '一般換票率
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

    Dim RM As Resources.ResourceManager    '參考目前專案內的資源檔
    Dim CI As CultureInfo                  '參考目前環境中的語系設定

    Dim ViPIDSTR As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim codeB As String

    ''' <summary>
    ''' An upper bound of 256 gives 257 bytes, indices 0 to 256.
    ''' </summary>
    Dim bDataOut(256) As Byte       'Buffer  若是 key A  則  bDataOut(0) =  &H60  若是 key B  則  bDataOut(0) =  &H61
    Dim Chksum As Integer           '檢查碼
    Dim Buf As String               '回傳資料
    ''' <summary>
    ''' An upper bound of 4 gives five entries, indices 0 to 4.
    ''' </summary>
    Dim Eater_NO(4) As Integer      '每條票根機的號碼
    Dim LCD As Integer              ' 顯示 LCD
    Dim LcdData As String
    Dim Picpath As String           '調用的圖片
    Dim ReadCardOnly As Integer     '是否為唯讀卡片 與 要取消點數機制的卡片
    Dim Cardname As String          '卡別
    Dim Newday As String         '過期日
    Dim tempStr As String
    Dim Tcost As Double
    Dim YY As String
    Dim MM As String
    Dim DD As String
    ''' <summary>
    ''' Typed as Object, so calls such as rnd.Next are late-bound at run time, which needs Option
    ''' Strict Off to compile.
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
    ''' <summary>
    ''' VB.NET applies the trailing As Long to every name in the list, so all four are 64-bit.
    ''' </summary>
    Public retCode, hContext, hCard, Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' Both buffers have upper bound 262, giving 263 bytes each, and every name after them in the
    ''' list is an Integer.
    ''' </summary>
    Public SendBuff(262) As Byte, RecvBuff(262) As Byte, SendLen, RecvLen, nBytesRet, reqType, Aprotocol, dwProtocol, cbPciLength As Integer
    Public dwState, dwActProtocol As Long

    ''' <summary>
    ''' Starts as UNKNOWN, so code that checks the chip type sees no known chip until something
    ''' assigns this field.
    ''' </summary>
    Private currentChipType As Mifare_Change_Key.CHIP_TYPE = Mifare_Change_Key.CHIP_TYPE.UNKNOWN    '目前晶片類型
    Private acr1281UC1 As Mifare_Change_Key.Acr1281UC1
    Private mifareClassic As MifareClassic
    ''' <summary>
    ''' Both values are Byte, so a sector or trailer number is limited to 0 through 255.
    ''' </summary>
    Private currentSector, currentSectorTrailer As Byte    '目前磁區編號與該磁區控管區編號
End Class
