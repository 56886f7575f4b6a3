' Submits the card-machine operation selected by the one-letter code in xKindno to a remote HTTP
' API, then mirrors the accepted result into local ODBC databases. The click handler checks the
' form, builds an endpoint path and a hand-assembled JSON body for the code, posts it
' synchronously, and checks the reply's status field before it touches any database. After an OK
' status it opens the PCOINStr connection to update the cardno row and append a refillcoins log
' row. For codes A, C and F it also adjusts the VIPCARD stock row through the WinGiftStr
' connection. Timestamps, request text, reply text and connections are not declared locally, so
' they are state shared outside this method.
Imports ALDERIX.vgift_lib
Imports Srnetlib
Imports System.Data.Odbc

Partial Public Class urlsmall
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one submission from start to finish. A failed check shows a message box and returns
    ''' before the API call, and a non-OK reply returns before any database write, so local records
    ''' change only after the API accepts the request.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        Dim URLfnc As String = ""
        Dim codelist As String, codelistx As Integer, datalist As String, datalistx As Integer

        ' Txt_Str is cleared first so that an xKindno code matched by no case below leaves the
        ' body empty, and the handler then returns before posting.
        Txt_Str = ""
        If xKindno = "" Then
            MsgBox("未選擇作業", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        ' A and B send money as num, and G later adds it to Bonus, so a zero count is rejected;
        ' money "0" and money "abc" both give Val 0 and stop here.
        If xKindno = "A" Or xKindno = "B" Or xKindno = "G" Then
            If Val(money.Text) = 0 Then
                MsgBox("枚數不得為0", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
        End If
        ' For issue and recharge, the balance shown in coin_num must cover the requested count:
        ' coin_num 5 with money 8 is refused, and coin_num 8 with money 8 passes.
        If xKindno = "A" Or xKindno = "B" Then
            If Val(coin_num.Text) < Val(money.Text) Then
                MsgBox("小程序枚數不足,無法充值", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
        End If
        ' Builds HH:mm:ss by left-padding each part with "00" and keeping the last two characters,
        ' so hour 7 becomes "007" and then "07". LogDay is built the same way as yyyy-MM-dd, and
        ' both are taken before the call so the log row carries the submission time.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' Each case picks an endpoint and builds its body by concatenation. Text-box values go in
        ' as typed, while counts pass through Val so they are written as bare JSON numbers.
        Select Case xKindno
            Case "A" '發卡
                URLfnc = "/api/card_machine/issue"
                ' Mode 1 carries a plain count in num. device_id is sent empty and shop comes from
                ' BranchNO.
                Txt_Str = "{""member_id"":""" & member_id.Text & """,""card_no"":""" & Card_no.Text & """,""mode"":" & 1 & ",""num"":" & Val(money.Text) & ",""device_id"":"""",""shop"":""" & BranchNO & """}"
            Case "B" '續充值
                URLfnc = "/api/card_machine/recharge"
                Txt_Str = "{""member_id"":""" & member_id.Text & """,""card_no"":""" & Card_no.Text & """,""mode"":" & 1 & ",""num"":" & Val(money.Text) & ",""device_id"":"""",""shop"":""" & BranchNO & """}"
            Case "C" '正常還卡
                URLfnc = "/api/card_machine/return"
                ' The returned coin count is Coins plus Bonus, so Coins 30 and Bonus 5 send
                ' coin_num 35, and tickets are sent separately.
                Txt_Str = "{""member_id"":""" & member_id.Text & """,""card_no"":""" & Card_no.Text & """,""mode"":" & 1 & ",""coin_num"":" & Val(Coins.Text) + Val(Bonus.Text) & ",""ticket_num"":" & Val(Ticket.Text) & ",""device_id"":"""",""shop"":""" & BranchNO & """}"
            Case "D" '無卡回收
                URLfnc = "/api/card_machine/return"
                ' Uses the same return endpoint as C but with mode 2; the local update later sets
                ' the ban flag instead of clearing the member link.
                Txt_Str = "{""member_id"":""" & member_id.Text & """,""card_no"":""" & Card_no.Text & """,""mode"":" & 2 & ",""coin_num"":" & Val(Coins.Text) + Val(Bonus.Text) & ",""ticket_num"":" & Val(Ticket.Text) & ",""device_id"":"""",""shop"":""" & BranchNO & """}"
            Case "E" '執行緊急款機
                URLfnc = "/api/card_machine/return"
                ' Mode 3 sends zero coins and zero tickets whatever the form fields hold.
                Txt_Str = "{""member_id"":""" & member_id.Text & """,""card_no"":""" & Card_no.Text & """,""mode"":" & 3 & ",""coin_num"":" & 0 & ",""ticket_num"":" & 0 & ",""device_id"":"""",""shop"":""" & BranchNO & """}"
            Case "F" '發卡(兌換券)
                codelist = ""
                ' Joins column 1 of every grid row with commas and adds none after the last row,
                ' so rows "X1" and "X2" give "X1,X2" and an empty grid gives an empty code string.
                For codelistx = 0 To (Grid1.Rows.Count - 1)
                    If codelistx = (Grid1.Rows.Count - 1) Then
                        codelist = codelist & Grid1.Rows(codelistx).Cells(1).Value
                    Else
                        codelist = codelist & Grid1.Rows(codelistx).Cells(1).Value & ","
                    End If
                Next
                URLfnc = "/api/card_machine/issue"
                ' Mode 2 sends the joined codes in place of num.
                Txt_Str = "{""member_id"":""" & member_id.Text & """,""card_no"":""" & Card_no.Text & """,""mode"":" & 2 & ",""code"":""" & codelist & """,""device_id"":"""",""shop"":""" & BranchNO & """}"
            Case "G" '續充值(兌換券)
                datalist = ""
                For datalistx = 0 To (Grid1.Rows.Count - 1)
                    If datalistx = (Grid1.Rows.Count - 1) Then
                        datalist = datalist & Grid1.Rows(datalistx).Cells(1).Value
                    Else
                        datalist = datalist & Grid1.Rows(datalistx).Cells(1).Value & ","
                    End If
                Next
                URLfnc = "/api/card_machine/recharge"
                ' Same code joining and mode as F, but sent to the recharge endpoint.
                Txt_Str = "{""member_id"":""" & member_id.Text & """,""card_no"":""" & Card_no.Text & """,""mode"":" & 2 & ",""code"":""" & datalist & """,""device_id"":"""",""shop"":""" & BranchNO & """}"

        End Select
        ' From here on any runtime error jumps to errTrap, which closes the connections; errors
        ' raised in the checks and body building above are not routed there.
        On Error GoTo errTrap
        ' =========================== 執行 API ============================
        If Txt_Str = "" Then
            ' Reached only when xKindno matched none of the cases above.
            Return
        End If
        ' The full address is the base SmallURL followed by the path chosen above.
        URL = SmallURL & URLfnc
        ' A late-bound COM ServerXMLHTTP object performs the POST.
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        ' Sets the resolve, connect, send and receive timeouts, each 10 seconds given in
        ' milliseconds.
        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
        ' False makes the request synchronous, so send blocks until the reply arrives or a timeout
        ' raises an error.
        HttpClient.Open("POST", URL, False)

        ' An If-Modified-Since of 0 is a common way to ask that no cached reply be returned.
        HttpClient.setRequestHeader("If-Modified-Since", "0")
        HttpClient.setRequestHeader("Content-Type", "text/xml; charset=UTF-8")
        ' The API token travels in this custom header.
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")

        PostData = Txt_Str
        HttpClient.send(PostData)

        ' With a synchronous open, readyState is normally already 4 here; while it is not, the
        ' loop pumps UI messages so the form stays responsive.
        Do While HttpClient.readyState <> 4
            Application.DoEvents()
        Loop

        Rec_Data = HttpClient.responseText()

        JSONString = Rec_Data

        ' Only a status of exactly OK proceeds. Anything else puts the error field in Msg, shows
        ' the raw reply, clears qrcodeno and returns before any database is opened.
        If (Json("status", JSONString) <> "OK") Then
            Msg.Text = Json("error", JSONString)
            MsgBox(JSONString, MsgBoxStyle.OkOnly, "error")
            qrcodeno.Text = ""
            Exit Sub
        End If

        ' Opened only after the API succeeds, so local balances are not changed for a rejected
        ' request.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        Select Case xKindno

            Case "A"
                ' The balances returned by the API replace the displayed ones, while Coins grows
                ' locally by the requested count: Coins 10 with money 20 gives 30.
                coin_num.Text = Json("data.coin_num", JSONString)
                ticket_num.Text = Json("data.ticket_num", JSONString)
                Coins.Text = Val(Coins.Text) + Val(money.Text)
                ' Adds the count to newcredit and links the card to member_id through giftcard_no.
                SQL = "update cardno set newcredit=newcredit+'" & Val(money.Text) & "',giftcard_no=? where  card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@giftcard_no", member_id.Text)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.ExecuteNonQuery()
                ' Logs kind G with promo C01 and machine C02; the count goes into credit and money
                ' is written as 0.
                SQL = "insert into refillcoins (vtime,kindno,promono,promoname,mach_no,card_no,member_no,money,credit,bonus,user) values ('" & LogDay & " " & LogTime & "','G','C01','發卡','C02',?,?,'0','" & Val(money.Text) & "','0',?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
                pConnCom.Parameters.AddWithValue("@user", member_id.Text)
                pConnCom.ExecuteNonQuery()
                '賠卡片
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                ' Issuing uses one card from the branch's VIPCARD row: beuse rises by one while
                ' stock and talking each fall by one. Case C reverses these changes.
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='VIPCARD' and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                ' Closed right after its single update, while pConn stays open until the switch
                ' ends.
                WinConn.Close()
            ' Makes the same local writes as A, logged as promo C04, but makes no card-stock
            ' change.
            Case "B"
                coin_num.Text = Json("data.coin_num", JSONString)
                ticket_num.Text = Json("data.ticket_num", JSONString)
                Coins.Text = Val(Coins.Text) + Val(money.Text)
                SQL = "update cardno set newcredit=newcredit+'" & Val(money.Text) & "',giftcard_no=? where  card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@giftcard_no", member_id.Text)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.ExecuteNonQuery()
                SQL = "insert into refillcoins (vtime,kindno,promono,promoname,mach_no,card_no,member_no,money,credit,bonus,user) values ('" & LogDay & " " & LogTime & "','G','C04','續充值','C02',?,?,'0','" & Val(money.Text) & "','0',?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
                pConnCom.Parameters.AddWithValue("@user", member_id.Text)
                pConnCom.ExecuteNonQuery()
            Case "C"
                coin_num.Text = Json("data.coin_num", JSONString)
                ticket_num.Text = Json("data.ticket_num", JSONString)
                ' Zeroes all three balances and clears giftcard_no, unlinking the card from the
                ' member.
                SQL = "update cardno set newcredit='0',newbonus='0',newticket='0',giftcard_no='' where  card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.ExecuteNonQuery()
                ' Logs kind H, with money and credit both set to Coins plus Bonus. These are read
                ' before the fields are zeroed below, so this insert must stay ahead of the
                ' resets.
                SQL = "insert into refillcoins(vtime,kindno,promono,promoname,mach_no,card_no,member_no,money,credit,bonus,ticket,user) values ('" & LogDay & " " & LogTime & "','H','C02','正常還卡','C02',?,?,'" & (Val(Coins.Text) + Val(Bonus.Text)) & "','" & (Val(Coins.Text) + Val(Bonus.Text)) & "','0','" & Val(Ticket.Text) & "',?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
                pConnCom.Parameters.AddWithValue("@user", member_id.Text)
                pConnCom.ExecuteNonQuery()
                ' The form fields are reset only after both SQL statements have used them.
                Coins.Text = 0
                Bonus.Text = 0
                Ticket.Text = 0
                '收卡片
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                ' Mirrors A and F: beuse falls by one while stock and talking each rise by one.
                SQL = "update tmat set beuse=beuse-1,stock=stock+1,talking=talking+1 where giftno='VIPCARD' and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                WinConn.Close()

            Case "D"
                coin_num.Text = Json("data.coin_num", JSONString)
                ticket_num.Text = Json("data.ticket_num", JSONString)
                ' Unlike C, this sets ban to "*" and leaves giftcard_no as it was, and this case
                ' changes no card stock.
                SQL = "update cardno set newcredit='0',newbonus='0',newticket='0',ban='*' where  card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.ExecuteNonQuery()
                ' Logged as promo C03 with the same amount fields as C.
                SQL = "insert into refillcoins(vtime,kindno,promono,promoname,mach_no,card_no,member_no,money,credit,bonus,ticket,user) values ('" & LogDay & " " & LogTime & "','H','C03','無卡回收','C02',?,?,'" & (Val(Coins.Text) + Val(Bonus.Text)) & "','" & (Val(Coins.Text) + Val(Bonus.Text)) & "','0','" & Val(Ticket.Text) & "',?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
                pConnCom.Parameters.AddWithValue("@user", member_id.Text)
                pConnCom.ExecuteNonQuery()
                Coins.Text = 0
                Bonus.Text = 0
                Ticket.Text = 0

            Case "E"
                coin_num.Text = Json("data.coin_num", JSONString)
                ticket_num.Text = Json("data.ticket_num", JSONString)
                ' E can zero the fields before its update because its SQL uses only constants; it
                ' writes no refillcoins row.
                Coins.Text = 0
                Bonus.Text = 0
                Ticket.Text = 0
                ' Clears the balances, the ban flag and the member link in one statement.
                SQL = "update cardno set newcredit='0',newbonus='0',newticket='0',ban='',giftcard_no='' where card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.ExecuteNonQuery()
            Case "F"
                coin_num.Text = Json("data.coin_num", JSONString)
                ticket_num.Text = Json("data.ticket_num", JSONString)
                ' The on-screen Bonus grows by money, but the database adds coupon_num from the
                ' reply, so the two can differ: money 0 with coupon_num 15 leaves Bonus unchanged
                ' while newbonus rises by 15.
                Bonus.Text = Val(Bonus.Text) + Val(money.Text)
                SQL = "update cardno set newbonus=newbonus+'" & Val(Json("data.coupon_num", JSONString)) & "',giftcard_no=? where  card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@giftcard_no", member_id.Text)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.ExecuteNonQuery()
                ' Logged as promo C11 with the coupon count in bonus and zero in money and credit.
                SQL = "insert into refillcoins (vtime,kindno,promono,promoname,mach_no,card_no,member_no,money,credit,bonus,user) values ('" & LogDay & " " & LogTime & "','G','C11','發卡(兌換券)','C02',?,?,'0','0','" & Val(Json("data.coupon_num", JSONString)) & "',?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
                pConnCom.Parameters.AddWithValue("@user", member_id.Text)
                pConnCom.ExecuteNonQuery()
                '賠卡片
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                ' Same card-stock change as A, since F also issues a card.
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='VIPCARD' and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                WinConn.Close()

            Case "G"
                coin_num.Text = Json("data.coin_num", JSONString)
                ticket_num.Text = Json("data.ticket_num", JSONString)
                Bonus.Text = Val(Bonus.Text) + Val(money.Text)
                ' Same bonus logic as F, applied to an already issued card, with no stock change.
                SQL = "update cardno set newbonus=newbonus+'" & Val(Json("data.coupon_num", JSONString)) & "',giftcard_no=? where  card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@giftcard_no", member_id.Text)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.ExecuteNonQuery()
                ' Logged as promo C14.
                SQL = "insert into refillcoins (vtime,kindno,promono,promoname,mach_no,card_no,member_no,money,credit,bonus,user) values ('" & LogDay & " " & LogTime & "','G','C14','續充值(兌換券)','C02',?,?,'0','0','" & Val(Json("data.coupon_num", JSONString)) & "',?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                pConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
                pConnCom.Parameters.AddWithValue("@user", member_id.Text)
                pConnCom.ExecuteNonQuery()

        End Select

        ' Reached only when every statement above succeeded; any error takes the errTrap path
        ' instead.
        pConn.Close()

        ' Shows the raw reply, with the request body as the box title.
        MsgBox(JSONString, MsgBoxStyle.OkOnly, Txt_Str)
        ' Raises Button6's click handler once the operation succeeds.
        Button6.PerformClick()
        ' Keeps the success path from falling through into errTrap.
        Exit Sub
errTrap:
        ' WinConn may still refer to a connection from an earlier click, and closing an already
        ' closed OdbcConnection raises no error.
        If WinConn IsNot Nothing Then WinConn.Close()
        If pConn IsNot Nothing Then pConn.Close()
        ' JSONString is not cleared at the start, so if the failure happened before the reply was
        ' read, this shows the previous run's reply.
        MsgBox(Err.Description & vbCrLf & JSONString, MsgBoxStyle.OkOnly, "Error Code: " & Err.Number)
    End Sub

End Class
