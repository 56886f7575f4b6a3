Imports System.Data.Odbc
Imports System.IO.Ports
Imports SRCardReader
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    Private Sub Post_Data()
        Dim jsonArray(3) As String
        Dim URL As String
        Dim Json_Item As String
        Dim ticket_val As Long, tmp_str, err_code As String
        Dim ad_tick As Long
        Dim statusMsg As String
        Dim ok_data As String
        Dim payParams() As Object
        ' Builds the hh:mm:ss and yyyy-mm-dd stamps. LogDay and LogTime together form the vtime
        ' sent in every posted item and written to subpaybox.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' YY and MM make up the "yyyy-mm" month key used for the paybox row.
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' QR exchanges are booked under the branch code "CSO". That code, rather than a card's own
        ' branch, goes into the subpaybox and paybox rows.
        sbranch.Text = "CSO"
        brano.Text = "CSO"
        member_no.Text = ""
        card_no.Text = ""
        ' addtick starts as the full amount still to collect. It is lowered or negated below
        ' before it is stored.
        addtick.Text = exticket.Text
        ' From here, any runtime error jumps to err1. Items already posted to the service and rows
        ' already written are not undone.
        On Error GoTo err1
        'checksum
        tmp_str = ""
        Dim k As Integer = 0
        ' Splits the QR text on commas and carriage returns into jsonArray. The array has four
        ' entries, so at most three separators fit, and only the first three fields are used. For
        ' example, "A1,B2,C3" gives CODE A1, BIRTHDAY B2 and CHECKSUM C3.
        For kk As Integer = 1 To Len(QrCode.Text)
            If Mid(QrCode.Text, kk, 1) <> "," And Asc(Mid(QrCode.Text, kk, 1)) <> 13 Then
                tmp_str = tmp_str + Mid(QrCode.Text, kk, 1)
            Else
                jsonArray(k) = tmp_str
                k += 1
                tmp_str = ""
            End If
        Next
        ' The text after the last separator is stored as the final field.
        jsonArray(k) = tmp_str
        Dim SECRET_KEY As String = "YOUR_API_TOKEN"
        Dim CODE As String
        Dim BIRTHDAY As String
        Dim CHECKSUM As String
        CODE = jsonArray(0)
        BIRTHDAY = jsonArray(1)
        CHECKSUM = jsonArray(2)
        ' Recomputes the checksum from code, birthday and the secret key through getMd5Hash, and
        ' compares it without regard to case. A mismatch asks for a new QR code and stops before
        ' any request is made.
        Dim CHECKSUM_CHECKUP As String = getMd5Hash(CODE & BIRTHDAY & SECRET_KEY)
        If UCase(CHECKSUM_CHECKUP) <> UCase(CHECKSUM) Then
            MsgBox("請重產生二維碼", vbOKOnly, "Checksum error")
            Return
        End If
        ' The first GET turns the code into a member_id. Below, that value serves as both the
        ' member number and the card number.
        URL = SmallURL + "/api/legacy/getMemberByCode/" + CODE
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
        HttpClient.Open("GET", URL, False)
        HttpClient.setRequestHeader("Content-Type", "application/json")
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
        ' Open was called with False, so send is synchronous. The loop only pumps messages if
        ' readyState has not yet reached 4.
        HttpClient.send()
        While HttpClient.readyState <> 4
            Application.DoEvents()
        End While
        Rec_Data = HttpClient.responseText
        JSONString = Rec_Data
        ok_data = ""
        statusMsg = vgift_lib.Json("status", JSONString)
        ' A status of "ERROR" stops the method with a no-such-card message. Any other status
        ' stores member_id in ok_data.
        If UCase(statusMsg) = "ERROR" Then    'Search Status is Json Resule 
            err_code = vgift_lib.Json("error", JSONString)
        Else
            ok_data = vgift_lib.Json("member_id", JSONString)
        End If
        If UCase(statusMsg) = "ERROR" Then
            MsgBox("無此卡號", vbOKOnly, "Error")
            Return
        End If
        ' The second GET fetches the member's current ticket balance.
        URL = SmallURL + "/api/legacy/ticket/num/" + ok_data
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
        HttpClient.Open("GET", URL, False)
        HttpClient.setRequestHeader("Content-Type", "application/json")
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
        HttpClient.send()
        While HttpClient.readyState <> 4
            Application.DoEvents()
        End While
        Rec_Data = HttpClient.responseText
        JSONString = Rec_Data
        statusMsg = vgift_lib.Json("status", JSONString)
        ' Only status "OK" continues. Val converts the value text, so a non-numeric value reads as
        ' 0.
        If UCase(statusMsg) = "OK" Then
            ticket_val = Val(vgift_lib.Json("value", JSONString))
        Else
            MsgBox("無此卡號", vbOKOnly, "Error")
            Return
        End If
        memberno.Text = ok_data
        ticket.Text = ticket_val
        cardno.Text = ok_data
        ' Every exchange or reversal below is POSTed to this member's ticket endpoint.
        URL = SmallURL + "/api/legacy/ticket/" + ok_data
        ' Normal exchange. Either the balance covers the amount, or the member chooses to spend
        ' the whole balance and continue with another card.
        If EXCOME = False Then
            If ticket_val >= Val(exticket.Text) Then
                newtick.Text = ticket_val - Val(exticket.Text)
                ' Without a combined debit, one EX item is posted per filled grid row. For each
                ' row, a positive cell 6 below cell 2 is used; otherwise cell 2 times cell 4
                ' percent, with no rounding here. The posted ticket count is that value times cell
                ' 3. For example, cell2=100, cell4=80 and cell3=2 give 160; with cell6=70 they
                ' give 140.
                If ComboEX = False Then
                    For i As Integer = 0 To Grid1.Rows.Count - 1
                        If Trim(Grid1.Rows(i).Cells(0).Value) <> "" Then
                            If (Grid1.Rows(i).Cells(6).Value > 0 And Val(Grid1.Rows(i).Cells(6).Value) < Val(Grid1.Rows(i).Cells(2).Value)) Then
                                ad_tick = Val(Grid1.Rows(i).Cells(6).Value)
                            Else
                                ad_tick = Val(Grid1.Rows(i).Cells(2).Value) * Val(Grid1.Rows(i).Cells(4).Value) / 100
                            End If
                            Json_Item = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "EX" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" & Chr(34) & "vtime" & Chr(34) & ":" & Chr(34) & LogDay & " " & LogTime & Chr(34) & "," & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & ok_data & Chr(34) & "," & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," & Chr(34) & "ticket" & Chr(34) & ":" & Chr(34) & (ad_tick * Val(Grid1.Rows(i).Cells(3).Value)) & Chr(34) & "," & Chr(34) & "price" & Chr(34) & ":" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "giftno" & Chr(34) & ":" & Chr(34) & Grid1.Rows(i).Cells(0).Value & Chr(34) & "," & Chr(34) & "gift" & Chr(34) & ":" & Chr(34) & e_char(Grid1.Rows(i).Cells(1).Value) & Chr(34) & "}}"
                            HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                            HttpClient.Open("POST", URL, False)
                            HttpClient.setRequestHeader("Content-Type", "application/json")
                            HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
                            HttpClient.send(Json_Item)
                            While HttpClient.readyState <> 4
                                Application.DoEvents()
                            End While
                            Rec_Data = HttpClient.responseText
                            JSONString = Rec_Data
                        End If
                    Next
                Else
                    ' After an earlier partial debit, the exchange is posted as one combined DEBIT
                    ' item for the remaining exticket amount.
                    ComboEX = True
                    Json_Item = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "EX" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" & Chr(34) & "vtime" & Chr(34) & ":" & Chr(34) & LogDay & " " & LogTime & Chr(34) & "," & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & ok_data & Chr(34) & "," & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," & Chr(34) & "ticket" & Chr(34) & ":" & Chr(34) & Val(exticket.Text) & Chr(34) & "," & Chr(34) & "price" & Chr(34) & ":" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "giftno" & Chr(34) & ":" & Chr(34) & "DEBIT" & Chr(34) & "," & Chr(34) & "gift" & Chr(34) & ":" & Chr(34) & "合併兌換" & Chr(34) & "}}"
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
                    HttpClient.send(Json_Item)
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                End If
                ' DebitOK False makes the end of the method call DeGift. Cost is prorated by
                ' tickets: Tcost 500, ToTalPoint 1000 and addtick 300 give 150.00.
                DebitOK = False
                SubCost = Math.Round((Tcost / ToTalPoint) * Val(addtick.Text), 2)
            Else
                ' The balance is too low. Yes posts the whole balance as a combined DEBIT and
                ' leaves the remainder in exticket. With exticket 500 and a balance of 300,
                ' exticket becomes 200 and DebTotal grows by 300.
                Result = MsgBox("彩票數不足是否續卡使用？", vbYesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                If Result = vbYes Then
                    ' ComboEX True makes the next card post its share as a single combined item.
                    ComboEX = True
                    Json_Item = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "EX" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" & Chr(34) & "vtime" & Chr(34) & ":" & Chr(34) & LogDay & " " & LogTime & Chr(34) & "," & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & ok_data & Chr(34) & "," & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," & Chr(34) & "ticket" & Chr(34) & ":" & Chr(34) & ticket_val & Chr(34) & "," & Chr(34) & "price" & Chr(34) & ":" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "giftno" & Chr(34) & ":" & Chr(34) & "DEBIT" & Chr(34) & "," & Chr(34) & "gift" & Chr(34) & ":" & Chr(34) & "合併兌換" & Chr(34) & "}}"
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
                    HttpClient.send(Json_Item)
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    newtick.Text = 0
                    addtick.Text = ticket_val
                    exticket.Text = Val(exticket.Text) - ticket_val
                    DebTotal = DebTotal + ticket_val
                    SubCost = Math.Round((Tcost / ToTalPoint) * ticket_val, 2)
                    DebitOK = True
                Else
                    ' No cancels the exchange. If earlier cards were already debited, one CB item
                    ' returns their DebTotal tickets. The form is then reset through Button2, and
                    ' no database rows are written.
                    If DebTotal > 0 Then
                        Json_Item = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "CB" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" & Chr(34) & "vtime" & Chr(34) & ":" & Chr(34) & LogDay & " " & LogTime & Chr(34) & "," & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & ok_data & Chr(34) & "," & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," & Chr(34) & "ticket" & Chr(34) & ":" & Chr(34) & DebTotal & Chr(34) & "," & Chr(34) & "price" & Chr(34) & ":" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "giftno" & Chr(34) & ":" & Chr(34) & "DEBIT" & Chr(34) & "," & Chr(34) & "gift" & Chr(34) & ":" & Chr(34) & "取消兌換" & Chr(34) & "}}"
                        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                        HttpClient.Open("POST", URL, False)
                        HttpClient.setRequestHeader("Content-Type", "application/json")
                        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
                        HttpClient.send(Json_Item)
                        While HttpClient.readyState <> 4
                            Application.DoEvents()
                        End While
                        Rec_Data = HttpClient.responseText
                    End If
                    MsgBox("已取消兌換....", vbOKOnly, "取消兌換")
                    Button2.PerformClick()
                    Return
                End If
                DebitOK = True
            End If
        Else
            ' EXCOME reverses an exchange. SubCost and addtick are negated so the paybox totals
            ' drop. Each filled row is posted as a CB item using the same per-row ticket rule as
            ' above. This path makes no balance check.
            SubCost = -1 * SubCost
            addtick.Text = -1 * Val(addtick.Text)
            For i As Integer = 0 To Grid1.Rows.Count - 1
                If Trim(Grid1.Rows(i).Cells(0).Value) <> "" Then
                    If (Grid1.Rows(i).Cells(6).Value > 0 And Val(Grid1.Rows(i).Cells(6).Value) < Val(Grid1.Rows(i).Cells(2).Value)) Then
                        ad_tick = Val(Grid1.Rows(i).Cells(6).Value)
                    Else
                        ad_tick = Val(Grid1.Rows(i).Cells(2).Value) * Val(Grid1.Rows(i).Cells(4).Value) / 100
                    End If
                    Json_Item = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "CB" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" & Chr(34) & "vtime" & Chr(34) & ":" & Chr(34) & LogDay & " " & LogTime & Chr(34) & "," & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & ok_data & Chr(34) & "," & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," & Chr(34) & "ticket" & Chr(34) & ":" & Chr(34) & (ad_tick * Val(Grid1.Rows(i).Cells(3).Value)) & Chr(34) & "," & Chr(34) & "price" & Chr(34) & ":" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "giftno" & Chr(34) & ":" & Chr(34) & Grid1.Rows(i).Cells(0).Value & Chr(34) & "," & Chr(34) & "gift" & Chr(34) & ":" & Chr(34) & e_char(Grid1.Rows(i).Cells(1).Value) & Chr(34) & "}}"
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
                    HttpClient.send(Json_Item)
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                End If
            Next
        End If
        ' subpaybox gets one row per debit. fntick is the balance before the exchange, extick the
        ' tickets taken (negative under EXCOME), and excost the prorated cost.
        Cardname = ok_data
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values (?,?,?,'T',?,?,?,?,'*',?)"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("date", LogDay)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
        WinConnCom.Parameters.AddWithValue("cardno", Cardname & "")
        WinConnCom.Parameters.AddWithValue("fntick", ticket.Text)
        WinConnCom.Parameters.AddWithValue("extick", CStr(Val(addtick.Text)))
        WinConnCom.Parameters.AddWithValue("excost", CStr(SubCost))
        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        WinConnCom.ExecuteNonQuery()
        ' paybox holds one row per branch, login branch and month. The row is inserted on first
        ' use, and ticket and cost are added to it afterwards.
        SQL = "select * from paybox where ban='*' and brano=? and date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("date", YY & "-" & MM)
        WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
        rs = WinConnCom.ExecuteReader()
        If rs.Read = False Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,?,?,?,?,?,'*')"
            payParams = New Object() {userlogin.Branch_NO & "", YY & "-" & MM, brano.Text, vgift_lib.tTransfer(sbranch.Text) & "", CStr(Val(addtick.Text)), CStr(SubCost)}
        Else
            SQL = "update paybox set ticket=ticket+?,cost=cost+? where  brano=? and date=? and logbrano=? and ban='*'"
            payParams = New Object() {CStr(Val(addtick.Text)), CStr(SubCost), brano.Text, YY & "-" & MM, userlogin.Branch_NO & ""}
        End If
        ' The reader is closed first because the same connection runs the next command.
        rs.Close()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' ODBC binds ? markers by position and ignores the parameter names. payParams must
        ' therefore follow the order of the ? marks in whichever SQL was chosen.
        For Each payParam As Object In payParams
            WinConnCom.Parameters.AddWithValue("?", payParam)
        Next
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()
        ' A partial debit restarts polling for the next card. Otherwise, and always under EXCOME,
        ' the exchange finishes through DeGift.
        If EXCOME = False Then
            If DebitOK = False Then
                DeGift()
            Else
                MsgBox("請續卡.....", vbOKOnly, "請續卡")
                If RF_ST = True Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
            End If
        Else
            DeGift()
        End If
        Return
err1:
        ' Shows the error number and text, then closes any connection left open.
        MsgBox(Err.Number & Err.Description, vbOKOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
    End Sub
End Class
