' Drives a serial-port card reader and fills a ComboBox from a null-separated string list.
' IcOpenReader opens the shared Reader port at 9600 baud, 8 data bits, no parity, one stop bit,
' and is the only place that sets ReaderReady True. icWRJLData sends one record command through
' ICreader_DATA and polls the reader's status between steps. IcCloseReader ejects any card, closes
' the port and clears ReaderReady. Each ICreader_DATA reply is read as "NULL", "ERROR" or a status
' string whose third character ("1" for card present) and fourth character (wait while "1") are
' tested.
Imports System.IO.Ports

Partial Public Class exchange
    Inherits Form

    ''' <summary>
    ''' 將所有子字串load到所屬ComboBox
    ''' </summary>
    Sub LoadListToControl(ByVal Ctrl As ComboBox, ByVal ReaderList As String)
        ' Starts at 1 because Mid is 1-based.
        Dim Counter As Integer = 1
        Dim Item As String = ""

        Ctrl.Items.Clear()

        ' The input must end with two null characters in a row. For example, "COM1" & vbNullChar &
        ' "COM3" & vbNullChar & vbNullChar adds two items, and the outer loop stops on the second
        ' null of the final pair.
        While Not Mid(ReaderList, Counter, 1) = vbNullChar
            While Not Mid(ReaderList, Counter, 1) = vbNullChar
                Item = Item + Mid(ReaderList, Counter, 1)
                Debug.Print(Item)
                Counter = Counter + 1
            End While
            ' Steps past the item's terminator so the next scan starts on the next item. If that
            ' character is also null, the outer loop ends.
            Counter = Counter + 1             'Add Null character length
            Ctrl.Items.Add(Item)
            Item = ""
        End While
    End Sub

    ''' <summary>
    ''' Only shows the error text; no other state is changed.
    ''' </summary>
    Private Sub cardPolling_OnError(ByVal sender As Object, ByVal e As CardPollingErrorEventArg)    '錯誤通報.
        Dim msg As String = e.errorMessage
        System.Windows.Forms.MessageBox.Show(msg)
        Return
    End Sub

    Function IcOpenReader() As Integer
        ' An already-ready reader returns 1, the same value as the failure paths, so 0 means only
        ' that this call opened the port.
        If ReaderReady Then Return 1
        ReaderReady = False
        PressSTOP = False

        ' An IC_Port of zero or less means no port is set, so nothing is opened.
        If IC_Port > 0 Then
            Try

                ' A port that is already open keeps its current settings.
                If Not (Reader.IsOpen = True) Then
                    ' For example, IC_Port 3 gives Str " 3", which Trim makes "3", giving "COM3".
                    Reader.PortName = "COM" & Trim(Str(IC_Port))
                    Reader.BaudRate = 9600
                    Reader.StopBits = StopBits.One
                    Reader.DataBits = 8
                    Reader.Parity = Parity.None
                    Reader.Open()
                End If

            Catch ex As Exception
                MsgBox("無法打開讀卡機COM" + Trim(Str(IC_Port)), 0, "Open Error")
                ' Resetting IC_Port makes later calls return 1 at the port check without retrying
                ' until it is set again.
                IC_Port = 0
                Return 1
            End Try

            ReaderReady = True
            Return 0

        Else
            Return 1
        End If
    End Function

    Function IcCloseReader() As Integer
        '圖控讀卡機再關閉 
        Dim icdata As String

        ' Sends "2,65" (Asc("A") is 65). A "NULL" reply skips all ejection and goes straight to
        ' closing.
        icdata = ICreader_DATA(Reader, "2," & Asc("A")) ' 單獨檢查是否有卡存在
        If Not icdata = "NULL" Then
            ' Each eject command is preceded by a wait while the fourth status character is "1".
            ' These waits have no timeout.
            While Mid(icdata, 4, 1) = "1"
                icdata = ICreader_DATA(Reader, "2," & Asc("A")) 'chk ic 完成動作
            End While
            ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) '退卡
            icdata = ICreader_DATA(Reader, "2," & Asc("A")) 'chk ic 完成動作
            While Mid(icdata, 4, 1) = "1"
                icdata = ICreader_DATA(Reader, "2," & Asc("A")) 'chk ic 完成動作
            End While
            ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) '退卡
            icdata = ICreader_DATA(Reader, "2," & Asc("A")) 'chk ic 完成動作
            While Mid(icdata, 4, 1) = "1"
                icdata = ICreader_DATA(Reader, "2," & Asc("A")) 'chk ic 完成動作
            End While
        End If

        ' Runs whether or not a card was ejected.
        Reader.Close()
        ReaderReady = False
        Return 0
    End Function

    Public Function IcCardIn() As Boolean
        '檢查是否有卡片--CDM專用
        Pollreader.Enabled = False

        Dim str As String
        str = ICreader_DATA(Reader, "2," & Asc("A"))
        If Not str = "NULL" Then

            ' The third status character "1" means a card is present.
            If Mid(str, 3, 1) = "1" Then Return True
            Return False
        Else
            ' A "NULL" reply sets PressSTOP, which IcOpenReader clears.
            PressSTOP = True
            Return False
        End If
    End Function
    ''' <summary>
    ''' The result is "NULL" when the reader is not ready or no card is found, or "ERROR" on a
    ''' failed step. Otherwise it is whatever ICdata holds at the final Return, because every exit
    ''' uses an explicit Return.
    ''' </summary>
    Function icWRJLData(ByVal Reader_Port As System.IO.Ports.SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String
        '參數說明：
        'reader_Port為讀卡機的port，
        'model J表寫交易記錄請按 0 ,寫機台信號 L
        'I:表寫投入紀錄												
        'R:表寫入金額紀錄
        'D:表押分紀錄
        'F:表派彩紀錄
        'CEject為自動退卡（0：不退卡，1:退卡）
        'outbyte為欲送上的TTL信號  

        Dim ICdata, chkdata As String
        'chk sr card inread return
        If (ReaderReady = False) Then
            Return "NULL"
        End If
        ICdata = ICreader_DATA(Reader_Port, "2," & Asc("A"))
        If ICdata = "NULL" Then Return ICdata '無卡片 返回
        ' An "ERROR" status sends E,R,O and returns "ERROR".
        If ICdata = "ERROR" Then
            ICdata = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
            Return "ERROR"
        End If

        ' With no card flagged, "J" sends both eject commands and returns "NULL", and the four
        ' record models warn and return "ERROR". Any other model continues.
        If Not Mid(ICdata, 3, 1) = "1" Then
            If model = "J" Then
                ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) '退卡
                ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) '退卡
                ICdata = "NULL"
                Return ICdata
            ElseIf model = "I" Or model = "R" Or model = "D" Or model = "F" Then '卡片意外退卡,請重插卡
                MsgBox("卡片意外退卡,請重插卡.", 0, "機器無卡")
                ICdata = "ERROR"
                Return ICdata
            End If
        End If
        ICdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) ' 單獨檢查是否有卡存在
        ' Waits while busy. A "NULL" or "ERROR" reply during the wait ends the call with that
        ' reply.
        While (Mid(ICdata, 4, 1) = "1")
            ICdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) 'chk ic 完成動作
            If ICdata = "NULL" Then
                Return ICdata '無卡片 返回
            End If
            If ICdata = "ERROR" Then '卡片意外退卡
                Return ICdata
            End If
        End While

        Select Case model
            Case "I"     '存分
                ' outbyte is sent unchanged as the command string.
                ICdata = ICreader_DATA(Reader_Port, outbyte)
                If ICdata = "NULL" Then '無卡片 返回
                    Return ICdata
                End If
                ' On failure this sends E,R,O, then "2,74" (J), then E,R,F, and warns the user. If
                ' the last reply is "ERROR" it returns at once. Otherwise ICdata is forced to
                ' "ERROR" and execution still falls through to the status wait and the optional
                ' ejection.
                If ICdata = "ERROR" Then '卡片意外退卡
                    icWRJLData = "ERROR"
                    ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    ICdata = ICreader_DATA(Reader_Port, "2," & Asc("J")) '關閉記錄
                    ICdata = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) '退
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", 0, "無法讀寫")
                    If ICdata = "ERROR" Then
                        Return ICdata
                    End If
                    ICdata = "ERROR"
                Else
                    icWRJLData = "OK"
                End If

            ' Follows the same reply handling as case "I".
            Case "R"     '洗分
                ICdata = ICreader_DATA(Reader_Port, outbyte)
                If ICdata = "NULL" Then        '無卡片 返回
                    Return ICdata
                End If
                If ICdata = "ERROR" Then '卡片意外退卡
                    icWRJLData = "ERROR"
                    ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    ICdata = ICreader_DATA(Reader_Port, "2," & Asc("J")) '關閉記錄
                    ICdata = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) '退卡
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", 0, "無法讀寫")
                    If ICdata = "ERROR" Then
                        Return ICdata
                    End If
                    ICdata = "ERROR"
                Else
                    icWRJLData = ICdata
                End If

            ' Same handling as "I".
            Case "D"     '押分
                ICdata = ICreader_DATA(Reader_Port, outbyte)
                If ICdata = "NULL" Then '無卡片 返回
                    Return ICdata
                End If
                If ICdata = "ERROR" Then '卡片意外退卡
                    icWRJLData = "ERROR"
                    ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    ICdata = ICreader_DATA(Reader_Port, "2," & Asc("J")) '關閉記錄
                    ICdata = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) '退卡
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", 0, "無法讀寫")
                    If ICdata = "ERROR" Then
                        Return ICdata
                    End If
                    ICdata = "ERROR"
                Else
                    icWRJLData = "OK"
                End If

            ' Same handling as "R".
            Case "F"     '派彩
                ICdata = ICreader_DATA(Reader_Port, outbyte)
                If ICdata = "NULL" Then        '無卡片 返回
                    Return ICdata
                End If
                If ICdata = "ERROR" Then     '卡片意外退卡
                    icWRJLData = "ERROR"
                    ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    ICdata = ICreader_DATA(Reader_Port, "2," & Asc("J")) '關閉記錄
                    ICdata = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) '退卡
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", 0, "無法讀寫")
                    If ICdata = "ERROR" Then
                        Return ICdata
                    End If
                    ICdata = "ERROR"
                Else
                    icWRJLData = ICdata
                End If
        End Select

        ' A fresh status wait after the record command. A "NULL" or "ERROR" here replaces the
        ' command's result.
        chkdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) ' 單獨檢查是否有卡存在
        While (Mid(chkdata, 4, 1) = "1")
            chkdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) 'chk ic 完成動作
            If chkdata = "NULL" Then Return chkdata       'chk ic 完成動作
            If chkdata = "ERROR" Then Return chkdata       'chk ic 完成動作
        End While

        ' Only CEject = 1 ejects. Any other value leaves the card in place.
        If CEject = 1 Then
            ' Sends both eject commands, then "2,74", then polls until the reader is no longer
            ' busy.
            chkdata = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) '退卡
            chkdata = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) '退卡
            chkdata = ICreader_DATA(Reader_Port, "2," & Asc("J"))
            chkdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) 'chk ic 完成動作
            If chkdata = "NULL" Then Return chkdata       'chk ic 完成動作
            If chkdata = "ERROR" Then Return chkdata       'chk ic 完成動作
            While (Mid(chkdata, 4, 1) = "1")
                chkdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) 'chk ic 完成動作
                If chkdata = "NULL" Then Return chkdata       'chk ic 完成動作
                If chkdata = "ERROR" Then Return chkdata       'chk ic 完成動作
            End While
            ' The "2,74" command and busy wait are repeated once more before returning.
            chkdata = ICreader_DATA(Reader_Port, "2," & Asc("J"))
            chkdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) 'chk ic 完成動作
            If chkdata = "NULL" Then Return chkdata       'chk ic 完成動作
            If chkdata = "ERROR" Then Return chkdata       'chk ic 完成動作
            While (Mid(chkdata, 4, 1) = "1")
                chkdata = ICreader_DATA(Reader_Port, "2," & Asc("A")) 'chk ic 完成動作
                If chkdata = "NULL" Then Return chkdata       'chk ic 完成動作
                If chkdata = "ERROR" Then Return chkdata       'chk ic 完成動作
            End While
        End If
        ' Holds the reply to outbyte on success or "ERROR" after a failed write. For a model
        ' matching no case, it holds the last status reply.
        Return ICdata
    End Function
End Class
