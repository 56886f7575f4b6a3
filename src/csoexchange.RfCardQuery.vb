' Reads a VIP card through the RF reader, checks its two data reads and fills the form's member,
' credit, ticket, point and date fields. When the member number in the second read matches the
' first, the card goes to an online path: the card number is posted to a web service and the row
' is loaded from the PCOIN cardno table. Otherwise the second read's own fields are used once they
' pass a marker and checksum test. Both paths then look up the branch name and reject locked or
' non-"C" cards before writing the ticket counts to the customer display. State moves through
' form-level fields shared with the rest of the partial class, such as ResData, SelReader,
' connActive, ReadCardOnly and the ODBC connections that the error trap closes.
Imports System.Data.Odbc

Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Late-bound MSXML2.ServerXMLHTTP object, created again on each lookup attempt.
    ''' </summary>
    Dim HttpClient As Object
    '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
    '程式功能:啟動感應讀取                              ＊
    '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
    Sub CardDES()

        Dim searching As Boolean
        Dim kk As Integer
        ClearData()
        ' From here any runtime error jumps to ErrTrap, which stops polling, hides InsrtMSG and
        ' closes whichever ODBC connection is still open.
        On Error GoTo ErrTrap

        searching = True
        ' ReadCardOnly stays 2 through every early exit and the error trap, and becomes 1 only
        ' when all checks pass.
        ReadCardOnly = 2
        InsrtMSG.Visible = False
        _cardPolling.StopPolling()
        ' RF_Read returns the literal "ERROR" on failure; otherwise Pcoin_Data.SelData slices
        ' fields from ResData by a format code ("C", "H", "A" or "HC"), a start position and a
        ' length.
        ResData = RF_Read(ViPIDSTR, 5, e_SelMode.CardCode)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' Only kind codes "M" and "O" continue; any other value ends the read as not a VIP card.
        If (Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O") Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        Else
            kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            brano.Text = Pcoin_Data.SelData("C", ResData, 3, 4)
            isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
            ' The decimal digits are split as the first four, the next two, then the rest, so
            ' "12345678" becomes "1234/56/78".
            isudate.Text = Mid(isudate.Text, 1, 4) + "/" + Mid(isudate.Text, 5, 2) + "/" + Mid(isudate.Text, 7, 8)
            memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        End If

        ResData = RF_Read(ViPIDSTR, 6, e_SelMode.CardCode)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' A matching member number in the second read sends the card to the online path (SelReader
        ' 1). A different one makes the second read the data source (SelReader 2), once it passes
        ' the checks below.
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            ' A marker byte of FF or 00 is rejected before any checksum is computed.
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
            Else
                ' The checksum starts at 2 and adds bytes 2 through 25, modulo 256. For example,
                ' bytes summing to 300 give 302 Mod 256 = 46, so byte 26 must be 46, or 255, which
                ' is always accepted.
                DataChecksum = 2
                For kk = 2 To 25
                    DataChecksum = DataChecksum + Pcoin_Data.SelData("A", ResData, kk, 1)
                Next
                DataChecksum = DataChecksum Mod 256
                If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                    connActive = False
                    Msg.Text = "Checksum error"
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                Else
                    kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
                    storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
                    ' The three-byte card number is converted to decimal and left-padded to eight
                    ' digits, so 1234 shows as "00001234".
                    cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
                    credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
                    ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
                    level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
                    point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
                    redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
                    redate.Text = Mid(redate.Text, 1, 4) + "/" + Mid(redate.Text, 5, 2) + "/" + Mid(redate.Text, 7, 8)
                    total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
                    ' newtick is the card's ticket count minus the amount entered in addtick, and
                    ' is shown on the display at the end.
                    newtick.Text = Val(ticket.Text) - Val(addtick.Text)
                    SelReader = 2
                End If
            End If
        Else
            SelReader = 1
        End If
        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%快速讀卡%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        Select Case SelReader
            '%%%%%%%%%%%%%%%%%%%%%%%%%%%%外卡讀取%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
            Case 1
                On Error GoTo ErrTrap

                ResData = RF_Read(newViPIDSTR, 0, e_SelMode.CardCode)
                If ResData = "ERROR" Then
                    connActive = False
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
                ' This card_no is used both in the JSON request and in the database match below.
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                Dim ij As Integer
                ij = 0
                ' searching is never cleared inside the loop. It therefore ends on an exstatus of
                ' "0", when CardRD turns False, or after the third attempt, and the database
                ' lookup below runs in every case.
                While searching = True And CardRD = True And ij < 3
                    ij = ij + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    ' The request is synchronous (third Open argument False), with 10-second
                    ' resolve, connect, send and receive timeouts. The readyState loop keeps the
                    ' form responsive until the response is complete.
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
                    If vgift_lib.Json("exstatus", JSONString) = "0" Then
                        _cardPolling.StopPolling()
                        Exit While
                    End If
                    Msg.Text = "尋找中......"
                    ' Each unsuccessful attempt waits 1000 ms before retrying.
                    Pcoin_Data.TimeDelay(1000)

                End While
                WinConn = New Odbc.OdbcConnection(WinGiftStr)
                WinConn.Open()

                pConn = New Odbc.OdbcConnection(PCOINStr)
                pConn.Open()
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                ' A Nothing Branch_NO is sent as an empty string, so only rows whose lastbrano is
                ' empty can match.
                pConnCom.Parameters.AddWithValue("@lastbrano", If(userlogin.Branch_NO, ""))

                Pcrs = pConnCom.ExecuteReader
                ' No matching row clears memberno and ends the read after closing the reader and
                ' both connections.
                If Pcrs.Read = False Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                Else

                    member_no.Text = Pcrs("member_no")
                    kindno.Text = Pcrs("cardkind")
                    storeno.Text = Pcrs("storeno")
                    cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                    ' The displayed credit is the sum of the newcredit and newbonus columns.
                    credit.Text = (Pcrs("newcredit") + Pcrs("newbonus"))
                    ticket.Text = Pcrs("newticket")
                    level.Text = Pcrs("class")
                    point.Text = Pcrs("lastpoint")
                    ' Unlike the card path's slashes, this date uses dashes with zero-padded month
                    ' and day. A lastdate in March, day 7, gives "-03-07" after the year.
                    redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                    total.Text = Pcrs("amount")
                    newtick.Text = Val(ticket.Text) - Val(addtick.Text)
                End If
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()

                MsgBox("讀卡完成", MsgBoxStyle.OkOnly, JSONString)
            Case 2
        End Select
        ' Cardname is the trimmed brano followed by the card number, zero-padded so the total is
        ' ten characters. A four-character brano and card number 1234 give brano & "001234".
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            sbranch.Text = rs("branch")
            ' The same value is recomputed when the branch row exists, so Cardname is set either
            ' way.
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno=? and storeno=?"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        ' Val drops the leading zeros, so "00001234" is matched as "1234".
        pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
        pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
        Pcrs = pConnCom.ExecuteReader
        ' A card with no row here is not rejected and continues as a successful read.
        If Pcrs.Read Then
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                ' Both rejection paths turn Pollreader back on before leaving; the other exits
                ' leave it as it was.
                Pollreader.Enabled = True
                Exit Sub
            End If

            If Pcrs("cardkind") <> "C" Then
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
        ' The display is cleared, then shows the original and remaining ticket counts, each
        ' right-aligned in a 20-character field after its label.
        If LCD > 0 Then
            Send_Display(LCD, vbFormFeed)
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & vbCr)
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & vbCr)
        End If
        Exit Sub

' The handler reports the error number and description but leaves ReadCardOnly and connActive
' unchanged.
ErrTrap:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn IsNot Nothing AndAlso pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn IsNot Nothing AndAlso WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
    End Sub


End Class
