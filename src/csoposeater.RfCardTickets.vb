Imports System.Xml.XPath
Imports System.IO.Ports
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports QRCoder
Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads a ticket card, checks it and works out the new balance from vticket. For a card that
    ''' keeps its balance in its own record (SelReader 2), it also rewrites that record before
    ''' EditPoint saves to the database. Each rejection returns before EditPoint, so nothing is
    ''' saved.
    ''' </summary>
    Public Sub RF_Start()
        Dim x, i, j As Integer
        Dim mm, dd, yyyy As String
        Dim tmplogday As String
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2) 'hh:mm:ss
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) 'yyyy-mm-dd
        member_no.Text = ""
        card_no.Text = ""
        yyyy = Trim(Str(Year(Today))) ' yyyy
        mm = Strings.Right("00" + Trim(Str(Month(Today))), 2) 'mm
        dd = Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) 'dd 
        debticket = 0
        ' addtick starts as the entered amount. A negative amount takes tickets off, which is why
        ' the balance checks below test for a result below zero. The new-card fee can reduce it
        ' later.
        addtick.Text = Val(vticket.Text)
        InsrtMSG.Visible = False
        ' Polling is stopped so the reader stays on this card while it is processed. The
        ' rejections below turn reading back on: through polling when RF_ST is set, or by clearing
        ' PressSTOP and enabling Pollreader when VIP_ST is set.
        _cardPolling.StopPolling()
        ' A zero amount returns before any card read.
        If vticket.Text = 0 Then Exit Sub

        ' In the first record, character 2 is the card kind, 3 to 6 the branch number, bytes 7 to
        ' 10 the issue date and characters 11 to 22 the member number.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片" '"Read Card Error Please Take a New Card"
            MsgBox("請換其他卡或按F8轉兌換券", MsgBoxStyle.OkOnly, "取消") '"Please choose another Card or hit F8 to exchange gift")
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Only kinds M and O go on; any other value is refused with the msgnotvip message.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLang(userlogin.Area_Loca, "msgnotvip") '===>"查無此卡號"
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror")) '===>"查無此卡號"
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
        brano.Text = Pcoin_Data.SelData("C", ResData, 3, 4)
        ' The four bytes hold the date as an eight-digit yyyymmdd number. HexDec gives back those
        ' digits, and the next line splits them 4/2/rest into yyyy/mm/dd. A result that is not a
        ' date falls back to today.
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If Not IsDate(isudate.Text) Then isudate.Text = LogDay
        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        ' The second record is read here, and its contents decide which path the card takes.
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片" '"Read Card Error Please Take a New Card"
            MsgBox("請換其他卡或按F8轉兌換券", MsgBoxStyle.OkOnly, "取消") '"Please choose another Card or hit F8 to exchange gift")
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub

        End If
        ' If the first record's member number equals the 12 characters at 34 of the second record,
        ' the balance lives in the database (SelReader 1). Otherwise the second record holds the
        ' balance itself, and it is parsed, checked and later rewritten here (SelReader 2).
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            ' A kind byte of FF or 00 is rejected before the checksum is tested.
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                InsrtMSG.Visible = True
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror") '===>寫卡有誤                
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror")) '===>"查無此卡號"
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub

            End If
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片" '"Read Card Error Please Take a New Card"
                MsgBox("請換其他卡或按F8轉兌換券", MsgBoxStyle.OkOnly, "取消") '"Please choose another Card or hit F8 to exchange gift")
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub

            End If
            ' The checksum starts at 2 and adds bytes 2 to 25, modulo 256. For example, bytes
            ' summing to 1000 give 1002 mod 256 = 234. Byte 26 must equal it or be 255, which is
            ' also accepted.
            DataChecksum = 2
            For x = 2 To 25
                DataChecksum += Pcoin_Data.SelData("A", ResData, x, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror")) '===>"查無此卡號"
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub

            End If

            ' This is tested on the raw card balance before any field is filled, so a card that
            ' falls short leaves the display unchanged.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) + Val(addtick.Text) < 0 Then
                connActive = False
                Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow") '===>彩票數不足
                MsgBox(GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror")) '===>"彩票數不足"
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub

            End If

            ' The layout is: 3-4 store number, 5-7 card number, 8-10 credit, 11-13 tickets, 14
            ' level, 15-17 points, 18 flag, 19-22 last date, 23-25 total. Multi-byte numbers are
            ' read as hex and turned into decimal.
            kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
            cardno.Text = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))

            ' A point value above 100000 is shown as 0.
            If Val(point.Text) > 100000 Then point.Text = 0
            Flag.Text = Pcoin_Data.SelData("C", ResData, 18, 1)
            redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            If Not IsDate(redate.Text) Then redate.Text = isudate.Text
            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
            newtick.Text = Val(ticket.Text) + Val(addtick.Text)
            ' A card not of kind M whose flag is not 1 pays the new-card fee. The fee is the
            ' newticket field, not newtick, and it comes out of the new balance. Example: ticket
            ' 500, addtick 100 and fee 50 give newtick 550, debticket 50 and addtick 50.
            If Val(Flag.Text) <> 1 And kindclass.Text <> "M" Then
                ' DefaultButton2 makes No the default answer, so only an explicit Yes charges the
                ' fee. No returns without saving.
                Result = MsgBox("新卡需扣彩票 " & newticket & " 張", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, " 申請新卡")
                If Result = MsgBoxResult.Yes Then
                    If Val(newtick.Text) - newticket < 0 Then
                        connActive = False
                        Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow") '===>彩票數不足
                        MsgBox(GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror")) '===>"彩票數不足"
                        InsrtMSG.Visible = True
                        If RF_ST Then _cardPolling.start(cbReader)
                        If VIP_ST Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub

                    End If
                Else
                    connActive = False
                    Msg.Text = "請取回卡片"
                    MsgBox("請換其他卡或按F8轉兌換券", MsgBoxStyle.OkOnly, "取消")
                    InsrtMSG.Visible = True
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub

                End If
                newtick.Text = Val(newtick.Text) - newticket
                debticket = newticket
                ' addtick becomes the net change after the fee, and that is the value EditPoint
                ' logs. EditPoint adds debticket to the daily newticket and tickin totals.
                addtick.Text = Val(newtick.Text) - Val(ticket.Text)
            End If
            ' SelReader tells EditPoint which update to run and which log tables to write.
            SelReader = 2
        Else

            SelReader = 1
        End If

        Select Case SelReader
            Case 1
                ' The error handler is armed only here, so errors on the SelReader 2 path never
                ' reach readerr.
                On Error GoTo readerr
                ' This read gives the card identifier. card_no is the 5 bytes from character 18,
                ' taken in the "HC" form of SelData.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    Msg.Text = "請取回卡片"
                    MsgBox("請換其他卡或按F8轉兌換券", MsgBoxStyle.OkOnly, "取消")
                    connActive = False
                    _cardPolling.start(cbReader)

                    Exit Sub

                End If
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)
                ' The request names the booth as mach_no and sends a value of 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                i = 0
                ' There are at most three attempts, and none when CardRD is False. The database
                ' lookup below runs whether or not any reply reported success.
                While CardRD = True And i < 3
                    i += 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    ' Each attempt uses a new request object. The four timeouts (resolve, connect,
                    ' send, receive) are 10 seconds each, and opening with False makes send
                    ' synchronous.
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    ' Window messages are pumped until the request reports that it is complete
                    ' (state 4).
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    ' An exstatus of 0 ends the search. Any other value waits one second before
                    ' the next attempt.
                    If Val(Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit While
                    Else
                        Msg.Text = "尋找中......"
                        Pcoin_Data.TimeDelay(1000)
                    End If
                End While

                ' WinConn is opened here but only closed again on each exit from this case.
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' ODBC binds the three ? markers by position, so the order of the parameters
                ' matters and their names do not.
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
                    Msg.Text = "已完成跨店搜尋,查無此卡號......." '"Invalid Card Number"
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號") '"無此卡號"
                    memberno.Text = ""
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub

                End If
                ' This is the same balance check as the card path, made against the newticket
                ' column.
                If Pcrs("newticket") + Val(addtick.Text) < 0 Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    connActive = False
                    Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow") '===>彩票數不足
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    MsgBox(GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror")) '===>"彩票數不足"
                    Msg.Text = "VIP Card" & GLang(userlogin.Area_Loca, "msgremove")
                    Exit Sub

                End If

                ' Flag is set to 1 for a database account. EditPoint's FUNCARD stock change
                ' requires a Flag other than 1.
                Flag.Text = "1"
                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Strings.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                ' The credit shown is the sum of newcredit and newbonus.
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                If Val(point.Text) > 100000 Then point.Text = 0
                If IsDate(Pcrs("lastdate")) Then
                    ' Dates from the database are shown as yyyy-mm-dd, while the card path shows
                    ' yyyy/mm/dd.
                    redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Strings.Right("00" + Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                Else
                    redate.Text = LogDay
                End If

                total.Text = Pcrs("amount")
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()

            Case 2

        End Select

        ' Cardname is reset so it stays empty when no branch row matches. EditPoint writes it into
        ' the log rows.
        Cardname = ""
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            sbranch.Text = rs("branch")
            ' Cardname is the branch number followed by the card number, padded with zeros so both
            ' together fill 10 characters. Example: a 4-character branch and card number 1234 give
            ' the branch followed by "001234".
            Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        '===============================
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' This is the same cardno and storeno lookup EditPoint uses to choose between insert and
        ' update. Val drops the leading zeros of cardno. A card with no row passes here and is
        ' inserted later.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader


        If Pcrs.Read Then
            ' A ban value of "*" marks a locked card.
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub

            End If
            ' Only cardkind C may be used; any other kind is refused as an attached card.
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub

            End If
        End If
        Pcrs.Close()
        pConn.Close()


        ' The time stamps are refreshed so EditPoint records the time after the dialogs, not the
        ' time the card was first read.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2) 'hh:mm:ss
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) 'yyyy-mm-dd

        ' Today as an eight-digit yyyymmdd number, written to the card as the last-use date.
        tmplogday = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If SelReader = 2 Then
            Dim CardRecord As String

            ' This copy carries a leading 02 field so the fields sit at positions 2 to 25, as in
            ' the record read above, and the same checksum loop applies. The kind written is 67
            ' (C), the level is N and the flag is Asc(1), the character 1, so the fee is not asked
            ' for again on the next read.
            CardRecord = ("02," & 67 & "," & Pcoin_Data.DecByte(2, (Hex(Val(storeno.Text)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(cardno.Text)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(credit.Text)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(newtick.Text)))) & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, (Hex(Val(point.Text)))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, (Hex(Val(tmplogday)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(total.Text)))))
            DataChecksum = 2

            For j = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", CardRecord, j, 1)
            Next
            DataChecksum = DataChecksum Mod 256

            ' The record actually written drops the 02 field, appends the checksum and ends with
            ' five zeros.
            CardRecord = (67 & "," & Pcoin_Data.DecByte(2, (Hex(Val(storeno.Text)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(cardno.Text)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(credit.Text)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(newtick.Text)))) & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, (Hex(Val(point.Text)))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, (Hex(Val(tmplogday)))) & "," & Pcoin_Data.DecByte(3, (Hex(Val(total.Text)))) & "," & DataChecksum & ",0,0,0,0,0")

            ' A failed write returns before EditPoint, so no database row or log is changed for
            ' this transaction.
            ResData = RF_Write(ViPIDSTR, 6, CardRecord)
            If ResData <> "OK" Then
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror") '===>寫卡錯誤
                MsgBox(GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If
        End If

        ' EditPoint saves the balance and logs, then resets the form. Exit Sub keeps the normal
        ' path from falling into readerr.
        EditPoint()
        Exit Sub
' This is reached only from errors raised after the handler was armed in case 1. It shows the
' error number and text and closes whichever connection is still open.
readerr:
        _cardPolling.StopPolling()
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()

    End Sub


End Class
