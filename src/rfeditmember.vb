' Holds the designer half of a Windows Forms form: the controls the rest of the class reaches,
' plus the shared state its other code works with. That state falls into groups. There are handles
' and byte buffers for PC/SC and Mifare card-reader work, and strings for HTTP calls. There are
' several ODBC connection/command/reader triples and one OleDb triple. The constructor only builds
' the control tree through InitializeComponent, so each field without an initializer here starts
' at its type's default. Dispose releases the designer's component container before the base form
' tears down its own resources.
Imports System.Data.Odbc

Imports System.Net.Sockets
Imports System.Xml.Serialization
Imports System.IO.Ports

Imports System.Drawing.Color
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Resources
Imports SrCardReader
Imports QRCoder
Imports SrCardReader.PcscReader
Imports SrCardReader.CardPolling

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets other code in the assembly reach these controls and lets handlers
    ''' bind to their events through Handles clauses.
    ''' </summary>
    Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Bancard_no As System.Windows.Forms.Label
    Friend WithEvents edittime As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents ch_date As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Grid3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Bcardno As System.Windows.Forms.Label
    Friend WithEvents Bmemberno As System.Windows.Forms.Label
    Friend WithEvents Bticket As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Button24 As System.Windows.Forms.Button

    ''' <summary>
    ''' The reader and polling objects start as Nothing and hold no reader until they are assigned.
    ''' </summary>
    Dim _pcscReader As PcscReader
    Private CardRD As Boolean
    Private ProCard As Boolean
    Dim catchdata As Boolean
    Private _cardPolling As CardPolling
    Dim cbReader As String
    ''' <summary>
    ''' This is the only Boolean field given an initial True; every other Boolean field here starts
    ''' False.
    ''' </summary>
    Dim Start_cardIn As Boolean = True

    ''' <summary>
    ''' These are raw PC/SC context, card and status values shared between calls; declared as Long,
    ''' they are 64-bit in VB.NET.
    ''' </summary>
    Public retCode As Long
    Public hContext As Long
    Public hCard As Long
    Public Protocol As Long
    Public connActive As Boolean
    Public autoDet As Boolean
    ''' <summary>
    ''' An upper bound of 262 gives indexes 0 through 262, so each buffer holds 263 bytes.
    ''' </summary>
    Public SendBuff(262) As Byte
    Public RecvBuff(262) As Byte
    Public SendLen, RecvLen, nBytesRet, reqType, Aprotocol, dwProtocol, cbPciLength As Integer
    Public dwState, dwActProtocol As Long

    ''' <summary>
    ''' Starts as UNKNOWN until a chip type is assigned.
    ''' </summary>
    Dim currentChipType As ALDERIX.Mifare_Change_Key.CHIP_TYPE = ALDERIX.Mifare_Change_Key.CHIP_TYPE.UNKNOWN
    Dim acr1281UC1 As ALDERIX.Mifare_Change_Key.Acr1281UC1
    Dim mifareCard As MifareClassic
    Dim currentSector As Byte
    Dim currentSectorTrailer As Byte
    '-----------------------------------------------------------
    'HTTP 呼叫使用==================
    Dim HttpClient As Object
    Dim PostData, Txt_Str, JSONString, URL, Rec_Data As String
    Dim HostURL As String
    Dim BoothNo As String
    Dim EXCOME As Boolean  '判斷是待轉點 
    Dim ToTalPoint As Long             '計算總點數
    Dim FirstVip As Boolean
    Dim SubCost As Double
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer  '儲存計算過的卡種
    Dim ResData As String
    Dim newViPIDSTR, newViPIDSTR2 As String
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB, Cardname, birthday As String   '品號、品名、生日
    Dim vbQUITE As Boolean
    Dim Result As Microsoft.VisualBasic.MsgBoxResult

    Dim UserID, LogTime, LogDay, ReIssueDate, AreaNO, OpertorKind As String
    Dim SQL As String
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader
    Dim WinGiftStr As String
    ''' <summary>
    ''' Each triple pairs its own connection with its own command and reader, so the triples can be
    ''' used independently. The connection objects exist from construction, but none holds a
    ''' connection string or an open link until one is set and opened.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim PCOINStr As String
    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader


    Dim sPCOINStr As String
    Dim sPConn As New OdbcConnection
    Dim spConnCom As OdbcCommand
    Dim sPcrs As OdbcDataReader

    Dim VIPCARDStr As String
    Dim VIPConn As New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader
    '--------------------------------------------
    '*****  MS-ACCESS ODBC 設定SQL VBS
    Dim MDBStr As String
    ''' <summary>
    ''' The same connection/command/reader pattern, but over OleDb instead of ODBC.
    ''' </summary>
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    '==========================================
    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String

    Dim NewId As String
    Dim ReEdit As Boolean

    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim IsueLogDay As String '創卡日期
    Dim Foreign As Integer
    Dim Cgift As Integer  '紅利
    Dim Cmsg As Integer   'Istudio
    Dim CheckCardno As String

    ''' <summary>
    ''' By the time this body runs, the field initializers above have already run, so the connection
    ''' objects exist before InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose runs even if disposing the
        ' container throws.
        Try
            ' When disposing is False, managed objects are left alone. The Nothing check covers a
            ' form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
