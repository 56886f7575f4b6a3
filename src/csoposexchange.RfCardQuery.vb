' Reads a VIP card through the RF reader, checks it, fills the form with its data, verifies it
' against the branch and card tables, and shows the ticket counts on the customer display. The
' first card read gives the kind, branch, issue date and member number. A second read then picks
' the path: if its member number differs, the rest of the data is decoded from the card itself
' (SelReader 2). Otherwise the card is announced to the web service and its data is loaded from
' the card table (SelReader 1). Any runtime error jumps to the tn handler, and each early exit
' leaves ReadCardOnly at 2.
Imports SrCardReader
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports System.Threading

Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    Sub CardDES()
        Dim tx As Integer
        Dim searching As Boolean

        searching = True
        ClearData()
        On Error GoTo tn
        ' ReadCardOnly is set back to 1 only after a full successful query near the end.
        ReadCardOnly = 2
        InsrtMSG.Visible = False
        _cardPolling.StopPolling()
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) '請使用VIP卡進行加值
            Exit Sub
        End If

        ' Only the kind codes "M" and "O" in byte 2 are accepted as VIP cards.
        If SelData("C", ResData, 2, 1) <> "M" And SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) '請使用VIP卡進行加值
            Exit Sub
        End If
        kindclass.Text = SelData("C", ResData, 2, 1)

        brano.Text = SelData("C", ResData, 3, 4)

        ' HexDec turns the four bytes into a digit string, and the next line splits it as
        ' 4/2/rest, so 12345678 becomes 1234/56/78.
        isudate.Text = Trim(HexDec(SelData("H", ResData, 7, 4)))

        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 11, 12)

        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) '請使用VIP卡進行加值
            Exit Sub
        End If
        ' A member number in the second read that differs from the first read's means the card
        ' carries its own balance data.
        If memberno.Text <> SelData("C", ResData, 34, 12) Then
            ' A kind byte of FF or 00 in the second read is rejected before the checksum is
            ' computed.
            If SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) '請使用VIP卡進行加值
                Exit Sub
            ElseIf SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) '請使用VIP卡進行加值
                Exit Sub
            End If
            ' The checksum starts from 2 and adds bytes 2 through 25, modulo 256. For example,
            ' bytes summing to 300 give 302 mod 256 = 46. Byte 26 must equal that result or be
            ' 255.
            DataChecksum = 2
            For tx = 2 To 25
                DataChecksum = DataChecksum + SelData("A", ResData, tx, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If SelData("A", ResData, 26, 1) <> DataChecksum And SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error" '讀卡檢查碼錯誤
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) '請使用VIP卡進行加值
                Exit Sub
            End If

            kindno.Text = SelData("C", ResData, 2, 1)
            storeno.Text = HexDec(SelData("H", ResData, 3, 2))
            ' The card number is zero-padded to eight digits, so 1234 becomes "00001234".
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 8)
            credit.Text = HexDec(SelData("H", ResData, 8, 3))
            ticket.Text = HexDec(SelData("H", ResData, 11, 3))
            level.Text = SelData("C", ResData, 14, 1)
            point.Text = Val(HexDec(SelData("H", ResData, 15, 3)))
            redate.Text = Trim(HexDec(SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            total.Text = HexDec(SelData("H", ResData, 23, 3))
            ' newtick is the card's tickets minus the amount in addtick.
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)

            SelReader = 2 '三代卡
        Else
            SelReader = 1 '二代卡
        End If

        ' Only the SelReader 1 path does more work here. The SelReader 2 path already filled the
        ' fields from the card.
        Select Case SelReader
            Case 1
                On Error GoTo tn
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) '請使用VIP卡進行加值
                    Exit Sub
                End If
                card_no.Text = SelData("HC", ResData, 18, 5)


                ' The JSON request carries the booth-prefixed machine number, the card number and
                ' a value of 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" + userlogin.Booth_No + """,""card_no"":""" +
                    card_no.Text + """,""value"":" + CStr(0) + "}}"
                tx = 0
                ' The loop makes at most three attempts while CardRD stays true. If all three
                ' fail, execution still continues to the database lookup below.
                While searching = True And CardRD = True And tx < 3
                    tx = tx + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    ' A new ServerXMLHTTP object is made for each attempt, with 10-second
                    ' timeouts. Open is called with False, so send is synchronous.
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)

                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop

                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data

                    ' An exstatus of "0" stops polling and ends the loop. Any other reply waits
                    ' one second before the next attempt.
                    If Json("exstatus", JSONString) = "0" Then '系統回傳卡片已註冊,可進行加值
                        _cardPolling.StopPolling()
                        Exit While
                    Else
                        Msg.Text = "尋找中......"
                        TimeDelay(1000)
                    End If
                End While

                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()

                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()

                ' The card must match the member number, the card_no from the card, and the
                ' logged-in branch. When nothing matches, every connection is closed and memberno
                ' is cleared.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                End If
                member_no.Text = Pcrs.Item("member_no")
                kindno.Text = Pcrs.Item("cardkind")
                storeno.Text = Pcrs.Item("storeno")
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs.Item("cardno"))), 8)
                ' The shown credit is the sum of newcredit and newbonus.
                credit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
                ticket.Text = Pcrs.Item("newticket")
                level.Text = Pcrs.Item("class")
                point.Text = Pcrs.Item("lastpoint")
                ' This path formats redate as year-MM-DD with zero padding. The card path uses
                ' slashes instead.
                redate.Text = Trim(Str(Year(Pcrs.Item("lastdate")))) & "-" &
                    Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Pcrs.Item("lastdate")))), 2) & "-" &
                    Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs.Item("lastdate")))), 2)
                total.Text = Pcrs.Item("amount")
                newtick.Text = Val(ticket.Text) - Val(addtick.Text)
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()

                MsgBox("讀卡完成", MsgBoxStyle.OkOnly, JSONString)
            Case Else
        End Select

        ' Cardname is brano followed by the card number, trimmed to fill ten characters. With
        ' brano "AB12" and cardno "00001234", Str gives "1234", the right 6 characters of
        ' "00000001234" are "001234", and Cardname becomes "AB12001234".
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' The branch name is filled only when brano has a row. Otherwise sbranch keeps its earlier
        ' text.
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            sbranch.Text = rs.Item("branch")
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' The card row is matched on the numeric values of cardno and storeno. If no row is found,
        ' the query still completes without either check.
        SQL = "select * from cardno where cardno='" + CStr(Val(cardno.Text)) + "' and storeno='" + CStr(Val(storeno.Text)) + "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' A ban value of "*" marks a locked card. Both rejections below close the reader and
            ' connection and turn Pollreader back on.
            If Pcrs.Item("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Pollreader.Enabled = True
                Exit Sub
            ElseIf Pcrs.Item("cardkind") <> "C" Then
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

        Msg.Text = "查詢完成請取回卡片"
        ReadCardOnly = 1
        ' The display is cleared with a form feed. The original and remaining ticket counts are
        ' then written right-aligned in 20 characters, after escape sequences with "qE" and "qF".
        If LCD > 0 Then
            Send_Display(LCD, Chr(&HC)) '清除螢幕
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right((Space(20) & Trim(Str(ticket.Text))), 20)
            Send_Display(LCD, Chr(&H1B) & "qE" & LcdData & Chr(&HD))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right((Space(20) & Trim(Str(newtick.Text))), 20)
            Send_Display(LCD, Chr(&H1B) & "qF" & LcdData & Chr(&HD))
        End If

        Exit Sub
' The error handler stops polling, hides the insert prompt, shows the error number and
' description, and closes whichever connection is still open.
tn:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(CStr(Err().Number) & Err().Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then : pConn.Close() : End If
        If WinConn.State = ConnectionState.Open Then : WinConn.Close() : End If
    End Sub

End Class
