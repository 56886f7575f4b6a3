' Reads a member IC card, checks it, adds a ticket count to the balance stored on the card, and
' writes the updated record back to the card. IC_Start first reads an "F" record, which must mark
' a member card of type M or O. It then reads an "R" record and decodes its hex fields into the
' form's text boxes. An ODBC branch lookup fills in the branch name and Cardname, and the record
' is then re-encoded with newtick in place of the old ticket count and written with an "I" command
' before EditPoint runs. Each rejection before the write sends the "J" command and restarts
' whichever polling mode RF_ST or VIP_ST selects.
Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form

    Public Sub IC_Start()
        Dim end_day, end_month As String
        Dim end_year As String
        Dim TodayYmd As String
        Dim lifetick As Double

        end_year = Trim(Str(Year(Today)))
        ' Right("00" & n, 2) pads single digits, so month 3 becomes "03"; the same pattern keeps
        ' every time and date part two characters wide.
        end_month = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        end_day = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' The result is eight digits in year, month, day order; it is later written to the card as
        ' the new record date through DecByte(4, ...).
        TodayYmd = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        addtick.Text = Val(vticket.Text)
        Cardname = ""
        lifetick = 0
        ' An "ERROR" reply means no card could be read, so the reader gets "J" and polling
        ' restarts.
        ResData = icWRJLData(Reader, "F", 0, "2," & Asc("F"))
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        Else
            ' The third character of the F record holds the card kind; only M and O go on.
            If SelData("C", ResData, 3, 1) <> "M" And SelData("C", ResData, 3, 1) <> "O" Then
                MsgBox("非會員卡,請插入會員卡", , "Error")
                ICreader_DATA(Reader, "2," & Asc("J"))
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            End If
            kindclass.Text = SelData("C", ResData, 3, 1)
            brano.Text = Trim(SelData("C", ResData, 4, 4))
            ' Four hex bytes decode to a digit string that the next line splits as yyyy/MM/dd; if
            ' that is not a valid date, the current LogDay is used instead.
            isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
            isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
            If IsDate(isudate.Text) = False Then isudate.Text = LogDay
            memberno.Text = SelData("C", ResData, 12, 12)
            ResData = icWRJLData(Reader, "R", 0, "2," & Asc("R"))
            If ResData = "ERROR" Then
                MsgBox("讀卡有誤,請插入會員卡", , "Error")
                ICreader_DATA(Reader, "2," & Asc("J"))
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            ElseIf SelData("H", ResData, 3, 1) = "FF" Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            ElseIf SelData("H", ResData, 3, 1) = "00" Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
            ElseIf SelData("C", ResData, 3, 1) <> "C" Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
            ElseIf Val(HexDec(SelData("H", ResData, 12, 3))) + Val(addtick.Text) < 0 Then
                ICreader_DATA(Reader, "2," & Asc("J"))
                Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            Else
                kindno.Text = SelData("C", ResData, 3, 1)
                storeno.Text = HexDec(SelData("H", ResData, 4, 2))
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
                credit.Text = HexDec(SelData("H", ResData, 9, 3))
                ticket.Text = HexDec(SelData("H", ResData, 12, 3))
                level.Text = SelData("C", ResData, 15, 1)
                point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
                redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
                redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
                If IsDate(redate.Text) = False Then redate.Text = LogDay
                Flag.Text = SelData("C", ResData, 19, 1)
                ' A card issued by another branch always gets Flag "1", whatever the card stores.
                If brano.Text <> userlogin.Branch_NO Then Flag.Text = "1"
                total.Text = HexDec(SelData("H", ResData, 24, 3))
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                Cardname = ""
                WinConn = New Odbc.OdbcConnection(WinGiftStr)
                Try
                WinConn.Open()
                SQL = "select * from branch where brano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
                rs = WinConnCom.ExecuteReader()
                Try
                If rs.Read Then
                    sbranch.Text = rs.Item("branch")
                    ' Str(cardno.Text) drops the leading zeros, and the number is then re-padded
                    ' to fill ten characters after brano; brano "AB" with cardno "00000123" gives
                    ' "AB00000123".
                    Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
                End If
                Finally
                rs.Close()
                End Try
                Finally
                WinConn.Close()
                End Try
                Dim CardRecord As String
                ' The fields follow the byte order decoded above. Newtick replaces the ticket
                ' count, the level byte becomes "N", the flag byte becomes the character "1", and
                ' today's date replaces the stored date.
                CardRecord = Asc("C") & "," & _
                    DecByte(2, Hex(Val(storeno.Text))) & "," & _
                    DecByte(3, Hex(Val(cardno.Text))) & "," & _
                    DecByte(3, Hex(Val(credit.Text))) & "," & _
                    DecByte(3, Hex(Val(newtick.Text))) & "," & _
                    Asc("N") & "," & _
                    DecByte(3, Hex(Val(point.Text))) & "," & _
                    Asc(1) & "," & _
                     DecByte(4, Hex(Val(TodayYmd))) & "," & _
                   DecByte(3, Hex(Val(total.Text)))
                ' A "NULL" reply closes the reader and leaves quietly, while "ERROR" also ejects
                ' with "J" and sets PressSTOP so polling does not resume.
                ResData = icWRJLData(Reader, "I", 1, "26," & Asc("I") & "," & CardRecord)
                If ResData = "NULL" Then
                    IcCloseReader()
                    Exit Sub
                ElseIf ResData = "ERROR" Then
                    ICreader_DATA(Reader, "2," & Asc("J"))
                    IcCloseReader()
                    PressSTOP = True
                    Exit Sub
                End If
                IcCloseReader()
                ' SelReader is set to 2 before EditPoint runs on the values now shown in the form.
                SelReader = 2
                EditPoint()
            End If
        End If
    End Sub
End Class
