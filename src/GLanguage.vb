Module GLanguage
    ''' <summary>
    ''' Maps a one-letter language code to a resource set in the executing assembly and looks up key
    ''' b; any code but C, V or E falls back to msgtw.
    ''' </summary>
    Function GLang(ByVal Lang As String, ByVal b As String) As String
        Dim gMsg As Resources.ResourceManager
        Select Case Lang
            Case "T"
                gMsg = New Resources.ResourceManager("alderix.msgtw", Reflection.Assembly.GetExecutingAssembly())
            Case "C"
                gMsg = New Resources.ResourceManager("alderix.msgcn", Reflection.Assembly.GetExecutingAssembly())
            Case "V"
                gMsg = New Resources.ResourceManager("alderix.msgvi", Reflection.Assembly.GetExecutingAssembly())
            Case "E"
                gMsg = New Resources.ResourceManager("alderix.msgen", Reflection.Assembly.GetExecutingAssembly())
            Case Else
                gMsg = New Resources.ResourceManager("alderix.msgtw", Reflection.Assembly.GetExecutingAssembly())
        End Select
        ' GetString returns Nothing when the key is absent.
        Return gMsg.GetString(b)
    End Function

    ''' <summary>
    ''' Returns characters bLocal through eLocal, 1-based and inclusive, counted in UTF-16 code
    ''' units.
    ''' </summary>
    Function GWord(ByVal mWord As String, ByVal bLocal As Integer, ByVal eLocal As Integer) As String
        Dim ByteArray(Math.Max(256, System.Text.Encoding.Unicode.GetByteCount(mWord))) As Byte
        Dim i As Integer
        For i = 0 To 255
            ByteArray(i) = 0
        Next i
        Dim j As Integer = 0
        Dim enc As System.Text.Encoding = System.Text.Encoding.Unicode
        Dim bArray() As Byte
        bArray = enc.GetBytes(mWord)

        ' For "abcd" with bLocal 2 and eLocal 3, B is 2 and e is 5, so bytes 2 to 5 give "bc".
        Dim B As Integer = (bLocal - 1) * 2
        Dim e As Integer = eLocal * 2 - 1

        For i = B To e
            ' Bytes past the string's end are skipped, so the result comes out shorter; if bLocal
            ' exceeds eLocal, j stays 0 and the result is empty.
            If i <= enc.GetByteCount(mWord) - 1 Then
                ByteArray(j) = bArray(i)
                j = j + 1
            End If
        Next
        Return enc.GetString(ByteArray, 0, j)
    End Function
End Module
