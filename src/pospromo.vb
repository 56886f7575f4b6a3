' Declares the form's Dispose override and the instance fields that the form's handlers and
' routines share. These fields cover ODBC and OLE DB connections with their commands and readers,
' working strings and numbers, flags, button arrays, and smart-card reader handles and buffers.
' Nothing is initialised here, so strings and arrays start as Nothing, numbers as zero and flags
' as False until some routine assigns them.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Threading
Imports SrcardReaderNet
Imports EZWeb
Imports QRCoder
Imports System.Threading.Thread
Imports SRdCardLib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Form disposal still runs even if releasing the designer
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True) and only when a
            ' designer container exists; during finalization other managed objects may already
            ' have been collected.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Dim HttpClient
    Dim PostData As String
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
    Dim VIP_ST As Boolean
    Dim RF_ST As Boolean
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean
    Dim BItem As String
    Dim RemTimes As Integer
    ''' <summary>
    ''' Each data source below keeps its own connection, command and reader, so an open reader stays
    ''' tied to the connection that produced it and must be closed before that connection runs
    ''' another query.
    ''' </summary>
    Dim WinConn As OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    Dim pConn As OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    Dim MDBConn As OleDbConnection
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
    Private DColor As DataGridViewCellStyle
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
    Dim bDataOut As Byte()
    Dim Chksum As Integer
    Dim Buf As String
    Dim Eater_NO As Integer()
    Dim LCD As Integer
    Dim LcdData As String
    Dim Picpath As String
    Dim ReadCardOnly As Integer
    Dim Cardname As String
    Dim Newday As String
    Dim tempStr As String
    Dim Tcost As Double
    ''' <summary>
    ''' The single As clause gives all three names the String type.
    ''' </summary>
    Dim YY, MM, DD As String
    ''' <summary>
    ''' Like HttpClient above, this field has no As clause, so it is typed Object and every member
    ''' access on it is late bound.
    ''' </summary>
    Dim rnd
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    Dim Result As MsgBoxResult
    Private Bonus As System.Windows.Forms.Button()
    Private Custmer As System.Windows.Forms.Button()
    Private Promo As System.Windows.Forms.Button()
    Private vbFP As Font
    Private vbHead As Font
    Private Promo_No As String
    Private s1 As Size
    Private lastset As Integer
    Private WeekPass As Integer
    Private i As Integer
    Private sReaderList As String
    Private ReaderCount As Integer
    Dim sReaderGroup As String
    Private _pcscReader As PcscReader
    Dim CardRD As Boolean
    Dim ProCard As Boolean
    Private _cardPolling As CardPolling
    Dim cbReader As String
    ''' <summary>
    ''' One As clause covers the whole list, so all four names are 64-bit Long values rather than
    ''' Integer.
    ''' </summary>
    Public retCode, hContext, hCard, Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
    Public SendBuff() As Byte
    Public RecvBuff() As Byte
    ''' <summary>
    ''' Every name in this list shares the Integer type from the one As clause, as do the names on
    ''' the next line.
    ''' </summary>
    Public SendLen, RecvLen, nBytesRet, reqType, Aprotocol As Integer
    Public dwProtocol, cbPciLength As Integer
    Public dwState, dwActProtocol As Long
    Private currentChipType As Mifare_Change_Key.CHIP_TYPE
    Private acr1281UC1 As Mifare_Change_Key.Acr1281UC1
    Private mifareClassic As MifareClassic
    ''' <summary>
    ''' Both sector fields are Bytes, so they can only hold values from 0 to 255.
    ''' </summary>
    Private currentSector As Byte
    Private currentSectorTrailer As Byte
End Class
