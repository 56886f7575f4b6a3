Imports System.Diagnostics
Imports System.Drawing.Printing
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Data.Odbc
Imports System.Convert
Imports System.Threading
Imports System.IO.Directory
Imports System.IO.Path
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Net.Sockets
Imports EzApi.EzUtils
Imports EzApi.EzReader
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class combocard
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only HttpClient is Object; every name after it up to the next As is a String.
    ''' </summary>
    Dim HttpClient As Object, PostData, Txt_Str, JSONString, URL, Rec_Data As String
    ''' <summary>
    ''' Each of these fields lives as long as the form. Until code assigns them, Strings are
    ''' Nothing, Booleans are False and numbers are 0, so string code must allow for Nothing.
    ''' </summary>
    Dim HostURL As String
    Dim BoothNo As String
    Dim EXCOME As Boolean
    ''' <summary>
    ''' Long is a 64-bit integer, so the total can go past the 32-bit Integer limit of 2,147,483,647
    ''' without overflowing.
    ''' </summary>
    Dim ToTalPoint As Long
    Dim FirstVip As Boolean
    ''' <summary>
    ''' Double is binary floating point, so a value such as 0.1 is held inexactly and sums of such
    ''' costs can drift in their last digits.
    ''' </summary>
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
    ''' All three readers share the single OdbcDataReader type.
    ''' </summary>
    Dim rs, rs1, rs2 As OdbcDataReader
    ''' <summary>
    ''' Both names are Boolean, because a trailing As applies to every name listed before it in the
    ''' same group.
    ''' </summary>
    Dim VIP_ST, RF_ST As Boolean
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean
    Dim OldCardname As String
    Dim RF_only As Boolean
    ''' <summary>
    ''' WinConn is created empty with the form and needs a ConnectionString before Open. It pairs
    ''' with the command and reader fields after it, and FunCardCon and pConn follow the same
    ''' connection, command and reader pattern.
    ''' </summary>
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim FunCardCon As New Odbc.OdbcConnection
    Dim FunCardConCom As Odbc.OdbcCommand
    Dim FunCardRs As Odbc.OdbcDataReader
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader
    ''' <summary>
    ''' MDBConn goes through OLE DB rather than ODBC, so its command and reader are OleDb types and
    ''' cannot be used with the ODBC connections above.
    ''' </summary>
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    ''' <summary>
    ''' Both names are Strings, and so are bYYMMDD and eYYMMDD on the next line.
    ''' </summary>
    Dim LogTime, LogDay As String
    Dim bYYMMDD, eYYMMDD As String
    ''' <summary>
    ''' UseBan is a String, while Unpri, Unpoint and Unrate are Doubles.
    ''' </summary>
    Dim UseBan As String, Unpri, Unpoint, Unrate As Double
    Dim Tickprinter As String
    Dim SelReader As Integer
    ''' <summary>
    ''' The style is created once per form. InitializeComponent adds no DataGridView, so the style
    ''' takes effect only where code assigns it.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle

    '***** アクションプログラム１使用　********
    Dim ResData, SendData, AreaNO, Factory_NO, YYM As String
    Dim DataChecksum As Long
    Dim Workmon, Tickmon As String
    ''' <summary>
    ''' Both names are 32-bit Integers.
    ''' </summary>
    Dim Loseqty, UseDay As Integer

    ''' <summary>
    ''' RM starts as Nothing until code assigns it. InitializeComponent uses its own local
    ''' ComponentResourceManager for control text and layout, not RM or CI.
    ''' </summary>
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    '******開啟讀卡機.M1卡機都適用..
    Dim ViPIDSTR, newViPIDSTR, newViPIDSTR2 As String
    Dim codeB As String
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 257 bytes, indexes 0 to 256.
    ''' </summary>
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    ''' <summary>
    ''' Five entries, indexes 0 to 4.
    ''' </summary>
    Dim Eater_NO(4) As Integer
    Dim LCD As Integer
    Dim LcdData As String
    Dim Picpath As String
    Dim ReadCardOnly As Integer
    ''' <summary>
    ''' All three names are Strings.
    ''' </summary>
    Dim Cardname, Newday, tempStr As String
    Dim Tcost As Double
    ''' <summary>
    ''' The date parts are held as text, so comparisons between them go character by character, and
    ''' "9" sorts after "10".
    ''' </summary>
    Dim YY, MM, DD As String
    ''' <summary>
    ''' Fields get no type inference, so rnd is typed Object and calls on it are late bound.
    ''' </summary>
    Dim rnd = New Random()
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    ''' <summary>
    ''' Result defaults to 0, which matches no MsgBoxResult member (OK is 1), so it reads as no
    ''' answer until MsgBox sets it.
    ''' </summary>
    Dim Result As Microsoft.VisualBasic.MsgBoxResult
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    ''' <summary>
    ''' This field is Nothing until code assigns it, and so is _cardPolling below.
    ''' </summary>
    Dim _pcscReader As PcscReader
    Dim CardRD, ProCard As Boolean
    Dim _cardPolling As CardPolling
    Dim cbReader As String
    ''' <summary>
    ''' These Long fields are 64-bit, while the Integer fields below are 32-bit. Assigning a Long
    ''' outside the Integer range to one of them throws OverflowException. They are Public, so code
    ''' outside the form can change them.
    ''' </summary>
    Public retCode As Long
    Public hContext As Long
    Public hCard As Long
    Public Protocol As Long
    ''' <summary>
    ''' Both names start as False.
    ''' </summary>
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' Like RecvBuff below, this holds 263 bytes, indexes 0 to 262.
    ''' </summary>
    Public SendBuff(262) As Byte
    Public RecvBuff(262) As Byte
    ''' <summary>
    ''' All five names are Integer.
    ''' </summary>
    Public SendLen, RecvLen, nBytesRet, reqType, Aprotocol As Integer
    Public dwProtocol As Integer
    Public cbPciLength As Integer
    ''' <summary>
    ''' Both names are Long, unlike dwProtocol above.
    ''' </summary>
    Public dwState, dwActProtocol As Long
    ' 現在のチップタイプ
    Private currentChipType As Mifare_Change_Key.CHIP_TYPE = Mifare_Change_Key.CHIP_TYPE.UNKNOWN
    ' インスタンスの作成
    Private acr1281UC1 As Mifare_Change_Key.Acr1281UC1
    ' インスタンスの作成
    Private mifareClassic As MifareClassic
    ' 現在読み込んだ添え字
    Private currentSector As Byte
    ''' <summary>
    ''' A Byte holds 0 to 255 and starts at 0, so assigning 256 or more to it throws
    ''' OverflowException.
    ''' </summary>
    Private currentSectorTrailer As Byte

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control field; until it does, every
    ''' WithEvents field below is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' MyBase.Dispose sits in Finally so the base form still releases its handle even if
        ' disposing a component throws.
        Try
            ' Components are disposed only on the disposing path, not from a finalizer. The
            ' container holds the Reader serial port and the Pollreader timer, so this closes the
            ' port and stops the timer together with the form.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(combocard))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.InsrtMSG = New System.Windows.Forms.Label()
        Me.etotal = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.epoint = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ecredit = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.eticket = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.card_no = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.member_no = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.sbranch = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.memberno = New System.Windows.Forms.TextBox()
        Me.isudate = New System.Windows.Forms.TextBox()
        Me.brano = New System.Windows.Forms.TextBox()
        Me.kindclass = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Flag = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.newtick = New System.Windows.Forms.TextBox()
        Me.addtick = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.total = New System.Windows.Forms.TextBox()
        Me.point = New System.Windows.Forms.TextBox()
        Me.credit = New System.Windows.Forms.TextBox()
        Me.kindno = New System.Windows.Forms.TextBox()
        Me.level = New System.Windows.Forms.TextBox()
        Me.storeno = New System.Windows.Forms.TextBox()
        Me.cardno = New System.Windows.Forms.TextBox()
        Me.ticket = New System.Windows.Forms.TextBox()
        Me.redate = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Reader = New System.IO.Ports.SerialPort(Me.components)
        Me.Pollreader = New System.Windows.Forms.Timer(Me.components)
        Me.Msg = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.group1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.InsrtMSG)
        Me.Panel2.Controls.Add(Me.etotal)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.epoint)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.ecredit)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.eticket)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.group1)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Name = "Panel2"
        '
        'InsrtMSG
        '
        resources.ApplyResources(Me.InsrtMSG, "InsrtMSG")
        Me.InsrtMSG.BackColor = System.Drawing.Color.Blue
        Me.InsrtMSG.ForeColor = System.Drawing.Color.White
        Me.InsrtMSG.Name = "InsrtMSG"
        '
        'etotal
        '
        resources.ApplyResources(Me.etotal, "etotal")
        Me.etotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.etotal.Name = "etotal"
        Me.etotal.ReadOnly = True
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'epoint
        '
        resources.ApplyResources(Me.epoint, "epoint")
        Me.epoint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.epoint.Name = "epoint"
        Me.epoint.ReadOnly = True
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'ecredit
        '
        resources.ApplyResources(Me.ecredit, "ecredit")
        Me.ecredit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ecredit.Name = "ecredit"
        Me.ecredit.ReadOnly = True
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'eticket
        '
        resources.ApplyResources(Me.eticket, "eticket")
        Me.eticket.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.eticket.Name = "eticket"
        Me.eticket.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'group1
        '
        resources.ApplyResources(Me.group1, "group1")
        Me.group1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.group1.Controls.Add(Me.card_no)
        Me.group1.Controls.Add(Me.Label15)
        Me.group1.Controls.Add(Me.member_no)
        Me.group1.Controls.Add(Me.Label20)
        Me.group1.Controls.Add(Me.sbranch)
        Me.group1.Controls.Add(Me.Label2)
        Me.group1.Controls.Add(Me.memberno)
        Me.group1.Controls.Add(Me.isudate)
        Me.group1.Controls.Add(Me.brano)
        Me.group1.Controls.Add(Me.kindclass)
        Me.group1.Controls.Add(Me.Label14)
        Me.group1.Controls.Add(Me.Label13)
        Me.group1.Controls.Add(Me.Label12)
        Me.group1.Controls.Add(Me.Label11)
        Me.group1.Name = "group1"
        Me.group1.TabStop = False
        '
        'card_no
        '
        resources.ApplyResources(Me.card_no, "card_no")
        Me.card_no.Name = "card_no"
        Me.card_no.ReadOnly = True
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'member_no
        '
        resources.ApplyResources(Me.member_no, "member_no")
        Me.member_no.Name = "member_no"
        Me.member_no.ReadOnly = True
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'sbranch
        '
        resources.ApplyResources(Me.sbranch, "sbranch")
        Me.sbranch.Name = "sbranch"
        Me.sbranch.ReadOnly = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'memberno
        '
        resources.ApplyResources(Me.memberno, "memberno")
        Me.memberno.Name = "memberno"
        Me.memberno.ReadOnly = True
        '
        'isudate
        '
        resources.ApplyResources(Me.isudate, "isudate")
        Me.isudate.Name = "isudate"
        Me.isudate.ReadOnly = True
        '
        'brano
        '
        resources.ApplyResources(Me.brano, "brano")
        Me.brano.Name = "brano"
        Me.brano.ReadOnly = True
        '
        'kindclass
        '
        resources.ApplyResources(Me.kindclass, "kindclass")
        Me.kindclass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.kindclass.Name = "kindclass"
        Me.kindclass.ReadOnly = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Flag)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.newtick)
        Me.GroupBox1.Controls.Add(Me.addtick)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.total)
        Me.GroupBox1.Controls.Add(Me.point)
        Me.GroupBox1.Controls.Add(Me.credit)
        Me.GroupBox1.Controls.Add(Me.kindno)
        Me.GroupBox1.Controls.Add(Me.level)
        Me.GroupBox1.Controls.Add(Me.storeno)
        Me.GroupBox1.Controls.Add(Me.cardno)
        Me.GroupBox1.Controls.Add(Me.ticket)
        Me.GroupBox1.Controls.Add(Me.redate)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Flag
        '
        resources.ApplyResources(Me.Flag, "Flag")
        Me.Flag.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Flag.Name = "Flag"
        Me.Flag.ReadOnly = True
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'newtick
        '
        resources.ApplyResources(Me.newtick, "newtick")
        Me.newtick.BackColor = System.Drawing.Color.Blue
        Me.newtick.ForeColor = System.Drawing.Color.White
        Me.newtick.Name = "newtick"
        Me.newtick.ReadOnly = True
        '
        'addtick
        '
        resources.ApplyResources(Me.addtick, "addtick")
        Me.addtick.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.addtick.Name = "addtick"
        Me.addtick.ReadOnly = True
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'total
        '
        resources.ApplyResources(Me.total, "total")
        Me.total.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.total.Name = "total"
        Me.total.ReadOnly = True
        '
        'point
        '
        resources.ApplyResources(Me.point, "point")
        Me.point.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.point.Name = "point"
        Me.point.ReadOnly = True
        '
        'credit
        '
        resources.ApplyResources(Me.credit, "credit")
        Me.credit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.credit.Name = "credit"
        Me.credit.ReadOnly = True
        '
        'kindno
        '
        resources.ApplyResources(Me.kindno, "kindno")
        Me.kindno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.kindno.Name = "kindno"
        Me.kindno.ReadOnly = True
        '
        'level
        '
        resources.ApplyResources(Me.level, "level")
        Me.level.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.level.Name = "level"
        Me.level.ReadOnly = True
        '
        'storeno
        '
        resources.ApplyResources(Me.storeno, "storeno")
        Me.storeno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.storeno.Name = "storeno"
        Me.storeno.ReadOnly = True
        '
        'cardno
        '
        resources.ApplyResources(Me.cardno, "cardno")
        Me.cardno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cardno.Name = "cardno"
        Me.cardno.ReadOnly = True
        '
        'ticket
        '
        resources.ApplyResources(Me.ticket, "ticket")
        Me.ticket.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ticket.Name = "ticket"
        Me.ticket.ReadOnly = True
        '
        'redate
        '
        resources.ApplyResources(Me.redate, "redate")
        Me.redate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.redate.Name = "redate"
        Me.redate.ReadOnly = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.BackColor = System.Drawing.Color.Red
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button8
        '
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button8.ForeColor = System.Drawing.Color.Black
        Me.Button8.Name = "Button8"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Pollreader
        '
        Me.Pollreader.Interval = 300
        '
        'Msg
        '
        resources.ApplyResources(Me.Msg, "Msg")
        Me.Msg.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Msg.ForeColor = System.Drawing.Color.White
        Me.Msg.Name = "Msg"
        '
        'combocard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "combocard"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Handles clauses bind to these WithEvents fields. Assigning a new object to one moves its
    ''' handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' group1 and GroupBox1 are separate controls, and both sit inside Panel2. InitializeComponent
    ''' puts card_no, member_no, sbranch, memberno, isudate, brano and kindclass in group1, and Flag
    ''' through redate in GroupBox1.
    ''' </summary>
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' ReadOnly only blocks typing. Code can still set Text, so these boxes show values that the
    ''' program fills in.
    ''' </summary>
    Friend WithEvents card_no As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents member_no As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents sbranch As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' memberno and member_no are two separate boxes in group1. Likewise cardno in GroupBox1 is a
    ''' different box from card_no in group1, so editing the wrong one changes a different field on
    ''' screen.
    ''' </summary>
    Friend WithEvents memberno As System.Windows.Forms.TextBox
    Friend WithEvents isudate As System.Windows.Forms.TextBox
    Friend WithEvents brano As System.Windows.Forms.TextBox
    Friend WithEvents kindclass As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Flag As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the only box in GroupBox1 with white text on blue. The other text boxes there have a
    ''' pale yellow background.
    ''' </summary>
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
    ''' <summary>
    ''' Button2, Button5 and Button8 sit in GroupBox3. InitializeComponent wires no Click handlers,
    ''' so any action on them comes from Handles clauses on these fields.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    ''' <summary>
    ''' It is created inside Me.components, so it is disposed with the form. No port name or baud
    ''' rate is set here.
    ''' </summary>
    Friend WithEvents Reader As System.IO.Ports.SerialPort
    ''' <summary>
    ''' InitializeComponent sets only its 300 ms interval. A Windows Forms timer starts disabled,
    ''' and its Tick runs on the UI thread, so a slow reader call inside Tick freezes the window.
    ''' </summary>
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    ''' <summary>
    ''' InsrtMSG sits in Panel2. Msg is added straight to the form before the others, which puts it
    ''' at the front of the z-order, above GroupBox3 and Panel2 where they overlap.
    ''' </summary>
    Friend WithEvents InsrtMSG As System.Windows.Forms.Label
    Friend WithEvents Msg As System.Windows.Forms.Label
    ''' <summary>
    ''' epoint, ecredit, eticket and etotal sit in Panel2 outside both group boxes. They are
    ''' read-only and share the pale yellow background of GroupBox1's boxes.
    ''' </summary>
    Friend WithEvents epoint As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ecredit As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents eticket As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents etotal As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Like every label here, this one gets its text from the resource file through ApplyResources,
    ''' so changing the text means editing the resources, not this code.
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
End Class
