Imports System.Runtime.InteropServices

''' <summary>
''' Define the structure of APDU (Application Protocol Data Unit) used between the interface 
''' device and the integrated circuit card in command/response form.
''' </summary>
''' <remarks></remarks>
<StructLayout(LayoutKind.Sequential)> _
Public Structure APDURec
    ''' <summary>
    ''' Header bytes in ISO 7816 order: class, instruction, P1, P2, then length P3.
    ''' </summary>
    Public bCLA As Byte
    Public bINS As Byte
    Public bP1 As Byte
    Public bP2 As Byte
    Public bP3 As Byte

    ''' <summary>
    ''' Marshalled as a fixed 256-byte inline array, so the structure size never changes.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)> _
    Public Data As Byte()
    ' SW1 SW2 Byte
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> _
    Public SW As Byte()
    ' If TRUE this is not the card response but the other typed by the user
    Public IsSend As Boolean

End Structure
