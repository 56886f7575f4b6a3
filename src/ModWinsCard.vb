Imports System.Runtime.InteropServices

#Region "SCARD_IO_REQUEST"
''' <summary>
''' Define the structure of I/O Request in PC/SC. If new protocols are added in the future, more 
''' space will be allocated following the fixed length area.
''' </summary>
''' <remarks></remarks>
<StructLayout(LayoutKind.Sequential)> _
Public Structure SCARD_IO_REQUEST
    ''' <summary>
    ''' Protocol 
    ''' </summary>
    Public dwProtocol As Integer
    ''' <summary>
    ''' protocol control information (PCI) length
    ''' </summary>
    Public cbPciLength As Integer
End Structure
#End Region
    
#Region "SCARD_READERSTATE"
''' <summary>
''' Define the structure of Reader State
''' </summary>
''' <remarks></remarks>
<StructLayout(LayoutKind.Sequential)> _
Public Structure SCARD_READERSTATE
    ''' <summary>
    ''' Reader's name
    ''' </summary>
    Public RdrName As String
    ''' <summary>
    ''' User data
    ''' </summary>
    Public UserData As IntPtr
    ''' <summary>
    ''' Current State
    ''' </summary>
    Public RdrCurrState As Integer
    ''' <summary>
    ''' Current state (extended way)
    ''' </summary>
    Public RdrEventState As Integer
    ''' <summary>
    ''' ATR Length
    ''' </summary>
    Public ATRLength As Integer
    ''' <summary>
    '''  The ATR 
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=37)> _
    Public ATRValue() As Byte
End Structure
#End Region

''' <summary>
''' winscard.dll (PC/SC) entry points and constants used by setsystem and the card classes.
''' Handles and lengths are 32-bit Integers, as in the structures above.
''' </summary>
Public Module ModWinsCard
    Public Const SCARD_S_SUCCESS As Integer = 0
    Public Const SCARD_E_TIMEOUT As Integer = &H8010000A
    Public Const SCARD_SCOPE_USER As Integer = 0
    Public Const SCARD_SHARE_SHARED As Integer = 2
    Public Const SCARD_PROTOCOL_T0 As Integer = 1
    Public Const SCARD_PROTOCOL_T1 As Integer = 2
    Public Const SCARD_LEAVE_CARD As Integer = 0
    Public Const SCARD_STATE_UNAWARE As Integer = 0
    Public Const SCARD_STATE_CHANGED As Integer = &H2
    Public Const SCARD_STATE_PRESENT As Integer = &H20

    Public Declare Function SCardEstablishContext Lib "winscard.dll" (ByVal dwScope As Integer, ByVal pvReserved1 As Integer, ByVal pvReserved2 As Integer, ByRef phContext As Integer) As Integer
    Public Declare Function SCardReleaseContext Lib "winscard.dll" (ByVal hContext As Integer) As Integer
    ' ByVal String in a Declare is passed by reference, so the NUL-separated list comes back in mszReaders.
    Public Declare Ansi Function SCardListReaders Lib "winscard.dll" Alias "SCardListReadersA" (ByVal hContext As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal mszGroups As String, ByVal mszReaders As String, ByRef pcchReaders As Integer) As Integer
    Public Declare Ansi Function SCardGetStatusChange Lib "winscard.dll" Alias "SCardGetStatusChangeA" (ByVal hContext As Integer, ByVal dwTimeout As Integer, ByRef rgReaderState As SCARD_READERSTATE, ByVal cReaders As Integer) As Integer
    Public Declare Ansi Function SCardConnect Lib "winscard.dll" Alias "SCardConnectA" (ByVal hContext As Integer, ByVal szReader As String, ByVal dwShareMode As Integer, ByVal dwPreferredProtocols As Integer, ByRef phCard As Integer, ByRef pdwActiveProtocol As Integer) As Integer
    Public Declare Function SCardTransmit Lib "winscard.dll" (ByVal hCard As Integer, ByRef pioSendPci As SCARD_IO_REQUEST, ByVal pbSendBuffer() As Byte, ByVal cbSendLength As Integer, ByVal pioRecvPci As IntPtr, ByVal pbRecvBuffer() As Byte, ByRef pcbRecvLength As Integer) As Integer
    Public Declare Function SCardDisconnect Lib "winscard.dll" (ByVal hCard As Integer, ByVal dwDisposition As Integer) As Integer
End Module
