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
    Public UserData As Integer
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
