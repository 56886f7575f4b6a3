Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Math
Imports ALDERIX.Security_Fun

Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when Enter is pressed in the QR box, after the scan panel is hidden. It splits the
    ''' scanned text into barcode, birthday and checksum and verifies the checksum. It then asks the
    ''' server for the member id and the ticket balance, and posts EX debits or CB credits for the
    ''' grid rows. Afterwards it writes one detail row and a monthly total to the local ODBC
    ''' database. Last, it either calls DeGift or waits for another card.
    ''' </summary>
    Private Sub Post_Data()
        ' Slots 0 to 3 hold up to four comma or CR separated fields, and only the first three are
        ' read. A fifth field indexes past the array, which raises an error and jumps to L0.
        Dim JSStr(3) As String
        Dim TickStr As String
        Dim JSBarcode As String
        Dim JSChecksum As String
        Dim JSSecretKey As String
        Dim R As String
        Dim ndata As String
        Dim fieldNo As Integer
        Dim tickno As Long
        Dim err_code As String
        Dim IC_Card_No As String
        Dim i As Integer

        '== for ex tickets
        Dim JSBirthday As String
        Dim RequestURL As String
        Dim MT As Long

        ' LogTime is HH:mm:ss and LogDay is yyyy-MM-dd, both zero-padded, so 9:05:07 gives
        ' "09:05:07". sPrint_PrintPage prints these shared fields on the voucher, and both local
        ' inserts store them.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' YY and MM build the "yyyy-MM" month key that picks the paybox row to insert or update.
        YY = Trim(Str(Year(Today)))
        MM = Strings.Right("00" & Trim(Str(Month(Today))), 2)

        DD = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' brano is stored as brano in subpaybox and paybox. sbranch goes through tTransfer to fill
        ' the paybox branch column.
        sbranch.Text = "CSO"

        brano.Text = "CSO"

        member_no.Text = ""
        card_no.Text = ""

        ' addtick starts as the requested ticket count and becomes extick and the paybox ticket
        ' increment. The short-balance path replaces it with the card balance, and the credit-back
        ' path negates it.
        addtick.Text = exticket.Text

        ' From here, any runtime error jumps to L0. Server posts already sent stay sent.
        On Error GoTo L0
        TickStr = ""
        fieldNo = 0
        ' Commas and CR characters both end a field. So "A1,B2,C3" gives "A1", "B2" and "C3", and
        ' two separators in a row leave an empty field. An empty QR text skips the loop and leaves
        ' only slot 0, as "".
        For i = 1 To Len(QrCode.Text)
            If Mid(QrCode.Text, i, 1) <> "," And Asc(Mid(QrCode.Text, i, 1)) <> 13 Then
                TickStr = TickStr & Mid(QrCode.Text, i, 1)
            Else
                JSStr(fieldNo) = TickStr
                fieldNo = fieldNo + 1
                TickStr = ""
            End If
        Next i
        ' The last field has no separator after it, so it is stored here. Without this line the
        ' checksum in the third field would stay empty.
        JSStr(fieldNo) = TickStr

        ' The same value salts the checksum hash and is sent as the API token header on every
        ' request.
        JSSecretKey = "YOUR_API_TOKEN"

        ' The field order is barcode, then birthday, then checksum.
        JSBarcode = JSStr(0)
        JSChecksum = JSStr(2)
        JSBirthday = JSStr(1)
        '-**mark for check code
        If UCase(getMd5Hash(JSBarcode & JSBirthday & JSSecretKey)) <> UCase(JSChecksum) Then
            ' This is reached when the upper-cased getMd5Hash of barcode, birthday and key differs
            ' from the upper-cased checksum, so case does not matter. It exits before any request
            ' is sent.
            MsgBox("請重產生二維碼", 0, "Checksum error")
            Exit Sub
        End If
        '*****************************************
        RequestURL = SmallURL & "/api/legacy/getMemberByCode/" & Uri.EscapeDataString(JSBarcode)
        ' Each request uses the same pattern. Four 10-second timeouts are set, and Open is called
        ' with False, so send blocks. The DoEvents loop then waits for readyState 4, which means
        ' complete, before the response is read.
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
        HttpClient.Open("GET", RequestURL, False)
        HttpClient.setRequestHeader("Content-Type", "application/json")
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", JSSecretKey)
        HttpClient.send()
        While HttpClient.readyState <> 4
            Application.DoEvents()
        End While
        ' Rec_Data and JSONString are shared fields that always hold the latest response. Json is
        ' called with a key and this text.
        Rec_Data = HttpClient.responseText
        JSONString = Rec_Data
        IC_Card_No = ""
        R = Json("status", JSONString)
        ' member_id is read only when status is not "ERROR". Otherwise IC_Card_No stays "".
        If UCase(R) = "ERROR" Then
            err_code = Json("error", JSONString)
        Else
            IC_Card_No = Json("member_id", JSONString)
        End If

        ' Only a status of "ERROR" stops here. Any other status, even an empty one, goes on with
        ' the member_id just read.
        If UCase(R) = "ERROR" Then
            MsgBox("無此卡號", 0, "Error")
            Exit Sub
        End If


        ' The second request fetches the ticket balance for the member id, with the id
        ' URL-escaped.
        RequestURL = SmallURL & "/api/legacy/ticket/num/" & Uri.EscapeDataString(IC_Card_No)
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
        HttpClient.Open("GET", RequestURL, False)
        HttpClient.setRequestHeader("Content-Type", "application/json")
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", JSSecretKey)
        HttpClient.send()
        While HttpClient.readyState <> 4
            Application.DoEvents()
        End While

        Rec_Data = HttpClient.responseText
        JSONString = Rec_Data
        R = Json("status", JSONString)

        ' This step needs status "OK" exactly, so stricter than the lookup. Val turns a
        ' non-numeric value into 0.
        If UCase(R) = "OK" Then
            tickno = Val(Json("value", JSONString))
        Else
            MsgBox("無此卡號", 0, "Error")
            Exit Sub
        End If

        ' ticket.Text keeps the balance before any debit and is later stored as fntick.
        memberno.Text = IC_Card_No
        ticket.Text = tickno
        cardno.Text = IC_Card_No

        ' Every EX or CB post below goes to this one URL for the current member. The method field
        ' tells debit from credit.
        RequestURL = SmallURL & "/api/legacy/ticket/" & Uri.EscapeDataString(IC_Card_No)

        ' When EXCOME is False, tickets are taken from the card. When it is True, the credit-back
        ' branch posts CB and negates the ticket count and cost.
        If Not EXCOME Then
            ' The balance covers the request, so newtick shows what is left. For example, a
            ' balance of 500 and a request of 120 leave 380.
            If tickno >= Val(exticket.Text) Then
                newtick.Text = tickno - Val(exticket.Text)
                ' When ComboEX is False, each grid row is posted as its own EX. When it is True,
                ' an earlier card already paid part, so one combined DEBIT covers the remaining
                ' exticket amount.
                If Not ComboEX Then
                    For iii As Integer = 0 To Grid1.Rows.Count - 1
                        ' Rows with a blank code are skipped, so they are never posted.
                        If Trim(Grid1.Rows(iii).Cells(0).Value) <> "" Then
                            ' The per-unit ticket value MT comes from Cells(6) when it is positive
                            ' and below the base value in Cells(2). Otherwise it is the base times
                            ' the rate in Cells(4) over 100, rounded half to even. For example,
                            ' base 37 at rate 80 gives 29.6, which becomes 30.
                            If Grid1.Rows(iii).Cells(6).Value > 0 And _
                                Val(Grid1.Rows(iii).Cells(6).Value) < Val(Grid1.Rows(iii).Cells(2).Value) Then
                                MT = Val(Grid1.Rows(iii).Cells(6).Value)
                            Else
                                MT = Round(Val(Grid1.Rows(iii).Cells(2).Value) * Val(Grid1.Rows(iii).Cells(4).Value) / 100, 0)
                            End If

                            ' The ticket field is MT times the quantity in Cells(3), so 30 times 2
                            ' sends "60". Every value is sent as a quoted string, and the gift
                            ' name passes through e_char first.
                            ndata = "{" & ControlChars.Quote & "method" & ControlChars.Quote & ":" & ControlChars.Quote & "EX" & ControlChars.Quote & "," & ControlChars.Quote & "data" & ControlChars.Quote & ":{" & _
                                    ControlChars.Quote & "vtime" & ControlChars.Quote & ":" & ControlChars.Quote & LogDay & " " & LogTime & ControlChars.Quote & "," & _
                                    ControlChars.Quote & "memberno" & ControlChars.Quote & ":" & ControlChars.Quote & IC_Card_No & ControlChars.Quote & "," & _
                                    ControlChars.Quote & "brano" & ControlChars.Quote & ":" & ControlChars.Quote & userlogin.Branch_NO & ControlChars.Quote & "," & _
                                    ControlChars.Quote & "ticket" & ControlChars.Quote & ":" & ControlChars.Quote & MT * Val(Grid1.Rows(iii).Cells(3).Value) & ControlChars.Quote & "," & _
                                    ControlChars.Quote & "price" & ControlChars.Quote & ":" & ControlChars.Quote & "0" & ControlChars.Quote & "," & _
                                    ControlChars.Quote & "giftno" & ControlChars.Quote & ":" & ControlChars.Quote & Grid1.Rows(iii).Cells(0).Value & ControlChars.Quote & "," & _
                                    ControlChars.Quote & "gift" & ControlChars.Quote & ":" & ControlChars.Quote & e_char(Grid1.Rows(iii).Cells(1).Value) & ControlChars.Quote & "}" & _
                                    "}"


                            HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                            HttpClient.Open("POST", RequestURL, False)
                            HttpClient.setRequestHeader("Content-Type", "application/json")
                            HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", JSSecretKey)
                            HttpClient.send(ndata)
                            While HttpClient.readyState <> 4
                                Application.DoEvents()
                            End While

                            Rec_Data = HttpClient.responseText
                            JSONString = Rec_Data
                            ' An error status shows the server's message and stops the loop. Rows
                            ' posted before it stay debited, and no local record is written.
                            If UCase(Json("status", JSONString)) = "ERROR" Then
                                MsgBox(Json("error", JSONString), 0, "Error")
                                Exit Sub
                            End If
                        End If
                    Next
                Else
                    ComboEX = True
                    ' The combined debit sends the whole remaining exticket amount under giftno
                    ' DEBIT.
                    ndata = "{" & ControlChars.Quote & "method" & ControlChars.Quote & ":" & ControlChars.Quote & "EX" & ControlChars.Quote & "," & ControlChars.Quote & "data" & ControlChars.Quote & ":{" & _
                            ControlChars.Quote & "vtime" & ControlChars.Quote & ":" & ControlChars.Quote & LogDay & " " & LogTime & ControlChars.Quote & "," & _
                            ControlChars.Quote & "memberno" & ControlChars.Quote & ":" & ControlChars.Quote & IC_Card_No & ControlChars.Quote & "," & _
                            ControlChars.Quote & "brano" & ControlChars.Quote & ":" & ControlChars.Quote & userlogin.Branch_NO & ControlChars.Quote & "," & _
                            ControlChars.Quote & "ticket" & ControlChars.Quote & ":" & ControlChars.Quote & Val(exticket.Text) & ControlChars.Quote & "," & _
                            ControlChars.Quote & "price" & ControlChars.Quote & ":" & ControlChars.Quote & "0" & ControlChars.Quote & "," & _
                            ControlChars.Quote & "giftno" & ControlChars.Quote & ":" & ControlChars.Quote & "DEBIT" & ControlChars.Quote & "," & _
                            ControlChars.Quote & "gift" & ControlChars.Quote & ":" & ControlChars.Quote & "合併兌換" & ControlChars.Quote & "}" & _
                            "}"


                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", RequestURL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", JSSecretKey)
                    HttpClient.send(ndata)
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While

                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If UCase(Json("status", JSONString)) = "ERROR" Then MsgBox(Json("error", JSONString), 0, "Error") : Exit Sub
                End If
                ' DebitOK False means the request is fully paid, which leads to DeGift at the end.
                ' SubCost splits Tcost by ToTalPoint, so Tcost 1000, ToTalPoint 400 and 120
                ' tickets give 300.00.
                DebitOK = False
                SubCost = Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
            Else
                ' The balance is below the request, so the user is asked whether to go on with
                ' another card.
                Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                If Result = MsgBoxResult.Yes Then
                    ' On Yes, ComboEX is set True so the next card takes the combined path. The
                    ' whole balance tickno is debited here.
                    ComboEX = True
                    ndata = "{" & ControlChars.Quote & "method" & ControlChars.Quote & ":" & ControlChars.Quote & "EX" & ControlChars.Quote & "," & ControlChars.Quote & "data" & ControlChars.Quote & ":{" & _
                            ControlChars.Quote & "vtime" & ControlChars.Quote & ":" & ControlChars.Quote & LogDay & " " & LogTime & ControlChars.Quote & "," & _
                            ControlChars.Quote & "memberno" & ControlChars.Quote & ":" & ControlChars.Quote & IC_Card_No & ControlChars.Quote & "," & _
                            ControlChars.Quote & "brano" & ControlChars.Quote & ":" & ControlChars.Quote & userlogin.Branch_NO & ControlChars.Quote & "," & _
                            ControlChars.Quote & "ticket" & ControlChars.Quote & ":" & ControlChars.Quote & tickno & ControlChars.Quote & "," & _
                            ControlChars.Quote & "price" & ControlChars.Quote & ":" & ControlChars.Quote & "0" & ControlChars.Quote & "," & _
                            ControlChars.Quote & "giftno" & ControlChars.Quote & ":" & ControlChars.Quote & "DEBIT" & ControlChars.Quote & "," & _
                            ControlChars.Quote & "gift" & ControlChars.Quote & ":" & ControlChars.Quote & "合併兌換" & ControlChars.Quote & "}" & _
                            "}"


                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", RequestURL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", JSSecretKey)
                    HttpClient.send(ndata)
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While

                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If UCase(Json("status", JSONString)) = "ERROR" Then MsgBox(Json("error", JSONString), 0, "Error") : Exit Sub

                    ' The card is now empty. The amount owed drops by the balance, so a request of
                    ' 120 with a balance of 50 leaves 70 for the next card.
                    newtick.Text = 0
                    addtick.Text = tickno
                    exticket.Text = Val(exticket.Text) - tickno

                    ' DebTotal adds up the tickets taken from every card in this exchange, so a
                    ' cancel can credit them all back.
                    DebTotal = DebTotal + tickno
                    ' The cost is charged only on the part this card paid.
                    SubCost = Round(Tcost / ToTalPoint * tickno, 2)

                    ' DebitOK True means tickets are still owed, so the end of the method asks for
                    ' another card instead of calling DeGift.
                    DebitOK = True


                Else
                    ' On No, if earlier cards were debited, one CB for the DebTotal sum is posted.
                    ' The exchange is then cancelled through Button2 and no local records are
                    ' written.
                    If (DebTotal > 0) Then
                        ndata = "{" & ControlChars.Quote & "method" & ControlChars.Quote & ":" & ControlChars.Quote & "CB" & ControlChars.Quote & "," & ControlChars.Quote & "data" & ControlChars.Quote & ":{" & _
                                ControlChars.Quote & "vtime" & ControlChars.Quote & ":" & ControlChars.Quote & LogDay & " " & LogTime & ControlChars.Quote & "," & _
                                ControlChars.Quote & "memberno" & ControlChars.Quote & ":" & ControlChars.Quote & IC_Card_No & ControlChars.Quote & "," & _
                                ControlChars.Quote & "brano" & ControlChars.Quote & ":" & ControlChars.Quote & userlogin.Branch_NO & ControlChars.Quote & "," & _
                                ControlChars.Quote & "ticket" & ControlChars.Quote & ":" & ControlChars.Quote & DebTotal & ControlChars.Quote & "," & _
                                ControlChars.Quote & "price" & ControlChars.Quote & ":" & ControlChars.Quote & "0" & ControlChars.Quote & "," & _
                                ControlChars.Quote & "giftno" & ControlChars.Quote & ":" & ControlChars.Quote & "DEBIT" & ControlChars.Quote & "," & _
                                ControlChars.Quote & "gift" & ControlChars.Quote & ":" & ControlChars.Quote & "取消兌換" & ControlChars.Quote & "}" & _
                                "}"

                        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                        HttpClient.Open("POST", RequestURL, False)
                        HttpClient.setRequestHeader("Content-Type", "application/json")
                        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", JSSecretKey)
                        HttpClient.send(ndata)
                        While HttpClient.readyState <> 4
                            Application.DoEvents()
                        End While

                        Rec_Data = HttpClient.responseText

                    End If
                    MsgBox("已取消兌換....", MsgBoxStyle.OkOnly, "取消兌換")
                    Button2.PerformClick()
                    Exit Sub
                End If

                DebitOK = True


            End If
        Else
            ' This step negates the SubCost left from the earlier debit, and addtick too, so 120
            ' becomes -120. The local records and paybox totals then go down by the same amounts.
            SubCost = -1 * SubCost
            '===***對帳碼
            addtick.Text = -1 * Val(addtick.Text)

            ' Each coded row is credited back with the same MT-times-quantity amount the debit
            ' loop used, so the two amounts match.
            For iii As Integer = 0 To Grid1.Rows.Count - 1
                If Trim(Grid1.Rows(iii).Cells(0).Value) <> "" Then
                    If Grid1.Rows(iii).Cells(6).Value > 0 And _
                        Val(Grid1.Rows(iii).Cells(6).Value) < Val(Grid1.Rows(iii).Cells(2).Value) Then
                        MT = Val(Grid1.Rows(iii).Cells(6).Value)
                    Else
                        MT = Round(Val(Grid1.Rows(iii).Cells(2).Value) * Val(Grid1.Rows(iii).Cells(4).Value) / 100, 0)
                    End If

                    ndata = "{" & ControlChars.Quote & "method" & ControlChars.Quote & ":" & ControlChars.Quote & "CB" & ControlChars.Quote & "," & ControlChars.Quote & "data" & ControlChars.Quote & ":{" & _
                            ControlChars.Quote & "vtime" & ControlChars.Quote & ":" & ControlChars.Quote & LogDay & " " & LogTime & ControlChars.Quote & "," & _
                            ControlChars.Quote & "memberno" & ControlChars.Quote & ":" & ControlChars.Quote & IC_Card_No & ControlChars.Quote & "," & _
                            ControlChars.Quote & "brano" & ControlChars.Quote & ":" & ControlChars.Quote & userlogin.Branch_NO & ControlChars.Quote & "," & _
                            ControlChars.Quote & "ticket" & ControlChars.Quote & ":" & ControlChars.Quote & MT * Val(Grid1.Rows(iii).Cells(3).Value) & ControlChars.Quote & "," & _
                            ControlChars.Quote & "price" & ControlChars.Quote & ":" & ControlChars.Quote & "0" & ControlChars.Quote & "," & _
                            ControlChars.Quote & "giftno" & ControlChars.Quote & ":" & ControlChars.Quote & Grid1.Rows(iii).Cells(0).Value & ControlChars.Quote & "," & _
                            ControlChars.Quote & "gift" & ControlChars.Quote & ":" & ControlChars.Quote & e_char(Grid1.Rows(iii).Cells(1).Value) & ControlChars.Quote & "}" & _
                            "}"

                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", RequestURL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", JSSecretKey)
                    HttpClient.send(ndata)
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While

                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                End If
            Next

        End If
        '*********************************************

        Cardname = IC_Card_No

        ' Local records are written only after the server steps finish without an early exit.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' One subpaybox row is written per call. ODBC placeholders are positional, so the
        ' parameters must be added in the same order as the question marks; their names do not
        ' matter.
        SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values (?,?,?,'T',?,?,?,?,'*',?)"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("date", LogDay)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
        WinConnCom.Parameters.AddWithValue("cardno", Cardname)
        WinConnCom.Parameters.AddWithValue("fntick", ticket.Text)
        WinConnCom.Parameters.AddWithValue("extick", CStr(Val(addtick.Text)))
        WinConnCom.Parameters.AddWithValue("excost", CStr(SubCost))
        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        WinConnCom.ExecuteNonQuery()

        ' paybox holds one running total per brano, month, logbrano and ban '*'. Reading shows
        ' whether that row exists yet.
        SQL = "select * from paybox where ban='*' and brano=? and date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("date", YY & "-" & MM)
        WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If Not rs.Read Then
            ' If the month row does not exist, it is created with this call's tickets and cost.
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,?,?,?,?,?,'*')"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("date", YY & "-" & MM)
            WinConnCom.Parameters.AddWithValue("brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("branch", CStr(tTransfer(sbranch.Text)))
            WinConnCom.Parameters.AddWithValue("ticket", CStr(Val(addtick.Text)))
            WinConnCom.Parameters.AddWithValue("cost", CStr(SubCost))
        Else
            ' If the row exists, this call's amounts are added to it. Negative amounts from the
            ' credit-back path lower the totals.
            SQL = "update paybox set ticket=ticket+?,cost=cost+? where  brano=? and date=? and logbrano=? and ban='*'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("ticket", CStr(Val(addtick.Text)))
            WinConnCom.Parameters.AddWithValue("cost", CStr(SubCost))
            WinConnCom.Parameters.AddWithValue("brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("date", YY & "-" & MM)
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)

        End If
        ' The reader is closed before the command chosen above runs, because it still holds the
        ' connection.
        rs.Close()
        WinConnCom.ExecuteNonQuery()

        WinConn.Close()

        ' After a debit, DeGift runs once the request is fully paid. Otherwise card polling
        ' restarts for the next card. After a credit-back, DeGift always runs.
        If Not EXCOME Then

            If Not DebitOK Then
                DeGift()
            Else
                MsgBox("請續卡.....", 0, "請續卡")

                ' The RF reader and the VIP poll timer are restarted only when their flags are
                ' set.
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then

                    PressSTOP = False
                    Pollreader.Enabled = True
                End If

            End If
        Else

            DeGift()
        End If


        Exit Sub
' The error handler shows the error number and description, then closes pConn and WinConn if they
' are open.
L0:
        MsgBox(Err.Number & Err.Description, , "error")
        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        Exit Sub

    End Sub

End Class
