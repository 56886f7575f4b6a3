' Holds the state of a Windows Forms form: a Dispose override that releases the designer's
' component container, and fields for HTTP request text, ODBC and OLE DB database access,
' card-reader and MIFARE key-change objects, and display settings. Nothing here assigns these
' fields, so each starts as Nothing, zero or False until other form code sets it. Database fields
' come in connection, command and reader groups, and the card fields pair byte buffers with
' separate length counters.
Imports System
Imports System.IO.Ports
Imports System.String
Imports System.Globalization
Imports ALDERIX.SCard
Imports System.Runtime.InteropServices
Imports ALDERIX.Mifare_Change_Key
Imports ALDERIX.Classstu_memberpromo

#Region "Imports"

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class memberpromo
    Inherits System.Windows.Forms.Form

    'Form beschreibt Dispose, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws, so the
        ' base form always releases its window resources.
        Try
            ' Managed components are released only when disposing is True; a finalizer call passes
            ' False and must not touch other managed objects, and components may be Nothing if the
            ' designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

    Private HttpClient As Object
    Private PostData As String
    Private Txt_Str As String
    Private JSONString As String
    Private URL As String
    Private Rec_Data As String
    Private HostURL As String
    Private BoothNo As String
    Private EXCOME As Boolean
    Private ToTalPoint As Long
    Private FirstVip As Boolean
    Private SubCost As Double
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
    ''' <summary>
    ''' These readers are held as fields, so each stays open across calls until closed; while a
    ''' reader is open, its connection cannot run another command.
    ''' </summary>
    Private rs As System.Data.Odbc.OdbcDataReader
    Private rs1 As System.Data.Odbc.OdbcDataReader
    Private rs2 As System.Data.Odbc.OdbcDataReader
    Private VIP_ST As Boolean
    Private RF_ST As Boolean
    Private IC_Port As Integer
    Private PressSTOP As Boolean
    Private ReaderReady As Boolean
    Private BItem As String
    Private RemTimes As Integer
    ''' <summary>
    ''' Each connection has its own command and reader field, so separate connections can have
    ''' readers open at the same time.
    ''' </summary>
    Private WinConn As System.Data.Odbc.OdbcConnection
    Private WinConnCom As System.Data.Odbc.OdbcCommand
    Private Winrs As System.Data.Odbc.OdbcDataReader
    Private FunCardCon As System.Data.Odbc.OdbcConnection
    Private FunCardConCom As System.Data.Odbc.OdbcCommand
    Private FunCardRs As System.Data.Odbc.OdbcDataReader
    Private pConn As System.Data.Odbc.OdbcConnection
    Private pConnCom As System.Data.Odbc.OdbcCommand
    Private Pcrs As System.Data.Odbc.OdbcDataReader
    ''' <summary>
    ''' This connection uses OLE DB rather than ODBC, so it needs OleDb command and reader types.
    ''' </summary>
    Private MDBConn As System.Data.OleDb.OleDbConnection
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
    Private DColor As System.Windows.Forms.DataGridViewCellStyle
    Private ResData As String
    Private SendData As String
    Private AreaNO As String
    Private Factory_NO As String
    Private YYM As String
    Private DataChecksum As Long
    Private Workmon As String
    Private Tickmon As String
    Private Loseqty As Integer
    Private UseDay As Integer
    Private RM As System.Resources.ResourceManager
    Private CI As System.Globalization.CultureInfo
    Private ViPIDSTR As String
    Private newViPIDSTR As String
    Private newViPIDSTR2 As String
    Private codeB As String
    ''' <summary>
    ''' Starts as Nothing and must be allocated before any element is indexed.
    ''' </summary>
    Private bDataOut As Byte()
    Private Chksum As Integer
    Private Buf As String
    Private Eater_NO As Integer()
    Private LCD As Integer
    Private LcdData As String
    Private Picpath As String
    Private ReadCardOnly As Integer
    Private Cardname As String
    Private Newday As String
    Private tempStr As String
    Private Tcost As Double
    Private YY As String
    Private MM As String
    Private DD As String
    Private rnd As Object
    Private Tpaperin As Integer
    Private Bpaperin As Integer
    Private Result As MsgBoxResult
    ''' <summary>
    ''' These button arrays start as Nothing and must be created and sized before use.
    ''' </summary>
    Private Bonus As System.Windows.Forms.Button()
    Private Custmer As System.Windows.Forms.Button()
    Private Promo As System.Windows.Forms.Button()
    Private vbFP As System.Drawing.Font
    Private vbHead As System.Drawing.Font
    Private Promo_No As String
    Private s1 As System.Drawing.Size
    Private lastset As Integer
    Private WeekPass As Integer
    Private i As Integer
    Private sReaderList As String
    Private ReaderCount As Integer
    Private sReaderGroup As String
    Private _pcscReader As PcscReader
    Private CardRD As Boolean
    Private ProCard As Boolean
    Private _cardPolling As CardPolling
    Private cbReader As String
    ''' <summary>
    ''' Public, so code outside the form can read and change these values directly.
    ''' </summary>
    Public retCode As Long
    Public hContext As Long
    Public hCard As Long
    Public Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' These arrays start as Nothing; SendLen and RecvLen are kept separately and are not updated
    ''' when an array is resized.
    ''' </summary>
    Public SendBuff As Byte()
    Public RecvBuff As Byte()
    Public SendLen As Integer
    Public RecvLen As Integer
    Public nBytesRet As Integer
    Public reqType As Integer
    Public Aprotocol As Integer
    Public dwProtocol As Integer
    Public cbPciLength As Integer
    Public dwState As Long
    Public dwActProtocol As Long
    ''' <summary>
    ''' An enum field starts at its zero value until a chip type is assigned.
    ''' </summary>
    Private currentChipType As ALDERIX.Mifare_Change_Key.CHIP_TYPE
    Private acr1281UC1 As ALDERIX.Mifare_Change_Key.Acr1281UC1
    Private mifareClassic As MifareClassic
    ''' <summary>
    ''' Byte fields hold 0 to 255, and larger values overflow on conversion.
    ''' </summary>
    Private currentSector As Byte
    Private currentSectorTrailer As Byte
End Class
