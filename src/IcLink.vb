Imports System.IO.Ports

''' <summary>
''' IC (serial) reader steps behind the IcOpenReader, IcCloseReader, IcCardIn and icWRJLData of
''' the screens that have no copy of their own. Each screen passes its own port and state fields.
''' The steps are those of exchange's copies (ExchangeMoney.vb).
''' </summary>
Module IcLink
    ' Status (A), eject E,R,F and E,G,F, error reset E,R,O, close record (J).
    Private Const IcA As String = "2,65", IcERF As String = "4,69,82,70", IcEGF As String = "4,69,71,70"
    Private Const IcERO As String = "4,69,82,79", IcJ As String = "2,74"

    Private Function IcStatus(ByVal port As SerialPort) As String
        Return ICreader_DATA(port, IcA)
    End Function

    ' Polls while status position 4 (busy) is "1". Gives back the "NULL" or "ERROR" seen while
    ' polling (or at once, with checkFirst), else "".
    Private Function IcWaitBusy(ByVal port As SerialPort, ByVal checkFirst As Boolean) As String
        Dim c As String = IcStatus(port)
        If checkFirst And (c = "NULL" Or c = "ERROR") Then Return c
        While Mid(c, 4, 1) = "1"
            c = IcStatus(port)
            If c = "NULL" Or c = "ERROR" Then Return c
        End While
        Return ""
    End Function

    ' 0 only when this call opens the port; 1 when already ready, no port set, or the open fails
    ' (then IC_Port is cleared).
    Function IcLinkOpen(ByVal Reader As SerialPort, ByRef IC_Port As Integer, ByRef ReaderReady As Boolean, ByRef PressSTOP As Boolean) As Integer
        If ReaderReady Then Return 1
        PressSTOP = False
        If IC_Port <= 0 Then Return 1
        Try
            If Not Reader.IsOpen Then
                Reader.PortName = "COM" & Trim(Str(IC_Port))
                Reader.BaudRate = 9600
                Reader.StopBits = StopBits.One
                Reader.DataBits = 8
                Reader.Parity = Parity.None
                Reader.Open()
            End If
        Catch ex As Exception
            MsgBox("無法打開讀卡機COM" + Trim(Str(IC_Port)), 0, "Open Error")
            IC_Port = 0
            Return 1
        End Try
        ReaderReady = True
        Return 0
    End Function

    ' Ejects a card (E,R,F then E,G,F, each after the reader is idle), then closes the port.
    Function IcLinkClose(ByVal Reader As SerialPort, ByRef ReaderReady As Boolean) As Integer
        Dim s As String = IcStatus(Reader)
        If s <> "NULL" Then
            While Mid(s, 4, 1) = "1"
                s = IcStatus(Reader)
            End While
            ICreader_DATA(Reader, IcERF)
            IcWaitBusy(Reader, False)
            ICreader_DATA(Reader, IcEGF)
            IcWaitBusy(Reader, False)
        End If
        Reader.Close()
        ReaderReady = False
        Return 0
    End Function

    ' True when status position 3 says a card is in; a "NULL" reply sets PressSTOP.
    Function IcLinkCardIn(ByVal Reader As SerialPort, ByRef PressSTOP As Boolean) As Boolean
        Dim s As String = IcStatus(Reader)
        If s = "NULL" Then
            PressSTOP = True
            Return False
        End If
        Return Mid(s, 3, 1) = "1"
    End Function

    ' Card record I/O. model I/R/D/F sends outbyte; J only closes. CEject 1 ejects afterwards.
    ' Returns the reader's reply, "NULL" or "ERROR".
    Function IcLinkWRJL(ByVal ReaderReady As Boolean, ByVal port As SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String
        If Not ReaderReady Then Return "NULL"
        Dim d As String = IcStatus(port)
        If d = "NULL" Then Return d
        If d = "ERROR" Then
            ICreader_DATA(port, IcERO)
            Return "ERROR"
        End If
        Dim rw As Boolean = (model = "I" Or model = "R" Or model = "D" Or model = "F")
        If Mid(d, 3, 1) <> "1" Then
            If model = "J" Then
                ICreader_DATA(port, IcERF)
                ICreader_DATA(port, IcEGF)
                Return "NULL"
            ElseIf rw Then
                MsgBox("卡片意外退卡,請重插卡.", 0, "機器無卡")
                Return "ERROR"
            End If
        End If
        d = IcStatus(port)
        While Mid(d, 4, 1) = "1"
            d = IcStatus(port)
            If d = "NULL" Or d = "ERROR" Then Return d
        End While
        If rw Then
            d = ICreader_DATA(port, outbyte)
            If d = "NULL" Then Return d
            If d = "ERROR" Then
                ICreader_DATA(port, IcERO)
                ICreader_DATA(port, IcJ)
                d = ICreader_DATA(port, IcERF)
                MsgBox("卡片讀寫錯誤請先清潔讀卡機.", 0, "無法讀寫")
                If d = "ERROR" Then Return d
                d = "ERROR"
            End If
        End If
        Dim c As String = IcWaitBusy(port, False)
        If c <> "" Then Return c
        If CEject = 1 Then
            ICreader_DATA(port, IcERF)
            ICreader_DATA(port, IcEGF)
            For n As Integer = 1 To 2
                ICreader_DATA(port, IcJ)
                c = IcWaitBusy(port, True)
                If c <> "" Then Return c
            Next
        End If
        Return d
    End Function
End Module
