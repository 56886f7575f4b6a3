' Holds the declarations behind a Windows Forms form: a designer-managed component container, a
' label, and many fields for HTTP data, ODBC and OleDb database access, PC/SC card reading and
' Mifare chip handling. The only logic here is Dispose, which releases the component container
' before passing the call to the base form. Fields declared with Dim at class level are Private,
' and each stays Nothing, zero or False until other code assigns it.
Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class urlsmall
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even when disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' skipped; components is Nothing if the designer never created a container.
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
    ''' WithEvents lets Handles clauses bind to this label's events.
    ''' </summary>
    Friend WithEvents scanqrc As System.Windows.Forms.Label

    ''' <summary>
    ''' In Visual Basic each untyped name takes the next As type, so PostData, Txt_Str and
    ''' JSONString are all String, while HttpClient is Object and bound late.
    ''' </summary>
    Dim HttpClient As Object, PostData, Txt_Str, JSONString As String, URL As String
    Dim Rec_Data, HostURL, UserName, SmallURL As String
    Private ReaderReady As Boolean
    Private PressSTOP As Integer, promoX As Integer, Xused As Integer
    Private Storeno_IC As Long, BranchNO As String

    Private Note As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim or assignment.
    ''' </summary>
    Private B_Note() As String
    Private Data_Note As String, Data_Dig As Integer, tmpStr As String
    Private rBonus As Boolean
    Dim rnd As Object
    Private RunNote As String
    Private DayDirectory As String
    Private ADVok As Integer
    Private Tickprinter As String
    Private ICcomport As Integer
    Private yesHoliday As Boolean
    Private Booth As String
    Private FunPlayStr As String
    Private WinGiftStr As String
    Private PCOINStr As String
    Private MDBStr As String
    Private FunCardStr As String
    Private OpertorKind As String
    Private SQL As String, AreaStr As String
    Private vbQUITE As Boolean
    Private Token_port As Integer
    Private RM As ResourceManager
    Private CI As System.Globalization.CultureInfo
    Private Result As MsgBoxResult
    Private FunConn As Odbc.OdbcConnection
    Private FunConnCom As Odbc.OdbcCommand

    Private rs As Odbc.OdbcDataReader
    Private rs1 As Odbc.OdbcDataReader
    Private rs2 As Odbc.OdbcDataReader
    Private UseRFCard As Boolean
    Private WinConn As Odbc.OdbcConnection
    Private WinConnCom As Odbc.OdbcCommand
    Private Winrs As Odbc.OdbcDataReader
    Private Pcrs As Odbc.OdbcDataReader
    Private FunCardCon As Odbc.OdbcConnection
    Private FunCardConCom As Odbc.OdbcCommand
    Private FunCardRs As Odbc.OdbcDataReader
    Private pConn As Odbc.OdbcConnection
    Private pConnCom As Odbc.OdbcCommand
    Private MDBConn As OleDb.OleDbConnection
    Private MDBCom As OleDb.OleDbCommand
    Private Mrs As OleDb.OleDbDataReader
    ''' <summary>
    ''' Both LogTime and LogDay take the trailing String type.
    ''' </summary>
    Private LogTime, LogDay As String
    Private hubqty As Integer, Checksum As Long
    Private myerror As Exception
    Private Unpri As Double, Unpoint As Double, Unrate As Double

    Private btuArray() As System.Windows.Forms.Button
    Private vbFP As Font, vbHead As Font
    Private Promo_No As String, FunQTY() As String, s1 As Size
    Private lastset As Integer, WeekPass As Integer, i As Integer
    Private Lastkind As String
    Private RF_ST As Boolean, ViPIDSTR As String, DataChecksum As Double, SelKind As Integer
    Private ResData, newViPIDSTR, newViPIDSTR2 As String
    Private xKindno As String
    Private DColor As DataGridViewCellStyle
    Dim sReaderList As String, ReaderCount As Integer, sReaderGroup As String
    Private RFcbReader As String, codeB As String
    Private _pcscReader As PcscReader
    Private CardRD As Boolean, ProCard As Boolean
    Private _cardPolling As CardPolling
    Private cbReader As String
    Private Start_cardIn As Boolean
    ''' <summary>
    ''' All four names share the trailing Long, which in Visual Basic is 64-bit.
    ''' </summary>
    Public retCode, hContext, hCard, Protocol As Long
    Public connActive, autoDet As Boolean
    ''' <summary>
    ''' Both buffers are Byte arrays and are Nothing until allocated.
    ''' </summary>
    Public SendBuff, RecvBuff As Byte()
    Public SendLen, RecvLen, nBytesRet, reqType, Aprotocol, dwProtocol, cbPciLength As Integer
    Public dwState, dwActProtocol As Long

    Private currentChipType As Mifare_Change_Key.CHIP_TYPE
    Private acr1281UC1 As Mifare_Change_Key.Acr1281UC1
    Private mifareClassic As MifareClassic
    ''' <summary>
    ''' Byte limits the stored sector number to 0 through 255.
    ''' </summary>
    Private currentSector As Byte
    Private currentSectorTrailer As Byte

End Class
