' Merges extra tickets, stored credit, points and spend totals into a member IC card, then records
' the merge in several ODBC databases. IC_ComBo reads two card blocks through icWRJLData and
' rejects cards that fail the type and status checks. It fills the form's text boxes from fixed
' offsets in those blocks and checks the card's row in the cardno table for a ban or a kind other
' than "C". Only after the card accepts the rewritten block does it write per-kind log rows,
' upsert cardno, and move exgcard and subpaybox rows of OldCardname to the new card number. Each
' early return sends the "J" command to the reader before leaving.
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports SATION
Imports SATION.CUBEAPI
Imports ALDERIX.LORVAVAN

Partial Public Class combocard
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The e-prefixed boxes (eticket, ecredit, epoint, etotal) hold the amounts being added, and
    ''' the unprefixed boxes hold what the card carried. IcCloseReader is called only on the paths
    ''' after the write command, not on the early returns.
    ''' </summary>
    Public Sub IC_ComBo()
        ' YY, MM and DD are shared fields. Right("00" & n, 2) zero-pads the value, so month 3
        ' becomes "03".
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' TDATE repeats the same yyyymmdd build as a local. It is later converted to a number and
        ' written into the card's four-byte date field.
        Dim TDATE As [String] = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        Dim newcardno As [String]
        newcardno = ""
        ' When RF_only is set, the card is ejected and nothing is read or written.
        If (RF_only) Then
            connActive = False
            Msg.Text = "限使用已激活卡片"
            MsgBox("限使用已激活卡片請先激活", MsgBoxStyle.OkOnly, "限使用已激活卡片")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Return
        End If
        ' In block "F", offset 3 must be the character "M". Offsets 4-7 give brano, 8-11 a
        ' hex-encoded date, and 12-23 the member number.
        ResData = icWRJLData(Reader, "F", 0, "2," & Asc("F"))
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Return
        End If
        If SelData("C", ResData, 3, 1) <> "M" Then
            MsgBox("非會員卡或非感應Funcard,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Return
        End If

        kindclass.Text = SelData("C", ResData, 3, 1)
        brano.Text = Trim(SelData("C", ResData, 4, 4))
        isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
        ' Inserts slashes into the decoded digits, so yyyymmdd becomes yyyy/mm/dd. Mid(…,7,8)
        ' simply takes everything from the seventh character on.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 12, 12)
        ' Block "R" carries the balances. Its kind byte at offset 3 is rejected when its hex is FF
        ' or 00, and otherwise must be the character "C".
        ResData = icWRJLData(Reader, "R", 0, "2," & Asc("R"))
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Return
        End If

        If SelData("H", ResData, 3, 1) = "FF" Then
            ICreader_DATA(Reader, "2," & Asc("J"))
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        If SelData("H", ResData, 3, 1) = "00" Then
            ICreader_DATA(Reader, "2," & Asc("J"))
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        If SelData("C", ResData, 3, 1) <> "C" Then
            ICreader_DATA(Reader, "2," & Asc("J"))
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        If Val(HexDec(SelData("H", ResData, 12, 3))) < 0 Then
            ICreader_DATA(Reader, "2," & Asc("J"))
            Msg.Text = "無彩票數"
            MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        kindno.Text = SelData("C", ResData, 3, 1)
        storeno.Text = HexDec(SelData("H", ResData, 4, 2))
        ' The card number is hex-decoded and left-padded to 8 digits, so a decoded 123 gives
        ' "00000123". Later queries pass Val of it, which drops the padding again.
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
        credit.Text = HexDec(SelData("H", ResData, 9, 3))
        ticket.Text = HexDec(SelData("H", ResData, 12, 3))
        level.Text = SelData("C", ResData, 15, 1)
        point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
        redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        total.Text = HexDec(SelData("H", ResData, 24, 3))

        ' newtick is the only merged value computed up front: card tickets plus eticket, e.g. 40 +
        ' 15 = 55. Credit, points and total are summed inline wherever they are used.
        addtick.Text = Val(eticket.Text)
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        SelReader = 3
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' A missing cardno row is allowed and the merge continues. An existing row must not have
        ' "*" in ban and must have cardkind "C"; any other kind is refused with the attached-card
        ' message.
        SQL = "select * from cardno where cardno=? and storeno=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
        pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read() Then
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                ICreader_DATA(Reader, "2," & Asc("J"))
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Return
            End If
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                ICreader_DATA(Reader, "2," & Asc("J"))
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Return
            End If
        End If

        Pcrs.Close()
        pConn.Close()
        ' Builds the rewrite of block "R" at the same offsets it was read from. "C" goes at 3,
        ' storeno at 4-5, cardno at 6-8, summed credit at 9-11 and newtick at 12-14. "N" goes at
        ' 15, where level was read, then summed points at 16-18 and Asc(1), the code of the
        ' character "1", at 19. Today's TDATE goes at 20-23 and the summed total at 24-26. The
        ' card's level character is therefore replaced by "N", while level.Text keeps the old one.
        tempStr = Asc("C") & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text) + Val(ecredit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & Asc("N") & "," & DecByte(3, Hex(Val(point.Text) + Val(epoint.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TDATE))) & "," & DecByte(3, Hex(Val(total.Text) + Val(etotal.Text)))
        ' "NULL" ends with only the reader closed. "ERROR" ejects the card, closes the reader and
        ' sets PressSTOP. Any other reply counts as success, and only that path touches the
        ' databases, so a rejected write leaves every table unchanged.
        ResData = icWRJLData(Reader, "I", 1, "26," & Asc("I") & "," & tempStr)
        If ResData = "NULL" Then
            IcCloseReader()
        ElseIf ResData = "ERROR" Then
            ICreader_DATA(Reader, "2," & Asc("J"))
            IcCloseReader()
            PressSTOP = True
        Else

            IcCloseReader()
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' newcardno is brano followed by the card number padded to fill ten characters. With
            ' brano "AB" and card "00000123", Right(..., 8) yields "00000123", giving
            ' "AB00000123". It is built before the branch lookup, so it is set even when brano has
            ' no branch row.
            newcardno = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            SQL = "select * from branch where brano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            rs = WinConnCom.ExecuteReader
            ' A matching branch row only fills sbranch.Text. The recomputed newcardno is identical
            ' to the one above.
            If rs.Read() Then
                sbranch.Text = rs("branch")
                newcardno = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            End If
            rs.Close()

            ' Each log table gets a row only when its added amount is positive. fntick holds the
            ' card's balance before the merge and addtick the amount added. HANDCARD goes through
            ' the WinGift connection and also stores memberno; HANDCREDIT, HANDPOINT and HANDMONEY
            ' go through PCOIN.
            If Val(eticket.Text) > 0 Then
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'CO','IC卡彩票數合併','T','彩票',?,?,?,?,'*',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("@cardno", newcardno)
                WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(ticket.Text)))
                WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(eticket.Text)))
                WinConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            If Val(ecredit.Text) > 0 Then
                SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','代幣儲值合併','C','儲值',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", newcardno)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(credit.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If

            If Val(epoint.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','回饋點數合併','P','點數',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", newcardno)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(point.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(etotal.Text) > 0 Then
                SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','消費額合併','M','金額',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", newcardno)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(total.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If
            ' Upserts the cardno row by card and store number. A new row gets the full profile,
            ' including kind, class and issue date. An existing row gets only the new balances,
            ' the time stamp and memberno, and has avlcredit reset to '0'.
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read() = False Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastpoint,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,?,?,?,?,?,?,?,?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                ' lasttime keeps the first five characters of LogTime, e.g. "14:05" out of
                ' "14:05:33".
                pConnCom.Parameters.AddWithValue("@lasttime", Microsoft.VisualBasic.Left(LogTime, 5))
                pConnCom.Parameters.AddWithValue("@cardkind", kindno.Text)
                pConnCom.Parameters.AddWithValue("@class", level.Text)
                pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
                pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
                pConnCom.Parameters.AddWithValue("@amount", CStr(Val(total.Text) + Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("@lastpoint", CStr(Val(point.Text) + Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("@lastcredit", CStr(Val(credit.Text) + Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("@lastticket", CStr(Val(newtick.Text)))
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@issuedate", isudate.Text)
            Else
                SQL = "update CARDNO set lastdate=?,lasttime=?,memberno=?,lastticket=?,lastcredit=?,lastpoint=?,amount=?,avlcredit='0' where cardno=? and storeno=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("@lasttime", Microsoft.VisualBasic.Left(LogTime, 5))
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@lastticket", CStr(Val(newtick.Text)))
                pConnCom.Parameters.AddWithValue("@lastcredit", CStr(Val(credit.Text) + Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("@lastpoint", CStr(Val(point.Text) + Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("@amount", CStr(Val(total.Text) + Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
                pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
            End If
            ' Runs whichever insert or update the branch above built. Pcrs is closed only after
            ' this.
            pConnCom.ExecuteNonQuery()
            Pcrs.Close()
            pConn.Close()
            WinConn.Close()
            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()

            ' Rows in exgcard and subpaybox keyed by OldCardname get newcardno, which links the
            ' old card's records to the merged card. Both updates share one FunCard connection,
            ' opened after the PCOIN and WinGift connections are closed.
            SQL = "update exgcard set newcardno=? where cardno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@newcardno", newcardno)
            FunCardConCom.Parameters.AddWithValue("@cardno", OldCardname)
            FunCardConCom.ExecuteNonQuery()
            SQL = "update subpaybox set newcardno=? where cardno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@newcardno", newcardno)
            FunCardConCom.Parameters.AddWithValue("@cardno", OldCardname)
            FunCardConCom.ExecuteNonQuery()
            FunCardCon.Close()
            ' Shows the merged balances in the original boxes. Tickets already show in newtick, so
            ' ticket.Text keeps the pre-merge count.
            credit.Text = Val(credit.Text) + Val(ecredit.Text)
            point.Text = Val(point.Text) + Val(epoint.Text)
            total.Text = Val(total.Text) + Val(etotal.Text)
            Msg.Text = "完成合併"
            MsgBox("完成合併", MsgBoxStyle.OkOnly, "完成")

            ' These button states change only on the success path. Every failure path leaves them
            ' as they were.
            Button5.Enabled = True
            Button8.Enabled = False

        End If
    End Sub


End Class
