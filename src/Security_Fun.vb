Imports System.Security.Cryptography
Imports System.Text

Module Security_Fun
    ''' <summary>
    ''' AES256加密
    ''' </summary>
    ''' <param name="source"></param>
    ''' <param name="myKey"></param>
    ''' <param name="myIV"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EncryptAES256(ByVal source As String, ByVal myKey As String, ByVal myIV As String) As String
        ' The key and IV are the raw UTF-8 bytes of the given strings, so the key must encode to
        ' 16, 24 or 32 bytes and the IV to 16 bytes, or the setters throw. For example, a
        ' 32-character ASCII key gives a 256-bit key.
        Dim rijndale As RijndaelManaged = New RijndaelManaged
        rijndale.Key = Encoding.UTF8.GetBytes(myKey)
        rijndale.IV = Encoding.UTF8.GetBytes(myIV)
        rijndale.Mode = CipherMode.CBC
        rijndale.Padding = PaddingMode.PKCS7
        Dim encrypt As ICryptoTransform = rijndale.CreateEncryptor
        Dim sourcebytes As Byte() = Encoding.UTF8.GetBytes(source)
        ' TransformFinalBlock encrypts the whole input in one call and adds PKCS7 padding. A
        ' 5-byte input therefore yields one 16-byte block, which becomes 24 Base64 characters.
        Dim encrypted As Byte() = encrypt.TransformFinalBlock(sourcebytes, 0, sourcebytes.Length)
        Return Convert.ToBase64String(encrypted)
    End Function
    ''' <summary>
    ''' DES加密
    ''' </summary>
    ''' <param name="SourceStr"></param>
    ''' <param name="myKey"></param>
    ''' <param name="myIV"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EncryptDes(ByVal SourceStr As String, ByVal myKey As String, ByVal myIV As String) As String
        Try
            Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()

            ' DES keys and IVs are 8 bytes. The key is cut or padded by characters, so "abc"
            ' becomes "abcDDDDD". Only ASCII text then encodes to exactly 8 bytes.
            Dim iKeyLen As Integer = des.Key.Length
            If myKey.Length > iKeyLen Then
                myKey = myKey.Substring(0, iKeyLen)
            ElseIf myKey.Length < iKeyLen Then
                myKey = myKey.PadRight(iKeyLen, "D"c)
            End If

            ' The IV uses the same fitting, padded with "T" instead of "D". DecryptDes must apply
            ' the same rules so that both sides derive identical bytes.
            iKeyLen = des.IV.Length
            If myIV.Length > iKeyLen Then
                myIV = myIV.Substring(0, iKeyLen)
            ElseIf myIV.Length < iKeyLen Then
                myIV = myIV.PadRight(iKeyLen, "T"c)
            End If

            Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(SourceStr)

            des.Key = Encoding.UTF8.GetBytes(myKey)
            des.IV = Encoding.UTF8.GetBytes(myIV)

            Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim cs As CryptoStream = New CryptoStream(ms, des.CreateEncryptor(), CryptoStreamMode.Write)
            ' StreamWriter writes UTF-8 without a byte order mark, so the ciphertext covers the
            ' same bytes that Encoding.UTF8 gives for the source text.
            Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(cs)
            sw.Write(SourceStr)
            sw.Flush()
            ' FlushFinalBlock pads and writes the last block. Without it, the trailing partial
            ' block would never reach the memory stream.
            cs.FlushFinalBlock()
            ms.Flush()
            ' GetBuffer can return a buffer longer than the written data, so only ms.Length bytes
            ' are encoded.
            Return Convert.ToBase64String(ms.GetBuffer(), 0, Convert.ToInt32(ms.Length))
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' DES解密
    ''' </summary>
    ''' <param name="SourceStr"></param>
    ''' <param name="myKey"></param>
    ''' <param name="myIV"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DecryptDes(ByVal SourceStr As String, ByVal myKey As String, ByVal myIV As String) As String
        Try
            Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()

            Dim iKeyLen As Integer = des.Key.Length
            If myKey.Length > iKeyLen Then
                myKey = myKey.Substring(0, iKeyLen)
            ElseIf myKey.Length < iKeyLen Then
                myKey = myKey.PadRight(iKeyLen, "D"c)
            End If

            iKeyLen = des.IV.Length
            If myIV.Length > iKeyLen Then
                myIV = myIV.Substring(0, iKeyLen)
            ElseIf myIV.Length < iKeyLen Then
                myIV = myIV.PadRight(iKeyLen, "T"c)
            End If

            des.Key = Encoding.UTF8.GetBytes(myKey)
            des.IV = Encoding.UTF8.GetBytes(myIV)

            ' The input is expected to be the Base64 text produced by EncryptDes.
            Dim inputByteArray() As Byte = Convert.FromBase64String(SourceStr)
            Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream(inputByteArray)
            Dim cs As CryptoStream = New CryptoStream(ms, des.CreateDecryptor(), CryptoStreamMode.Read)
            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(cs)
            Return sr.ReadToEnd()

        Catch
            ' Any failure here returns a single tab character instead of throwing. Such failures
            ' include malformed Base64, a key that does not encode to 8 bytes, or bad padding from
            ' a wrong key.
            Return vbTab
        End Try
    End Function
    ''' <summary>
    ''' MD5哈希
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getMd5Hash(ByVal input As String) As String
        Dim md5Hash As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
        ' Encoding.Default is the system code page on .NET Framework, so non-ASCII input may hash
        ' differently from the UTF-8 used elsewhere in this module.
        Dim bdata As Byte() = md5Hash.ComputeHash(Encoding.Default.GetBytes(input))
        Dim sb = New StringBuilder()
        For i As Integer = 0 To bdata.Length - 1
            ' "x2" writes each byte as two lowercase hex digits, so the 16-byte digest becomes 32
            ' characters.
            sb.Append(bdata(i).ToString("x2"))
        Next i
        Return sb.ToString()
    End Function

    Public Function GetSha256Hash(ByVal SourceStr As String) As String
        Try
            Dim sha256 = New SHA256CryptoServiceProvider()
            Dim bs() As Byte = sha256.ComputeHash(Encoding.UTF8.GetBytes(SourceStr))
            Dim sb = New StringBuilder()
            For i As Integer = 0 To bs.Length - 1
                ' The 32-byte digest becomes 64 lowercase hex characters.
                sb.Append(bs(i).ToString("x2"))
            Next
            Dim output = sb.ToString()
            Return output
        Catch e As Exception
            ' On any exception, such as a Nothing input, the input itself is returned unhashed.
            Return SourceStr
        End Try
    End Function
End Module
