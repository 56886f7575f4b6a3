Imports System.ComponentModel
Imports SrCardReader.SrCardReader
Imports System.Net.Mail
Imports System.Web
Imports System.Math
Imports EZWeb.ConvertType
Imports EZWeb.ezweb
Imports QRCoder

Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a member card, shows its ticket and account fields, and checks the card against the
    ''' branch and card tables. On the local path, a card with a blank member number is also bound
    ''' here. Nothing in this routine writes the card's ticket balance.
    ''' </summary>
    Public Sub CardDES()
        Dim isudd As String
        Dim chk, i As Integer
        Dim no_state As Boolean
        Dim searching As Boolean = True
        ClearData()
        ' isudd holds today as an eight-digit year-month-day string, with month and day
        ' zero-padded to two digits. A valid date in the issue-date box overrides it. It is only
        ' used when writing sector 5 of an unbound card below.
        isudd = Trim(Str(Year(Today))) + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If IsDate(isudate.Text) Then
            isudd = Trim(Str(Year(CDate(isudate.Text)))) + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(CDate(isudate.Text)))), 2) + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(isudate.Text)))), 2)
        End If

        no_state = False
        ' Any runtime error from here on jumps to line_error, which stops polling and closes
        ' whichever connections are open.
        On Error GoTo line_error
        ' ReadCardOnly stays 2 for the whole query and is set back to 1 only on the normal exit at
        ' the end, so the early exits leave it at 2.
        ReadCardOnly = 2
        InsrtMSG.Visible = False
        ' Polling is stopped before the sector reads, and nothing in this routine restarts it.
        _cardPolling.StopPolling()
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' Byte 2 of sector 5 is the card class; only "M" and "O" are accepted, and it is shown in
        ' kindclass.
        If SelData("C", ResData, 2, 1) <> "M" And SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindclass.Text = SelData("C", ResData, 2, 1)
        brano.Text = SelData("C", ResData, 3, 4)
        ' The four bytes at position 7 go through HexDec and are cut into year/month/day text.
        ' Mid(text, 7, 8) takes whatever follows the month, so an eight-digit value becomes four
        ' digits, slash, two digits, slash, two digits.
        isudate.Text = Trim(HexDec(SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) + "/" + Mid(isudate.Text, 5, 2) + "/" + Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 11, 12)
        ' Sector 6 decides where the balance comes from. If its bytes 34 to 45 repeat the member
        ' number from sector 5, the host path is used (SelReader 1); otherwise the balance is
        ' decoded from this sector (SelReader 2).
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If memberno.Text <> SelData("C", ResData, 34, 12) Then
            ' A first data byte of FF or 00 is rejected before the checksum or any field is read.
            If SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            ' The checksum starts at 2, adds bytes 2 to 25 and keeps the sum mod 256; bytes
            ' summing to 300 give 302 mod 256 = 46. Byte 26 must equal it, except that 255 in byte
            ' 26 is also accepted.
            DataChecksum = 2
            For i = 2 To 25
                DataChecksum = DataChecksum + SelData("A", ResData, i, 1)
            Next i
            DataChecksum = DataChecksum Mod 256
            If SelData("A", ResData, 26, 1) <> DataChecksum And SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            kindno.Text = SelData("C", ResData, 2, 1)
            storeno.Text = HexDec(SelData("H", ResData, 3, 2))
            ' The card number is left-padded with zeros to eight characters, so 123 becomes
            ' 00000123.
            cardno.Text = Microsoft.VisualBasic.Right("00000000" + Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 8)
            credit.Text = HexDec(SelData("H", ResData, 8, 3))
            ticket.Text = HexDec(SelData("H", ResData, 11, 3))
            level.Text = SelData("C", ResData, 14, 1)
            point.Text = Val(HexDec(SelData("H", ResData, 15, 3)))
            ' Point values above 100000 are shown as 0.
            If Val(point.Text) > 100000 Then point.Text = 0
            redate.Text = Trim(HexDec(SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) + "/" + Mid(redate.Text, 5, 2) + "/" + Mid(redate.Text, 7, 8)
            total.Text = HexDec(SelData("H", ResData, 23, 3))
            ' newtick is the balance left after the pending amount in addtick; with 300 on the
            ' card and 120 in addtick it shows 180.
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)
            SelReader = 2
            ' A local record with a blank member number marks the card as unbound, and no_state
            ' triggers the binding steps after the table checks.
            If Trim(memberno.Text) = "" Then no_state = True
        Else
            SelReader = 1
        End If
        ' Case 1 fills the fields from the server and the PCOIN card table. Case 2 adds nothing,
        ' because the local branch above already filled them.
        Select Case SelReader
            '主機兌換
            Case 1
                On Error GoTo line_error
                ' Sector 0 read under the second reader ID supplies the five bytes at position 18,
                ' used as card_no for the server request and the table lookup.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    Msg.Text = GLang(userlogin.Area_Loca, "msgnotvip")
                    MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
                card_no.Text = SelData("HC", ResData, 18, 5)

                ' The request names this booth as mach_no and carries card_no with value 0. It is
                ' built once and resent unchanged on each attempt.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""" & "Booth" & "" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                chk = 0
                ' At most three attempts are made, and only while CardRD is set. Each is a
                ' blocking POST with 10-second timeouts, spun on readyState 4 with DoEvents so the
                ' form keeps processing messages. An exstatus of "0" ends the loop early;
                ' otherwise the routine waits one second and retries. The lookup below runs
                ' whether or not any attempt succeeded.
                Do While searching And CardRD And chk < 3
                    chk = chk + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)    '連線超過時間
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    While HttpClient.readyState <> 4      '0：未初始化 1：正在讀取...
                        Application.DoEvents()               '2：讀取完畢 3：正在下載 4：完成
                    End While
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If Json("exstatus", JSONString) = "0" Then
                        _cardPolling.StopPolling()
                        Exit Do
                    Else
                        Msg.Text = "尋找中......"
                        TimeDelay(1000)

                    End If
                Loop
                WinConn = New System.Data.Odbc.OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New System.Data.Odbc.OdbcConnection(PCOINStr)
                pConn.Open()
                ' The row is looked up by member number, card_no and this branch's number as
                ' positional ODBC parameters, so the order of the three AddWithValue calls must
                ' match the placeholders.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New System.Data.Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                ' When no row matches, the query ends and memberno is cleared.
                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", , "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                Else
                    member_no.Text = Pcrs("member_no")
                    kindno.Text = Pcrs("cardkind")
                    storeno.Text = Pcrs("storeno")
                    cardno.Text = Microsoft.VisualBasic.Right("00000000" + Trim(Str(Pcrs("cardno"))), 8)
                    ' Credit shows newcredit plus newbonus from the row. The last date is shown as
                    ' year-month-day with dashes rather than the slashes used on the card path.
                    credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                    ticket.Text = Pcrs("newticket")
                    level.Text = Pcrs("class")
                    point.Text = Pcrs("lastpoint")
                    redate.Text = Trim(Str(Year(Pcrs("lastdate")))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Pcrs("lastdate")))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                    total.Text = Pcrs("amount")
                    newtick.Text = Val(ticket.Text) - Val(addtick.Text)
                    Pcrs.Close()
                    pConn.Close()
                    WinConn.Close()
                    MsgBox("讀卡完成", , JSONString)
                End If

            Case 2

        End Select
        ' Cardname is the trimmed branch code followed by the card number zero-padded to fill ten
        ' characters in all. A four-character branch with card 123 gives the branch code plus
        ' 000123. It is built again when the branch row is found, with the same result.
        Cardname = Trim(brano.Text) + Microsoft.VisualBasic.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New System.Data.Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' The branch row only supplies the branch name shown in sbranch.
        SQL = "select * from branch where brano=?"
        WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) + Microsoft.VisualBasic.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()

        pConn = New System.Data.Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New System.Data.Odbc.OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        ' A row marked ban "*" or whose cardkind is not "C" stops the query and re-enables
        ' Pollreader. A missing row is allowed through.
        If Pcrs.Read Then
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Pollreader.Enabled = True
                Exit Sub
            End If
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Pollreader.Enabled = True
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()

        If no_state Then

            ' To bind an unbound card, sector 0 must read and its bytes 18 to 20 must equal AreaNO
            ' followed by "NR"; otherwise polling is stopped and the routine ends.
            ResData = RF_Read(ViPIDSTR, 0, 3)
            If ResData = "ERROR" Then
                Msg.Text = "非未激活Funcard"
                MsgBox("讀卡有誤", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                Exit Sub
            Else
                If SelData("C", ResData, 18, 3) <> AreaNO + "NR" Then
                    Msg.Text = "卡別有誤"
                    MsgBox("讀卡有誤(非Funcard)", MsgBoxStyle.OkOnly, "Error")
                    _cardPolling.StopPolling()
                    Exit Sub
                End If
                ' Factory_NO is SelData's "D" form of bytes 2 to 17 with its last character
                ' dropped. memberno is replaced by the twelve characters at position 18 of sector
                ' 0.
                Factory_NO = SelData("D", ResData, 2, 16)
                Factory_NO = Microsoft.VisualBasic.Left(Factory_NO, Len(Factory_NO) - 1)
                memberno.Text = SelData("C", ResData, 18, 12)

                ' tempStr is a comma list for sector 5: class "O", the branch code padded to four
                ' characters, isudd as four bytes, the member number padded to twelve, three
                ' spaces and eight zeros. Factory_NO is appended when writing.
                tempStr = Mem_Data(1, "O") & "," & Mem_Data(4, Microsoft.VisualBasic.Left(brano.Text + Space(4), 4)) & "," & DecByte(4, Hex(Val(isudd))) & "," & Mem_Data(12, Microsoft.VisualBasic.Left(memberno.Text + Space(12), 12)) & "," & Mem_Data(3, Space(3)) & ",0,0,0,0,0,0,0,0"

                ResData = Write_Sector(ViPIDSTR, 5, 20, tempStr & "," & Factory_NO)
                If ResData = "ERROR" Then
                    Msg.Text = "發卡有誤"
                    MsgBox("卡號發卡有誤", MsgBoxStyle.OkOnly, "Error")
                    _cardPolling.StopPolling()
                    Exit Sub
                End If
                ' The tables are updated only when both store and card numbers are nonzero, and
                ' only if the FunCard row still has an empty memberno, so an already bound row is
                ' left alone. The same member number is then written to the matching PCOIN row.
                If Val(storeno.Text) <> 0 And Val(cardno.Text) <> 0 Then
                    FunCardCon = New System.Data.Odbc.OdbcConnection(FunCardStr)
                    FunCardCon.Open()
                    SQL = "select * from cardno where storeno='" & Val(storeno.Text) & "' and cardno='" & Val(cardno.Text) & "' and memberno=''"
                    FunCardConCom = New System.Data.Odbc.OdbcCommand(SQL, FunCardCon)
                    FunCardRs = FunCardConCom.ExecuteReader
                    If FunCardRs.Read Then
                        SQL = "update cardno set memberno=? where storeno='" & Val(storeno.Text) & "' and cardno='" & Val(cardno.Text) & "'"
                        FunCardConCom = New System.Data.Odbc.OdbcCommand(SQL, FunCardCon)
                        FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                        FunCardConCom.ExecuteNonQuery()
                        pConn = New System.Data.Odbc.OdbcConnection(PCOINStr)
                        pConn.Open()
                        SQL = "update cardno set memberno=? where storeno='" & Val(storeno.Text) & "' and cardno='" & Val(cardno.Text) & "'"
                        pConnCom = New System.Data.Odbc.OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        pConnCom.ExecuteNonQuery()
                        pConn.Close()
                    End If
                    FunCardRs.Close()
                    FunCardCon.Close()
                End If


            End If

        End If

        ' On normal completion ReadCardOnly returns to 1. If an LCD is configured, it gets Chr(12)
        ' followed by two lines with the original and remaining tickets, each right-aligned in 20
        ' columns.
        Msg.Text = "查詢完成請取回卡片"
        ReadCardOnly = 1
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData + vbCr)
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData + vbCr)
        End If
        Exit Sub
' The handler closes pConn and WinConn only if open, and the FunCard reader and connection only if
' they exist and are open.
line_error:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, 0, "error")
        If pConn.State = Data.ConnectionState.Open Then pConn.Close()
        If WinConn.State = Data.ConnectionState.Open Then WinConn.Close()
        If FunCardRs IsNot Nothing AndAlso Not FunCardRs.IsClosed Then FunCardRs.Close()
        If FunCardCon IsNot Nothing AndAlso FunCardCon.State = Data.ConnectionState.Open Then FunCardCon.Close()
    End Sub
End Class
