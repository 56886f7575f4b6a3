''' <summary>
''' Helpers that move data between hexadecimal text, comma-separated lists of decimal byte values,
''' binary digit strings and character codes, plus a routine that talks to a card reader over a
''' serial port. ICreader_DATA takes a comma list of byte values, frames it with a leading 2 and a
''' checksum, and writes it. It then collects the reply as another comma list, using TimeDelay for
''' the waits. It reads status fields back out of that list through SelData, HexDec and BinDec.
''' DecByte and HexSTR produce the same comma-list format from hex text, IPDOT picks fields from
''' dotted text, and GetScardErrMsg turns PC/SC return codes into messages.
''' </summary>
Module Pcoin_Data


    ''' <summary>
    ''' Concatenates a with itself g times, so g of 0 or less gives an empty string; DecByte uses it
    ''' to build zero padding.
    ''' </summary>
    Public Function FillChar(ByVal g As Integer, ByVal a As String)

        Dim Out As String = ""
        For i As Integer = 1 To g
            Out = Out + a
        Next

        Return Out

    End Function

    ''' <summary>
    ''' Reads a as hex text and returns g bytes as a comma list of decimal values, last byte first.
    ''' Example: g=2, a="102" is padded to "0102", pair "01" gives 1, then pair "02" gives 2 and
    ''' goes in front, so the result is "2,1". g must be at least 1, because otherwise Out stays
    ''' empty and Left$ is asked for a length of -1.
    ''' </summary>
    Public Function DecByte(ByVal g As Integer, ByVal a As String)
        Dim L As Integer, Code As Long = 0, Num As Integer, Out As String = ""
        'g 為資料長度
        'a 為資料內容
        If Len(a) Mod 2 <> 0 Then
            a = "0" + a


        End If
        ' Left-pads with zeros and keeps the rightmost 2*g digits, so longer input loses its
        ' leading digits.
        a = Right(FillChar(2 * g, "0") + a, 2 * g)

        For L = 1 To Len(a)
            Select Case UCase(Mid$(a, L, 1))
                Case "A"
                    Num = 10
                Case "B"
                    Num = 11
                Case "C"
                    Num = 12
                Case "D"
                    Num = 13
                Case "E"
                    Num = 14
                Case "F"
                    Num = 15
                Case Else
                    ' Characters outside 0-9 and A-F count as 0 through Val.
                    Num = Val(Mid$(a, L, 1))
            End Select
            ' Odd positions hold the high digit times 16, and even positions complete the byte,
            ' which is prepended to Out.
            If L Mod 2 = 0 Then
                Code = Code + (Num * 1)
                Out = Trim(Str(Code)) + "," + Out
                Code = 0
            Else
                Code = Code + (Num * 16)
            End If
        Next L
        DecByte = Left$(Out, Len(Out) - 1)

    End Function
    ''' <summary>
    ''' Converts each two-digit group with DecByte(1, ...) and joins them in input order, so "0A1F"
    ''' gives "10,31". An odd last digit is taken as a single low digit.
    ''' </summary>
    Public Function HexSTR(ByVal Send_Dat As String) As String
        Dim Count As Integer = 0
        Dim ReturnData As String = ""
        For i As Integer = 1 To Len(Send_Dat) Step 2
            ReturnData = ReturnData & DecByte(1, Mid(Send_Dat, i, 2)) & ","


        Next
        ' Drops the trailing comma; Send_Dat must not be empty, or Mid gets a length of -1.
        ReturnData = Mid(ReturnData, 1, Len(ReturnData) - 1)
        Return ReturnData
    End Function


    ''' <summary>
    ''' Writes the decimal character code of each trimmed character back to back, reads that digit
    ''' string with Val and reduces it mod 65535. Example: "AB" gives "6566", which stays 6566; a
    ''' blank string gives 0.
    ''' </summary>
    Public Function Store_Num(ByVal a As String)
        Dim O As String = "", L As Integer
        a = Trim(a)
        For L = 1 To Len(a)
            O = O + Trim(Str(Asc(Mid(a, L, 1))))
        Next L
        Store_Num = Val(O) Mod 65535
    End Function

    ''' <summary>
    ''' Builds the binary digits of a non-negative value by repeated halving, prepending each
    ''' remainder. Example: 6 gives remainders 0 then 1 with Temp ending at 1, so the result is
    ''' "110"; 0 gives "0".
    ''' </summary>
    Public Function BinDec(ByVal a As Long)
        Dim Num As Integer, BinStr As String = "", Temp As Long = a
        Do Until Int(Temp / 2) < 1
            Num = Temp Mod 2
            BinStr = Trim(Str(Num)) + BinStr
            Temp = Int(Temp / 2)
        Loop
        BinStr = Trim(Str(Temp Mod 2)) + BinStr
        BinDec = BinStr
    End Function

    ''' <summary>
    ''' Sums each hex digit times 16 to the power of its place from the right. Example: "1F" is 1*16
    ''' + 15 = 31. The leading zero added to odd input does not change the value.
    ''' </summary>
    Public Function HexDec(ByVal a As String)

        Dim L As Integer, Code As Long = 0, Num As Integer

        If Len(a) Mod 2 <> 0 Then
            a = "0" + a
        End If
        For L = 1 To Len(a)
            Select Case UCase(Mid$(a, L, 1))
                Case "A"
                    Num = 10
                Case "B"
                    Num = 11
                Case "C"
                    Num = 12
                Case "D"
                    Num = 13
                Case "E"
                    Num = 14
                Case "F"
                    Num = 15
                Case Else
                    Num = Val(Mid$(a, L, 1))
            End Select
            Code = Code + (Num * (16 ^ (Len(a) - L)))
        Next L
        HexDec = Code

    End Function

    ''' <summary>
    ''' Picks Count fields from a comma list, starting at field start, and renders them by stype: A
    ''' as the raw text, C as the character with that code, H as two-digit hex in reverse order, HC
    ''' as two-digit hex in order, and D as decimal values joined by commas.
    ''' </summary>
    Public Function SelData(ByVal stype As String, ByVal inbyte As String, ByVal start As Integer, ByVal Count As Integer)
        Dim k As Integer, Temp As String = "", i As Integer, Out As String = ""
        Dim OutByte As Integer, T As Integer = 0, DataIsOK As Integer = 0
        If Len(inbyte) < 1 Then
            SelData = ""
            Exit Function
        Else
            i = 1
            ' For start of 2 or more, leaves i on the comma that precedes field start, so reading
            ' begins after it.
            For k = 1 To start - 1
                i = InStr(i + 1, inbyte, ",")
            Next k
            ' A comma closes the field gathered in Temp; other characters are added to it.
            For k = i + 1 To Len(inbyte)
                If Mid$(inbyte, k, 1) = "," Then
                    OutByte = Val(Temp)
                    Select Case stype
                        Case "A"
                            Out = Out + Temp
                        Case "C"
                            Out = Out + Chr(OutByte)
                        Case "H"
                            ' Prepending reverses the order, so "1,2" with Count 2 gives "0201"
                            ' here, while HC gives "0102".
                            Out = Right("00" + Hex(OutByte), 2) + Out
                        Case "HC"
                            Out = Out + Right("00" + Hex(OutByte), 2)
                        Case "D"
                            Out = Out & OutByte & ","
                    End Select
                    Temp = ""
                    T = T + 1
                Else
                    Temp = Temp + Mid$(inbyte, k, 1)
                End If
                If T = Count Then Exit For
            Next k
            ' Reaching the end of the text means the last field had no comma after it, so it is
            ' rendered here; an early exit after Count fields skips this.
            If k > Len(inbyte) Then
                Select Case stype
                    Case "A"
                        Out = Out + Temp
                    Case "C"
                        Out = Out + Chr(Val(Temp))
                    Case "H"
                        Out = Right("00" + Hex(Val(Temp)), 2) + Out
                    Case "HC"
                        Out = Out + Right("00" + Hex(Val(Temp)), 2)
                    Case "D"
                        Out = Out + Temp

                End Select

            End If
        End If

        SelData = Out

    End Function
    ''' <summary>
    ''' Selects fields from dot-separated text, such as an IPv4 address, in the same way SelData
    ''' does for commas, but only for stype A, C and H.
    ''' </summary>
    Public Function IPDOT(ByVal stype As String, ByVal inbyte As String, ByVal start As Integer, ByVal Count As Integer)
        Dim k As Integer, Temp As String = "", i As Integer, Out As String = ""
        Dim OutByte As Integer, T As Integer = 0, DataIsOK As Integer = 0
        If Len(inbyte) < 1 Then
            IPDOT = ""
            Exit Function
        Else

            If start = 1 Then
                For k = 1 To Len(inbyte)

                    If Mid$(inbyte, k, 1) = "." Then
                        GoTo LABEL2
                    Else
                        Out = Out + Mid$(inbyte, k, 1)
                    End If
                Next
LABEL2:
                IPDOT = Out

            Else

                i = 1
                For k = 1 To start - 1
                    i = InStr(i + 1, inbyte, ".")
                Next k
                For k = i + 1 To Len(inbyte)
                    If Mid$(inbyte, k, 1) = "." Then
                        OutByte = Val(Temp)
                        Select Case stype
                            Case "A"
                                Out = Out + Temp
                            Case "C"
                                Out = Out + Chr(OutByte)
                            Case "H"
                                Out = Right("00" + Hex(OutByte), 2) + Out


                        End Select
                        Temp = ""
                        T = T + 1
                    Else
                        Temp = Temp + Mid$(inbyte, k, 1)
                    End If
                    If T = Count Then Exit For
                Next k
                ' Handles the last field, which has no dot after it; start 4 on the same address
                ' gives "5" here.
                If k > Len(inbyte) Then
                    Select Case stype
                        Case "A"
                            Out = Out + Temp
                        Case "C"
                            Out = Out + Chr(Val(Temp))
                        Case "H"
                            Out = Right("00" + Hex(Val(Temp)), 2) + Out

                    End Select

                End If

                IPDOT = Out
            End If
        End If

    End Function

    ''' <summary>
    ''' Joins the decimal codes of the first d-1 characters of a and then the code of its last
    ''' character. When d equals Len(a), every character is covered, so "AB" with d=2 gives "65,66".
    ''' </summary>
    Public Function Mem_Data(ByVal d As Integer, ByVal a As String)
        Dim Temp As String = ""
        If d - 1 > 0 Then
            For L As Integer = 1 To d - 1
                Temp = Temp & Asc(Mid(a, L, 1)) & ","
            Next
        End If
        Temp = Temp & Asc(Right(a, 1))
        Mem_Data = Temp
    End Function

    ''' <summary>
    ''' Maps a PC/SC return code to its text, with 0 meaning success and any unlisted code giving
    ''' "?". Literals such as &amp;H80100002 fit in 32 bits, so VB reads them as negative Integer
    ''' values that compare directly with ReturnCode.
    ''' </summary>
    Public Function GetScardErrMsg(ByVal ReturnCode As Integer) As String
        Select Case ReturnCode
            Case &H80100002
                GetScardErrMsg = "The action was canceled by an SCardCancel request."
            Case &H8010000E
                GetScardErrMsg = "The system could not dispose of the media in the requested manner."
            Case &H8010001C
                GetScardErrMsg = "The smart card does not meet minimal requirements for support."
            Case &H8010001B
                GetScardErrMsg = "The reader driver didn't produce a unique reader name."
            Case &H80100008
                GetScardErrMsg = "The data buffer for returned data is too small for the returned data."
            Case &H80100015
                GetScardErrMsg = "An ATR string obtained from the registry is not a valid ATR string."
            Case &H80100003
                GetScardErrMsg = "The supplied handle was invalid."
            Case &H80100004
                GetScardErrMsg = "One or more of the supplied parameters could not be properly interpreted."
            Case &H80100005
                GetScardErrMsg = "Registry startup information is missing or invalid."
            Case &H80100011
                GetScardErrMsg = "One or more of the supplied parameter values could not be properly interpreted."
            Case &H80100010
                GetScardErrMsg = "The reader or card is not ready to accept commands."
            Case &H80100016
                GetScardErrMsg = "An attempt was made to end a non-existent transaction."
            Case &H80100006
                GetScardErrMsg = "Not enough memory available to complete this command."
            Case &H8010001D
                GetScardErrMsg = "The smart card resource manager is not running."
            Case &H8010000C
                GetScardErrMsg = "The operation requires a smart card, but no smart card is currently in the device."
            Case &H80100019
                GetScardErrMsg = "The PCI receive buffer was too small."
            Case &H8010000F
                GetScardErrMsg = "The requested protocols are incompatible with the protocol currently in use with the card."
            Case &H80100017
                GetScardErrMsg = "The specified reader is not currently available for use."
            Case &H8010001A
                GetScardErrMsg = "The reader driver does not meet minimal requirements for support."
            Case &H8010001E
                GetScardErrMsg = "The smart card resource manager has shut down."
            Case &H8010000B
                GetScardErrMsg = "The smart card cannot be accessed because of other outstanding connections."
            Case &H80100012
                GetScardErrMsg = "The action was canceled by the system, presumably to log off or shut down."
            Case &H8010000A
                GetScardErrMsg = "The user-specified timeout value has expired."
            Case &H8010000D
                GetScardErrMsg = "The specified smart card name is not recognized."
            Case &H80100009
                GetScardErrMsg = "The specified reader name is not recognized."
            Case &H80100013
                GetScardErrMsg = "An internal communications error has been detected."
            Case &H80100001
                GetScardErrMsg = "An internal consistency check failed."
            Case &H80100014
                GetScardErrMsg = "An internal error has been detected, but the source is unknown."
            Case &H80100007
                GetScardErrMsg = "An internal consistency timer has expired."
            Case 0
                GetScardErrMsg = "No error was encountered."
            Case &H80100069
                GetScardErrMsg = "The smart card has been removed, so that further communication is not possible."
            Case &H80100068
                GetScardErrMsg = "The smart card has been reset, so any shared state information is invalid."
            Case &H80100067
                GetScardErrMsg = "Power has been removed from the smart card, so that further communication is not possible."
            Case &H80100066
                GetScardErrMsg = "The smart card is not responding to a reset."
            Case &H80100065
                GetScardErrMsg = "The reader cannot communicate with the card, due to ATR string configuration conflicts."
            Case Else
                GetScardErrMsg = "?"
        End Select
    End Function

    ''' <summary>
    ''' Sends one command and returns the reply as a comma list of decimal byte values. outbyte is a
    ''' comma list whose first value must equal the number of values it holds, because that value
    ''' sets how many bytes are written. The result is "ERROR" if the port fails or the reply says
    ''' NG, and "NULL" if under 4 bytes came back. For a command whose second value is the code of
    ''' "A", it is a four-digit bit string instead.
    ''' </summary>
    Public Function ICreader_DATA(ByVal Reader_Port As IO.Ports.SerialPort, ByVal outbyte As String)

        Dim i As Integer, CheckSum As Integer = 0, j As Integer, temp As String = "", L As Long
        Dim SendByte(30) As Byte, str As String = ""
        For i = 1 To Len(outbyte)
            If Mid(outbyte, i, 1) = "," Then
                CheckSum = CheckSum + Val(temp)
                temp = ""
            Else
                temp = temp + Mid(outbyte, i, 1)
            End If
        Next i
        ' The last value has no comma after it, so it is added once the loop ends.
        CheckSum = CheckSum + Val(temp)
        ' Example: "3,65,0" sums to 68, which is below 256 and stays 68.
        CheckSum = CheckSum Mod 256
        j = 1
        temp = ""
        ' The frame starts with 2, which is not part of the checksum; the values follow from index
        ' 1. The 31-byte buffer leaves room for at most 29 values plus the checksum.
        SendByte(0) = 2
        For i = 1 To Len(outbyte)

            If Mid(outbyte, i, 1) = "," Then
                SendByte(j) = Val(temp)
                j = j + 1
                temp = ""
            Else
                temp = temp + Mid(outbyte, i, 1)
            End If

        Next

        SendByte(j) = Val(temp)
        ' The checksum follows the last value.
        SendByte(j + 1) = CheckSum
        Dim Vcht As String = ""
        Try
            ' Writes indices 0 through SendByte(1)+1. For "3,65,0" that is the 5 bytes
            ' 2,3,65,0,68, ending on the checksum.
            Reader_Port.Write(SendByte, 0, SendByte(1) + 2)

            ' Each round waits and then takes whatever has arrived, for at most 256 rounds.
            For i = 1 To 256

                Select Case Chr(SendByte(2))
                    Case "I"
                        TimeDelay(600)
                    Case "D"
                        TimeDelay(600)
                    Case "R"
                        TimeDelay(400)
                    Case "F"
                        TimeDelay(400)
                    Case "J"
                        TimeDelay(200)
                    Case "E"
                        TimeDelay(100)
                    Case "B"

                        TimeDelay(40)

                    Case Else
                        TimeDelay(40)
                End Select

                If Reader_Port.BytesToRead > 0 Then

                    Dim Inbuff(Reader_Port.BytesToRead - 1) As Byte

                    ' L keeps the size of the whole reply read so far. It stays 0
                    ' if nothing arrived.
                    Dim n As Integer = Reader_Port.Read(Inbuff, 0, Inbuff.Length)
                    If n = 0 Then
                        Exit For
                    End If
                    L = L + n
                    For Each a In Inbuff

                        Vcht = Vcht + a.ToString + ","
                    Next
                Else
                    ' An empty buffer after a wait is taken as the end of the reply.
                    Exit For
                End If
            Next
            ICreader_DATA = Vcht


        Catch ex As Exception
            ' Any port error shows a message box and returns "ERROR" before the reply checks run.
            MsgBox("傳輸有誤", MsgBoxStyle.OkOnly, ex.Message)
            Return "ERROR"
        End Try


        ' A reply shorter than 4 bytes is reported to the user and returned as "NULL".
        If L = 0 Or L < 4 Then

            MsgBox("電源已關閉或已強制取消 ....", MsgBoxStyle.OkOnly, "無法連接讀卡機")
            Vcht = "NULL"
        Else
            ' Drops the trailing comma added after each received byte.
            Vcht = Left(Vcht, Len(Vcht) - 1)
            Dim COMM As String, ANS_Err As String, Str_err As String, SS As Long
            ' The command character is read from outbyte again, giving the same value that chose
            ' the delay.
            If SelData("C", outbyte, 2, 1) = "A" Then

                ' Turns the third reply byte into bits and keeps the last four digits. Example:
                ' byte 9 gives "09", then 9, then "1001", so the first digit is 1.
                Str_err = Right("0000" + BinDec(HexDec(SelData("H", Vcht, 3, 1))), 4)
                Vcht = Str_err
                ' The first digit is the bit worth 8 and brings up the cleaning message; the
                ' second, worth 4, brings up the command error. The last two digits cause no
                ' action.
                Select Case Mid(Str_err, 1, 1)
                    Case "0"
                    Case "1"
                        MsgBox("卡片讀寫錯誤請先清潔讀卡機...", MsgBoxStyle.OkOnly, "Error")
                End Select
                Select Case Mid(Str_err, 2, 1)
                    Case "0"
                    Case "1"
                        MsgBox("指令有誤", MsgBoxStyle.OkOnly, "Program Error")
                End Select
                Select Case Mid(Str_err, 3, 1)
                    Case "0"
                    Case "1"
                End Select
                Select Case Mid(Str_err, 4, 1)
                    Case "0"
                    Case "1"
                End Select

            ElseIf Trim(SelData("C", Vcht, 3, 2)) = "NG" Then
                ' Reached when the reply's third and fourth values, read as characters and
                ' trimmed, spell NG.
                Vcht = "ERROR"
            End If


        End If
        Return Vcht


    End Function


    ''' <summary>
    ''' Waits DT milliseconds while calling Application.DoEvents, so other UI event handlers can run
    ''' during the wait. It always returns 0.
    ''' </summary>
    Public Function TimeDelay(ByVal DT As Long) As Integer
        Dim ReadTime As Integer = Environment.TickCount
        Do While True
            Application.DoEvents()
            ' A negative elapsed time resets the start, and the full wait then restarts from that
            ' moment.
            If Environment.TickCount - ReadTime < 0 Then
                ReadTime = Environment.TickCount
            End If
            If Environment.TickCount - ReadTime >= DT Then
                Exit Do
            End If
        Loop
        Return 0
    End Function

End Module
