<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class csoposeater
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents card_no As System.Windows.Forms.TextBox
    Friend WithEvents escbutton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents member_no As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents machine As System.Windows.Forms.TextBox
    Friend WithEvents machno As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Eater1 As System.IO.Ports.SerialPort
    Friend WithEvents sbranch As System.Windows.Forms.TextBox
    Friend WithEvents InsrtMSG As System.Windows.Forms.Label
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
    Friend WithEvents Eater3 As System.IO.Ports.SerialPort
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents isudate As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents memberno As System.Windows.Forms.TextBox
    Friend WithEvents brano As System.Windows.Forms.TextBox
    Friend WithEvents kindclass As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents funhead As System.Windows.Forms.Label
    Friend WithEvents vticket As System.Windows.Forms.TextBox
    Friend WithEvents f6button As System.Windows.Forms.Button
    Friend WithEvents f8button As System.Windows.Forms.Button
    Friend WithEvents Eater2 As System.IO.Ports.SerialPort
    Friend WithEvents fungroup As System.Windows.Forms.GroupBox
    Friend WithEvents f4button As System.Windows.Forms.Button
    Friend WithEvents f5button As System.Windows.Forms.Button
    Friend WithEvents f3button As System.Windows.Forms.Button
    Friend WithEvents f2button As System.Windows.Forms.Button
    Friend WithEvents f1button As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents QrCode As System.Windows.Forms.TextBox
    Friend WithEvents Eater4 As System.IO.Ports.SerialPort
    Friend WithEvents Reader As System.IO.Ports.SerialPort
    Friend WithEvents Msg As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents eaterno As System.Windows.Forms.Label
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents sPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents escgroup As System.Windows.Forms.GroupBox

    Private HttpClient As Object
    Private PostData As String
    Private Txt_Str As String
    Private JSONString As String
    Private URL As String
    Private Rec_Data As String
    Private HostURL As String
    Private BoothNo As String
    Private EXCOME As Boolean
    Private Cardkind As String
    Private FunPlayStr As String
    Private WinGiftStr As String
    Private PCOINStr As String
    Private MDBStr As String
    Private FunCardStr As String
    Private OpertorKind As String
    Private SQL As String
    Private AreaStr As String
    Private vbQUITE As Boolean
    Private Token_port As Integer
    Private rs As System.Data.Odbc.OdbcDataReader
    Private rs1 As System.Data.Odbc.OdbcDataReader
    Private rs2 As System.Data.Odbc.OdbcDataReader
    Private VIP_ST As Boolean
    Private RF_ST As Boolean
    Private IC_Port As Integer
    Private PressSTOP As Boolean
    Private ReaderReady As Boolean
    Private Cardname As String
    Private SmallURL As String
    Private WinConn As New System.Data.Odbc.OdbcConnection
    Private WinConnCom As System.Data.Odbc.OdbcCommand
    Private Winrs As System.Data.Odbc.OdbcDataReader
    Private FunCardCon As New System.Data.Odbc.OdbcConnection
    Private FunCardConCom As System.Data.Odbc.OdbcCommand
    Private FunCardRs As System.Data.Odbc.OdbcDataReader
    Private pConn As New System.Data.Odbc.OdbcConnection
    Private pConnCom As System.Data.Odbc.OdbcCommand
    Private Pcrs As System.Data.Odbc.OdbcDataReader
    Private MDBConn As New System.Data.OleDb.OleDbConnection
    Private MDBCom As System.Data.OleDb.OleDbCommand
    Private Mrs As System.Data.OleDb.OleDbDataReader
    Private LogTime As String
    Private LogDay As String
    Private bYYMMDD As String
    Private eYYMMDD As String
    Private UseBan As String
    Private Unpri As Double
    Private Unpoint As Double
    Private Unrate As Double
    Private Tickprinter As String
    Private SelReader As Integer
    Private DColor As New System.Windows.Forms.DataGridViewCellStyle
    Private ResData As String
    Private SendData As String
    Private AreaNO As String
    Private Factory_NO As String
    Private YYM As String
    Private DataChecksum As Long
    Private Workmon As String
    Private Tickmon As String
    Private RM As System.Resources.ResourceManager
    Private CI As System.Globalization.CultureInfo
    Private ViPIDSTR As String
    Private newViPIDSTR As String
    Private newViPIDSTR2 As String
    Private codeB As String
    Private LCD As Integer
    Private LcdData As String
    Private EaterQTY As Integer
    Private Fun_Key As String
    Private CKID As Integer = 0
    Private IDoK As Integer = 0
    Private cbDayTime As String
    Private SETPORT As Integer
    Private DIG As Integer
    Private User1 As String
    Private Limitqty As Double
    Private Sname As String
    Private Useday As Integer
    Private Loseqty As Integer
    Private cbPrinter As String
    Private bDataOut(256) As Byte
    Private Chksum As Integer
    Private Buf As String
    Private Eater_NO(4) As Integer
    Private Result As MsgBoxResult
    Private newticket As Integer
    Private debticket As Integer
    Private YY As String
    Private MM As String
    Private DD As String
    Private sReaderList As String
    Private ReaderCount As Integer
    Private sReaderGroup As String
    Private _pcscReader As PcscReader
    Private CardRD As Boolean
    Private ProCard As Boolean
    Private _cardPolling As CardPolling
    Private cbReader As String
    Public retCode As Long
    Public hContext As Long
    Public hCard As Long
    Public Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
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
    Private currentChipType As Global.ALDERIX.Mifare_Change_Key.CHIP_TYPE = Global.ALDERIX.Mifare_Change_Key.CHIP_TYPE.UNKNOWN
    Private acr1281UC1 As Global.ALDERIX.Mifare_Change_Key.Acr1281UC1
    Private mifareClassic As MifareClassic
    Private currentSector As Byte
    Private currentSectorTrailer As Byte

End Class
