' Stand-in for Microsoft.VisualBasic.Strings.StrConv's VbStrConv.SimplifiedChinese, which Mono does
' not implement (PlatformNotSupportedException). A module in the program's namespace comes before
' the Microsoft.VisualBasic import, so the program's unqualified StrConv calls reach this one.
' SimplifiedChinese is handed to OpenCC (Debian libopencc1.1 with libopencc-data, t2s.json);
' every other conversion goes on to Microsoft.VisualBasic.Strings.StrConv.
Public Module StrConvStandIn
    <System.Runtime.InteropServices.DllImport("libopencc.so.1.1")>
    Private Function opencc_open(configFileName As String) As System.IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("libopencc.so.1.1")>
    Private Function opencc_convert_utf8(opencc As System.IntPtr, input As Byte(), length As System.UIntPtr) As System.IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("libopencc.so.1.1")>
    Private Sub opencc_convert_utf8_free(str As System.IntPtr)
    End Sub

    Private t2s As System.IntPtr

    Public Function StrConv(str As String, Conversion As VbStrConv, Optional LocaleID As Integer = 0) As String
        If (Conversion And VbStrConv.SimplifiedChinese) = 0 Then Return Microsoft.VisualBasic.Strings.StrConv(str, Conversion, LocaleID)
        If t2s = System.IntPtr.Zero Then t2s = opencc_open("t2s.json")
        If t2s = New System.IntPtr(-1) Then Throw New System.PlatformNotSupportedException("OpenCC t2s.json could not be opened")
        Dim input = System.Text.Encoding.UTF8.GetBytes(If(str, ""))
        Dim output = opencc_convert_utf8(t2s, input, New System.UIntPtr(CUInt(input.Length)))
        Dim n = 0
        While System.Runtime.InteropServices.Marshal.ReadByte(output, n) <> 0
            n += 1
        End While
        Dim bytes(n - 1) As Byte
        System.Runtime.InteropServices.Marshal.Copy(output, bytes, 0, n)
        opencc_convert_utf8_free(output)
        Dim rest = Conversion And Not VbStrConv.SimplifiedChinese
        Dim result = System.Text.Encoding.UTF8.GetString(bytes)
        Return If(rest = VbStrConv.None, result, Microsoft.VisualBasic.Strings.StrConv(result, rest, LocaleID))
    End Function
End Module
