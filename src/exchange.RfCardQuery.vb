' Reads a member card through the RF reader, validates it and fills the form's text boxes with its
' details. When the member number in the card's second block differs from the first, the details
' come from that block; when they match, the card is looked up online over HTTP and then in the
' cardno table. The branch name and the card's ban and kind flags are then checked in the
' databases. A card with no member number is issued one and linked in two databases, and the
' ticket balance goes to the LCD. SelReader picks the path, and On Error GoTo error1 handles
' runtime errors.
Imports System.Data.Odbc
Partial Public Class exchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs top to bottom using the labels member_ok, old_card and error1 instead of nested blocks.
    ''' It sets the shared flags ReadCardOnly and connActive. Each rejection shows a message and
    ''' leaves with Exit Sub.
    ''' </summary>
    Sub CardDES()
        Dim searching As Boolean = True
        Call ClearData()
        Dim cardate As String
        Dim Notfund As Boolean = False
        Dim I, sw As Integer
        ' Builds today's date as yyyymmdd. Str puts a leading space before positive numbers, so
        ' Trim removes it, and month and day are left-padded to two digits, so month 3 becomes
        ' "03".
        cardate = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' A parseable date already in isudate replaces today's date. cardate is only used when a
        ' blank card is written further down.
        If IsDate(isudate.Text) Then
            cardate = Trim(Str(Year(isudate.Text))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(isudate.Text))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(isudate.Text))), 2)
        End If
        ' Any runtime error from here on jumps to error1, which stops polling and closes whichever
        ' connection is still open.
        On Error GoTo error1
        ' ReadCardOnly stays 2 while the card is being read and goes back to 1 only on the
        ' successful path near the end.
        ReadCardOnly = 2
        InsrtMSG.Visible = False
        _cardPolling.StopPolling()
        ' RF_Read reports failure by returning the literal "ERROR" rather than raising an error,
        ' so each call is checked against that string.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' Only card kinds "M" and "O" are accepted. The issuing code below writes "O", so a
        ' freshly issued card passes this check.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
        brano.Text = Pcoin_Data.SelData("C", ResData, 3, 4)
        ' The issue date is stored in hex. HexDec turns it back into an eight-digit number, and
        ' slashes are inserted after the fourth and sixth digits, so "12345678" becomes
        ' "1234/56/78".
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' Matching member numbers fall through to member_ok and the online lookup. Differing
        ' numbers take their data from this second block and jump to old_card.
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            ' A first byte of FF or 00 in the second block rejects the card before its checksum is
            ' computed.
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            ElseIf Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            ' The checksum starts at 2, adds bytes 2 to 25 and keeps the result mod 256. For
            ' example, bytes summing to 300 give 302 mod 256 = 46. A stored checksum of 255 is
            ' accepted whatever the sum.
            DataChecksum = 2
            For I = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", ResData, I, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
            ' The card number is zero-padded to eight digits, so 1234 becomes "00001234".
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
            ' A point value above 100000 is shown as 0.
            If Val(point.Text) > 100000 Then
                point.Text = 0
            End If
            redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
            ' The remaining tickets are the card's ticket count minus the amount entered in
            ' addtick.
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)
            SelReader = 2
            ' An empty member number marks the card as unissued, and the issuing block after the
            ' database checks then runs.
            If Trim(memberno.Text) = "" Then
                Notfund = True
            End If
            ' Jumping past member_ok keeps SelReader at 2, so the Select Case below does nothing
            ' for card-data reads.
            GoTo old_card
        End If
' This label is reached by falling through when the member numbers match, which selects the online
' lookup.
member_ok:    SelReader = 1
old_card:
        Select Case SelReader
            Case 1
                On Error GoTo error1
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
                ' The card number for the online lookup comes from a separate read under
                ' newViPIDSTR.
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)
                ' The JSON request names the booth and card number and sends a value of 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                sw = 0
                ' At most three attempts are made, and only while both searching and CardRD are
                ' true. Each attempt is a synchronous POST with ten-second timeouts. An exstatus
                ' of "0" ends the loop; anything else waits one second. The database lookup below
                ' runs whether or not any attempt succeeded.
                While searching And CardRD And sw < 3
                    sw = sw + 1
                    Msg.Text = "Searching VIP Card......"
                    System.Windows.Forms.Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    ' A readyState of 4 means the request has finished. DoEvents keeps the form
                    ' responsive while waiting.
                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If vgift_lib.Json("exstatus", JSONString) = "0" Then
                        _cardPolling.StopPolling()
                        Exit While
                    End If
                    Msg.Text = "尋找中......"
                    Pcoin_Data.TimeDelay(1000)
                End While
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' A row must match the member number from the card, the card number from the
                ' reader and this branch as lastbrano. With no match, memberno is cleared and the
                ' method ends.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader()

                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                End If
                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                ' The credit shown combines the new credit and bonus columns.
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                ' The database date is shown as yyyy-mm-dd with dashes, while the card-data path
                ' uses slashes.
                redate.Text = Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Pcrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Pcrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                total.Text = Pcrs("amount")
                newtick.Text = Val(ticket.Text) - Val(addtick.Text)
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()
                ' The completion message uses the raw JSON response text as its title.
                MsgBox("讀卡完成", MsgBoxStyle.OkOnly, JSONString)
            Case 2
        End Select

        ' Cardname is the branch code followed by the card number, zero-padded so the total is ten
        ' characters. With branch "AB" and card 1234, the number part is the last eight characters
        ' of "00000001234", giving "AB00001234".
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader()
        ' When the branch exists, its name is shown and Cardname is rebuilt with the same formula.
        If rs.Read Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Val followed by CStr strips the zero padding, so "00001234" is queried as "1234".
        SQL = "select * from cardno where cardno=? and storeno=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
        pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
        Pcrs = pConnCom.ExecuteReader()
        If Pcrs.Read Then
            ' A ban value of "*" marks a locked card, and a cardkind other than "C" is refused as
            ' a supplementary card. Both cases re-enable Pollreader before leaving. A card with no
            ' row here passes on.
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Pollreader.Enabled = True
                Exit Sub
            ElseIf Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Pollreader.Enabled = True
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()
        ' Issuing a blank card requires its first block to carry AreaNO followed by "NR".
        If Notfund Then
            ResData = RF_Read(ViPIDSTR, 0, 3)
            If ResData = "ERROR" Then
                Msg.Text = "非未激活Funcard"
                MsgBox("讀卡有誤", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                Exit Sub
            End If
            If Pcoin_Data.SelData("C", ResData, 18, 3) <> AreaNO & "NR" Then
                Msg.Text = "卡別有誤"
                MsgBox("讀卡有誤(非Funcard)", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                Exit Sub
            End If
            Factory_NO = Pcoin_Data.SelData("D", ResData, 2, 16)
            ' The last character of the factory number is dropped before it is written back with
            ' the new record.
            Factory_NO = Microsoft.VisualBasic.Left(Factory_NO, Len(Factory_NO) - 1)
            memberno.Text = Pcoin_Data.SelData("C", ResData, 18, 12)
            ' The record is comma-separated: kind "O", the branch padded to four characters, the
            ' issue date in four hex bytes, the member number padded to twelve, three spaces and
            ' eight zeros. Write_Sector gets 5, the same number the first RF_Read uses, so the
            ' next read of this card sees the fields checked at the start of this method.
            tempStr = Pcoin_Data.Mem_Data(1, "O") & "," & Pcoin_Data.Mem_Data(4, Microsoft.VisualBasic.Left(brano.Text & Space(4), 4)) & "," & Pcoin_Data.DecByte(4, Hex(Val(cardate))) & "," & Pcoin_Data.Mem_Data(12, Microsoft.VisualBasic.Left(memberno.Text & Space(12), 12)) & "," & Pcoin_Data.Mem_Data(3, Space(3)) & ",0,0,0,0,0,0,0,0"
            ResData = Write_Sector(ViPIDSTR, 5, 20, tempStr & "," & Factory_NO)
            If ResData = "ERROR" Then
                Msg.Text = "發卡有誤"
                MsgBox("卡號發卡有誤", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                Exit Sub
            End If

            ' The databases are linked only when both store and card numbers are nonzero. The
            ' FunCard row must still have an empty memberno, and then the same update is applied
            ' in the FunCard and PCOIN databases.
            If Val(storeno.Text) <> 0 And Val(cardno.Text) <> 0 Then
                FunCardCon = New OdbcConnection(FunCardStr)
                FunCardCon.Open()
                SQL = "select * from cardno where storeno=? and cardno=? and memberno=''"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
                FunCardConCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))

                FunCardRs = FunCardConCom.ExecuteReader
                If FunCardRs.Read Then

                    SQL = "update cardno set memberno=? where storeno=? and cardno=?"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                    FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    FunCardConCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
                    FunCardConCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
                    FunCardConCom.ExecuteNonQuery()
                    pConn = New OdbcConnection(PCOINStr)
                    pConn.Open()
                    SQL = "update cardno set memberno=? where storeno=? and cardno=?"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
                    pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
                    pConnCom.ExecuteNonQuery()
                    pConn.Close()
                End If
                FunCardRs.Close()
                FunCardCon.Close()
            End If
        End If
        ' Success path: ReadCardOnly returns to 1.
        Msg.Text = "查詢完成請取回卡片"
        ReadCardOnly = 1
        ' An LCD is driven only when LCD is positive. Chr(12) is sent first, then two lines
        ' prefixed with ESC "qE" and ESC "qF", each value right-aligned in twenty characters.
        If LCD > 0 Then
            Call Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Call Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Call Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If

        ' Exit Sub keeps the successful path from running into the error handler.
        Exit Sub

' The handler shows the error number and description, then closes pConn and WinConn if either is
' still open.
error1:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False

        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If

    End Sub
End Class
