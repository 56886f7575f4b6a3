' Adds tickets to, or deducts them from, an inserted member IC card and then hands off to the
' point-editing step. IC_Start reads the card header, then the value record, and unpacks both into
' the form's text boxes. It looks up the branch name over ODBC and writes a rebuilt value record
' holding the new ticket total. On any read or validation failure it ejects the card with command
' "J" and restarts whichever polling mode (RF_ST or VIP_ST) is active before leaving.
Imports System.Data.Odbc 'ODBC Library
Imports System.Text  'STRBUILDER
Imports QRCoder
Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

    Sub IC_Start()

        Dim TheYear, TheMonth, Theday As String
        Dim TheDate As Double
        Dim Extdata As String

        TheYear = Trim(Str(Year(Today)))
        ' Left-pads to two digits, so month 7 gives "07"; the same Right("00" & …) pattern pads
        ' the day, time and date strings below.
        TheMonth = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        Theday = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' Holds today as yyyyMMdd digits until the write packet is built, where it becomes the
        ' card's last-update date.
        Extdata = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' addtick may be negative, which makes the operation a deduction checked against the card
        ' balance below.
        addtick.Text = Val(vticket.Text)
        Cardname = ""
        TheDate = 0

        ' Command "F" returns the header; an "ERROR" reply or a type other than "M" or "O" at
        ' character 3 rejects the card.
        ResData = (icWRJLData(Reader, "F", 0, "2," & Asc("F"))) '搜尋票卡首領資料
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))
        ' The four hex bytes decode to a decimal string whose digits are split by Mid at 1, 5 and
        ' 7 into yyyy/MM/dd; anything IsDate rejects falls back to today's LogDay.
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If Not IsDate(isudate.Text) Then
            isudate.Text = LogDay
        End If
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)
        ' Command "R" returns the value record whose fixed offsets are decoded below and written
        ' back in the same order.
        ResData = (icWRJLData(Reader, "R", 0, "2," & Asc("R"))) '讀取會員現有點數
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' A status byte of FF or 00, or a type other than "C", marks the record as not a usable
        ' member card.
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then  '卡片異常
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then  '卡片異常
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Rejects a deduction larger than the balance, e.g. 5 tickets with addtick -8 gives -3;
        ' unlike the earlier checks this shows only Msg.Text and no message box.
        If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))) + Val(addtick.Text) < 0 Then '卡片異常
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))
        ' The 3-byte card number is zero-padded to eight digits so Cardname below has a fixed
        ' width.
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str((Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3))))), 8)
        credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))
        ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))
        level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
        point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
        redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        If Not IsDate(redate.Text) Then
            redate.Text = LogDay
        End If
        Flag.Text = Pcoin_Data.SelData("C", ResData, 19, 1)  '次數要借用，故不異動
        ' A card issued by another branch than the logged-in one always gets flag "1".
        If brano.Text <> userlogin.Branch_NO Then
            Flag.Text = "1"
        End If
        total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))
        ' The new balance is the card's ticket count plus addtick, e.g. 20 + 5 = 25.
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        Cardname = ""
        Try
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "select * from branch where brano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("brano", brano.Text)
            rs = WinConnCom.ExecuteReader
            If rs.Read Then
                sbranch.Text = rs("branch")
                ' Cardname is the branch code followed by the right-most digits of the padded card
                ' number, so branch code plus number span 10 characters; if no branch row matches,
                ' Cardname stays empty and sbranch keeps its previous text.
                Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            End If
        Catch ex As Exception
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        Finally
            ' Runs even after the Exit Sub in Catch, so the reader and connection are closed on
            ' both paths.
            If rs IsNot Nothing Then rs.Close()
            If WinConn IsNot Nothing Then WinConn.Close()
        End Try
        ' The right-hand side is evaluated before assignment, so the yyyyMMdd date still in
        ' Extdata is packed into 4 bytes before Extdata is overwritten. The fields follow the read
        ' offsets: type, store, card, credit, new tickets, "N" in the level slot, points, "1" in
        ' the flag slot, date and total.
        Extdata = Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) _
                & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) _
                & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(Extdata))) _
                & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))

        ' Command "I" writes the rebuilt value record to the card.
        ResData = (icWRJLData(Reader, "I", 1, "26," & Asc("I") & "," & Extdata)) '票卡小計
        ' "NULL" only closes the reader. "ERROR" also ejects the card and sets PressSTOP. Any
        ' other reply closes the reader and continues in EditPoint with SelReader set to 2.
        If ResData = "NULL" Then
            IcCloseReader()
        Else
            If ResData = "ERROR" Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & Asc("J")) '歸還票卡
                IcCloseReader()
                PressSTOP = True
            Else
                IcCloseReader()
                SelReader = 2
                EditPoint()
            End If

        End If
        Exit Sub
    End Sub

End Class
