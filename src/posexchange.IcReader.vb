' Drives an IC card reader on a serial port from the posexchange form. Every reader call goes
' through Pcoin_Data.ICreader_DATA. That call takes the SerialPort and a command string, and its
' reply is compared against "NULL", "ERROR" or status flags. IcOpenReader opens the port and sets
' ReaderReady. icWRJLData refuses to run without ReaderReady, and IcCloseReader clears it after
' closing the port. Status replies are read by position: a "1" in the third character means a card
' is present. The code also waits while the fourth character is "1". Reader names arriving as a
' null-separated string are loaded into a combo box.
Imports System.Net.Mail
Imports System.Media
Imports System.Threading
Imports System.Threading.Timer
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Math
Imports EZWeb.Library
Imports QRCoder

Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits the string at null characters and adds each piece as an item. The scan ends at a null
    ''' that directly follows an entry's terminator. For example, "A", null, "BC", null, null yields
    ''' the items "A" and "BC".
    ''' </summary>
    Public Sub LoadListToControl(ByVal Ctrl As System.Windows.Forms.ComboBox, ByVal ReaderList As String)
        Dim Counter As Integer = 1
        Dim ItemValue As String = ""

        Ctrl.Items.Clear()

        Do While Mid(ReaderList, Counter, 1) <> vbNullChar
            Do While Mid(ReaderList, Counter, 1) <> vbNullChar
                ItemValue = ItemValue & Mid(ReaderList, Counter, 1)
                Debug.Print(ItemValue)
                Counter += 1
            Loop
            ' Steps past the null that ended the entry, so the outer test reads the next entry's
            ' first character or the closing null.
            Counter += 1
            Ctrl.Items.Add(ItemValue)
            ItemValue = ""
        Loop
    End Sub

    Private Sub cardPolling_OnError(sender As Object, e As CardPollingErrorEventArg)
        MessageBox.Show(e.errorMessage)
    End Sub


    ''' <summary>
    ''' Returns 0 only when this call marks the reader ready. It returns 1 when the reader was
    ''' already ready, when IC_Port is not positive, or when opening fails.
    ''' </summary>
    Public Function IcOpenReader() As Integer
        '開讀卡機
        If ReaderReady = True Then
            Return 1
        Else
            ReaderReady = False
        End If
        ' IcCardIn sets PressSTOP when the reader gives no reply, so each open attempt resets it.
        PressSTOP = False
        If IC_Port > 0 Then
            Try
                If Not Reader.IsOpen Then
                    ' Str puts a leading space before positive numbers and Trim removes it, so
                    ' IC_Port 3 gives "COM3". The line settings are 9600 baud, 8 data bits, no
                    ' parity and one stop bit.
                    Reader.PortName = "COM" + Trim(Str(IC_Port))
                    Reader.BaudRate = 9600
                    Reader.StopBits = IO.Ports.StopBits.One
                    Reader.DataBits = 8
                    Reader.Parity = IO.Ports.Parity.None
                    Reader.Open()
                End If
            Catch ex As Exception
                MsgBox("無法打開讀卡機" + "COM" + Trim(Str(IC_Port)), , "Open Error")
                ' With IC_Port at 0, later calls skip the open and return 1 until a port number is
                ' set again.
                IC_Port = 0
                Return 1
            End Try
            ReaderReady = True
            Return 0
        End If
        Return 1
    End Function

    Public Function IcCloseReader() As Integer
        '關讀卡機
        Dim aa As String
        ' Each command is a list of decimal character codes joined by commas, so this status query
        ' is "2,65". A "NULL" reply skips every command and only closes the port.
        aa = Pcoin_Data.ICreader_DATA(Reader, "2," & CStr(Asc("A")))

        If aa <> "NULL" Then
            ' Waits until the fourth status character is no longer "1". The same wait follows each
            ' of the two commands below.
            Do While Mid(aa, 4, 1) = "1"
                aa = Pcoin_Data.ICreader_DATA(Reader, "2," & CStr(Asc("A")))
            Loop
            ' Sends "4,69,82,70", then "4,69,71,70" after the next wait. icWRJLData sends the same
            ' pair before ejecting a card.
            Pcoin_Data.ICreader_DATA(Reader, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("F")))

            aa = Pcoin_Data.ICreader_DATA(Reader, "2," & CStr(Asc("A")))

            Do While Mid(aa, 4, 1) = "1"
                aa = Pcoin_Data.ICreader_DATA(Reader, "2," & CStr(Asc("A")))
            Loop

            Pcoin_Data.ICreader_DATA(Reader, "4," & CStr(Asc("E")) & "," & CStr(Asc("G")) & "," & CStr(Asc("F")))

            aa = Pcoin_Data.ICreader_DATA(Reader, "2," & CStr(Asc("A")))

            Do While Mid(aa, 4, 1) = "1"
                aa = Pcoin_Data.ICreader_DATA(Reader, "2," & CStr(Asc("A")))
            Loop
        End If

        ' Clearing ReaderReady makes the next IcOpenReader configure and open the port again.
        Reader.Close()

        IcCloseReader = 0
        ReaderReady = False
    End Function

    ''' <summary>
    ''' Turns the Pollreader timer off before querying, and this method does not turn it back on.
    ''' </summary>
    Public Function IcCardIn() As Boolean
        '判斷卡片在讀卡機位置
        Pollreader.Enabled = False
        Dim aa As String
        aa = Pcoin_Data.ICreader_DATA(Reader, "2," & CStr(Asc("A")))

        If aa <> "NULL" Then
            ' An "ERROR" reply has "R" as its third character, so it yields False without setting
            ' PressSTOP.
            If Mid(aa, 3, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        Else
            ' PressSTOP is set only when the reader gives no reply.
            IcCardIn = False
            PressSTOP = True
        End If

    End Function

    ''' <summary>
    ''' Sends outbyte for models "I", "R", "D" and "F", and ejects the card afterwards when CEject
    ''' is 1. It returns "NULL" when the reader is not ready or does not answer, and "ERROR" on
    ''' failure. Otherwise it returns the buf value described at the end of the method.
    ''' </summary>
    Public Function icWRJLData(ByVal Reader_Port As IO.Ports.SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String
        '寫入交易資料

        Dim buf As String
        Dim buf1 As String

        If ReaderReady <> True Then
            Return "NULL"
        End If

        buf = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

        If buf = "NULL" Then
            Return buf
        End If

        If buf = "ERROR" Then
            ' A status "ERROR" sends "4,69,82,79" and returns that command's reply, not "ERROR"
            ' itself.
            buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("O")))
            Return buf
        End If

        ' A third status character other than "1" means no card is present, the same test IcCardIn
        ' uses.
        If Mid(buf, 3, 1) <> "1" Then

            ' For "J" without a card, sends the two commands IcCloseReader uses and reports
            ' "NULL".
            If model = "J" Then
                buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("F")))
                buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("G")) & "," & CStr(Asc("F")))
                buf = "NULL"
                Return buf

            End If
            ' Any model other than I, J, R, D and F continues even when no card is present.
            If model = "I" Or model = "R" Or model = "D" Or model = "F" Then

                MsgBox("卡片意外退卡,請重插卡.", , "機器無卡")

                buf = "ERROR"
                Return buf
            End If

        End If

        ' The first reply is not checked before the loop. This holds because "NULL" has "L" and
        ' "ERROR" has "O" as their fourth character, so neither enters the wait.
        buf = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

        Do While Mid(buf, 4, 1) = "1"
            buf = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

            If buf = "NULL" Then
                Return buf
            End If

            If buf = "ERROR" Then

                Return buf
            End If

        Loop

        ' Every case passes outbyte to the reader exactly as the caller built it, and all four
        ' handle "NULL" and "ERROR" replies the same way.
        Select Case model    '寫入交易資料
            Case "I"

                buf = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If buf = "NULL" Then
                    Return buf
                End If

                ' On a failed transfer three recovery commands are sent and the operator is told
                ' to clean the reader. "ERROR" is returned, at once if the last of these also
                ' answers "ERROR", else at the end.
                If buf = "ERROR" Then
                    icWRJLData = "ERROR"
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("O")))

                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("J")))
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("F")))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If buf = "ERROR" Then
                        Return buf
                    End If
                    buf = "ERROR"
                Else
                    icWRJLData = "OK"
                End If
            Case "R"

                buf = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If buf = "NULL" Then
                    Return buf
                End If

                ' Uses the same recovery sequence and operator message as case "I".
                If buf = "ERROR" Then
                    icWRJLData = "ERROR"
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("O")))

                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("J")))
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("F")))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If buf = "ERROR" Then
                        Return buf
                    End If
                    buf = "ERROR"
                Else
                    icWRJLData = buf
                End If
            Case "D"
                buf = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If buf = "NULL" Then
                    Return buf
                End If

                ' Uses the same recovery sequence and operator message as case "I".
                If buf = "ERROR" Then
                    icWRJLData = "ERROR"
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("O")))

                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("J")))
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("F")))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If buf = "ERROR" Then
                        Return buf
                    End If
                    buf = "ERROR"
                Else
                    icWRJLData = "OK"
                End If

            Case "F"
                buf = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If buf = "NULL" Then
                    Return buf
                End If

                ' Uses the same recovery sequence and operator message as case "I".
                If buf = "ERROR" Then
                    icWRJLData = "ERROR"
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("O")))

                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("J")))
                    buf = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("F")))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If buf = "ERROR" Then
                        Return buf
                    End If
                    buf = "ERROR"
                Else
                    icWRJLData = buf
                End If

        End Select

        ' The post-transfer wait stores replies in buf1, so buf keeps the transfer result for the
        ' final return.
        buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

        Do While Mid(buf1, 4, 1) = "1"
            buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

            If buf1 = "NULL" Then
                Return buf1
            End If

            If buf1 = "ERROR" Then
                Return buf1
            End If

        Loop

        ' Sends "4,69,82,70" and "4,69,71,70", then "2,74" twice, each followed by a status wait.
        ' A "NULL" or "ERROR" status at any point is returned in place of buf.
        If CEject = 1 Then
            '是否要退卡
            buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("R")) & "," & CStr(Asc("F")))
            buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & CStr(Asc("E")) & "," & CStr(Asc("G")) & "," & CStr(Asc("F")))

            buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("J")))
            buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

            If buf1 = "NULL" Then
                Return buf1
            End If

            If buf1 = "ERROR" Then
                Return buf1
            End If

            Do While Mid(buf1, 4, 1) = "1"
                buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

                If buf1 = "NULL" Then
                    Return buf1
                End If

                If buf1 = "ERROR" Then
                    Return buf1
                End If

            Loop

            buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("J")))
            buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

            If buf1 = "NULL" Then
                Return buf1
            End If

            If buf1 = "ERROR" Then
                Return buf1
            End If

            Do While Mid(buf1, 4, 1) = "1"
                buf1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & CStr(Asc("A")))

                If buf1 = "NULL" Then
                    Return buf1
                End If

                If buf1 = "ERROR" Then
                    Return buf1
                End If

            Loop
        End If

        ' buf holds the transfer reply or "ERROR" after a recovered failure. When no case matched,
        ' it holds the last status reply, which is what a "J" call with a card present returns.
        Return buf

    End Function

End Class
