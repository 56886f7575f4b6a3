' Handles an IC membership card for a ticket change: it reads the card's header and record blocks,
' checks them against the card rules and the ban list in the database, and then writes the updated
' record back to the card. Any rejection along the way sends the "J" command to the reader and
' restarts polling, through _cardPolling when RF_ST is set and through the Pollreader timer when
' VIP_ST is set. On a successful write, control passes to EditPoint with SelReader set to 2.
Imports System.Data.Odbc
Partial Public Class eater
    Inherits System.Windows.Forms.Form

    Public Sub IC_Start()
        Dim PmDay, PmMon, PmYr, bDate As String
        Dim nTotal As Double
        Dim CardRecord As String

        PmYr = Trim(Str(Year(Today)))
        ' Each date and time part is left-padded to two digits by taking the right two characters
        ' of "00" plus the number, so a month of 5 becomes "05".
        PmMon = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        PmDay = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' bDate is the compact yyyymmdd form of today, which is written into the card record
        ' later; LogDay is the dashed form and serves as the fallback for unreadable card dates.
        bDate = Trim(Str(Year(Today))) + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' The amount from vticket is added to the card's ticket balance, so a negative value
        ' deducts tickets.
        addtick.Text = Val(vticket.Text)
        Cardname = ""
        nTotal = 0
        ' Block "F" is read first. Character 3 must be "M" or "O", otherwise the card is refused
        ' before the record block is read.
        ResData = icWRJLData(Reader, "F", 0, "2," & Asc("F"))
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
        ElseIf SelData("C", ResData, 3, 1) <> "M" And SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", , "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
        Else

            kindclass.Text = SelData("C", ResData, 3, 1)
            brano.Text = Trim(SelData("C", ResData, 4, 4))
            ' The hex field is converted to decimal and split 4/2/2 into yyyy/mm/dd. If the result
            ' is not a valid date, today's LogDay is shown instead.
            isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
            isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
            If Not IsDate(isudate.Text) Then
                isudate.Text = LogDay
            End If

            memberno.Text = SelData("C", ResData, 12, 12)

            ' The second read replaces ResData with block "R". All following SelData offsets refer
            ' to this record, not to the "F" block.
            ResData = icWRJLData(Reader, "R", 0, "2," & Asc("R"))
            If ResData = "ERROR" Then
                MsgBox("讀卡有誤,請插入會員卡", , "Error")
                ICreader_DATA(Reader, "2," & Asc("J"))
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                '卡未啟用
            ElseIf SelData("H", ResData, 3, 1) = "FF" Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                '卡失效
            ElseIf SelData("H", ResData, 3, 1) = "00" Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                '非員工卡
            ElseIf SelData("C", ResData, 3, 1) <> "C" Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
            ElseIf Val(HexDec(SelData("H", ResData, 12, 3))) + Val(addtick.Text) < 0 Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
            Else
                kindno.Text = SelData("C", ResData, 3, 1)
                storeno.Text = HexDec(SelData("H", ResData, 4, 2))
                ' The card number is shown zero-padded to eight digits, so hex that decodes to 123
                ' becomes "00000123".
                cardno.Text = Microsoft.VisualBasic.Right("00000000" + Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
                credit.Text = HexDec(SelData("H", ResData, 9, 3))
                ticket.Text = HexDec(SelData("H", ResData, 12, 3))
                level.Text = SelData("C", ResData, 15, 1)
                point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))

                redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
                redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
                If Not IsDate(redate.Text) Then
                    redate.Text = LogDay
                End If

                total.Text = HexDec(SelData("H", ResData, 24, 3))

                '判斷卡號,使用者是否存在
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' The card and store numbers go through Val before being placed in the query, so
                ' leading zeros from the padded display are dropped. A matching row whose ban
                ' column is "*" locks the card and ends the method after closing the reader
                ' connection.
                SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                Pcrs = pConnCom.ExecuteReader
                If Pcrs.Read Then
                    If Pcrs.Item("ban") = "*" Then
                        ICreader_DATA(Reader, "2," & Asc("J"))
                        Pcrs.Close()
                        pConn.Close()
                        MsgBox(GLang(userlogin.Area_Loca, "msglocked"), , GLang(userlogin.Area_Loca, "msgerror"))
                        connActive = False
                        If RF_ST Then
                            _cardPolling.start(cbReader)
                        End If
                        If VIP_ST Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                End If
                Pcrs.Close()
                pConn.Close()

                ' newtick is the value that is actually written to the card. The original balance
                ' stays visible in the ticket field.
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                Cardname = ""
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                SQL = "select * from branch where brano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
                rs = WinConnCom.ExecuteReader
                If rs.Read Then
                    sbranch.Text = rs("branch")
                    ' Cardname is set only when the branch exists. It is the branch code followed
                    ' by the card number, zero-padded so the whole string is ten characters, so
                    ' branch "AB" with card "00000123" gives "AB00000123".
                    Cardname = Trim(brano.Text) + Microsoft.VisualBasic.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
                End If
                rs.Close()
                WinConn.Close()
                ' The record is a comma-separated list of decimal values. Each numeric field is
                ' converted to hex and passed to DecByte with its byte width, between the single
                ' codes for "C", "N" and "1", and the field order follows the offsets read from
                ' block "R".
                CardRecord = Asc("C") & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & _
                   DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & Asc("N") & _
                   "," & DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(bDate))) & _
                    "," & DecByte(3, Hex(Val(total.Text)))
                ' The write command carries the count 26 and the "I" code ahead of the record.
                ResData = icWRJLData(Reader, "I", 1, "26," & Asc("I") & "," & CardRecord)
                ' A "NULL" reply only closes the reader. "ERROR" also sends "J" and sets
                ' PressSTOP. Any other reply is taken as success and continues in EditPoint.
                If ResData = "NULL" Then
                    IcCloseReader()
                ElseIf ResData = "ERROR" Then
                    ICreader_DATA(Reader, "2," & Asc("J"))
                    IcCloseReader()
                    PressSTOP = True
                Else
                    IcCloseReader()
                    SelReader = 2
                    EditPoint()
                End If
            End If
        End If
    End Sub

End Class
