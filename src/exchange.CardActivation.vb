' Activates a member RF card and records the activation in several databases and a central
' service. The card is read twice to check the member number, the card state and whether it was
' already activated, and the store number, card number and balance are taken from the card. A
' card-data string is split into fields, then five card sectors are written, their keys are
' changed and a record with a checksum goes to sector 6. The ODBC tables are updated next, then
' the central service is told by HTTP POST. The shared ProCard flag guards the run, and every
' checked failure stops polling, clears ProCard, calls ClearData and exits.
Imports System.Data.Odbc

Partial Public Class exchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs from start to end in one call, using form fields (memberno, card_no, member_no, Msg)
    ''' and module-level connections, readers and strings. Any runtime error goes to ErrHandle,
    ''' which resets the flags and closes connections but does not call ClearData.
    ''' </summary>
    Private Sub ReNewRf_Card()

        Dim CardTicket, FunCard_ID, ResData As String
        Dim CardNo As Double
        Dim CardStoreNo As Double
        ' A 5 x 5 grid filled by the parse loop below; the first index is the row, advanced on
        ' each "]", and the second is the field within that row, advanced on each counted ",".
        Dim CardData(4, 4) As String
        Dim I As Integer
        Dim k As Integer
        Dim X As Integer
        Dim Char_Data As String
        Dim Check_Sum As Double
        Dim CardBalance As Double
        Dim Input_cardno As String
        Dim infoA As String
        Dim infoB As String
        Dim infoC As String
        Dim infoD As String
        Dim ActivityNo As Double
        Dim StoreNo As String
        ' Later set to two seconds after now, which timestamps the second transfer row.
        Dim LastTime As Date

        Dim FunCardNo As String
        Dim LastDay As String

        Dim Txt_Card_No As String

        Txt_Card_No = ""
        FunCardNo = ""
        FunCard_ID = ""
        CardTicket = ""


        CardNo = 0
        CardStoreNo = 0
        ActivityNo = 0
        For I = 0 To 4
            For k = 0 To 4
                CardData(I, k) = ""
            Next
        Next

        Dim Pos As Integer

        ' Builds LogDay as yyyy-MM-dd; Right("00" & n, 2) pads month and day, so month 3 becomes
        ' "03".
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' HH:mm with no seconds here; the balance-transfer block rebuilds LogTime with seconds.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
        ' Reads LogDay back as a date and gives an 8-digit yyyyMMdd string, used in member_no and,
        ' through Val, in the sector 6 record.
        LastDay = Trim(Str(Year(LogDay))) & Strings.Right("00" & Trim(Str(Month(LogDay))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(LogDay))), 2)
        InsrtMSG.Visible = False

        ' Runtime errors from the reader, ODBC or HTTP calls go to ErrHandle from here on.
        On Error GoTo ErrHandle
        ' ProCard is set to True here and cleared on every exit. While it stays True the whole
        ' block is skipped and execution drops straight into the ErrHandle steps.
        If ProCard = False Then

            ProCard = True

            ' The first card read. The literal result "ERROR" is the only failure tested; any
            ' other string is parsed as card data.
            ResData = RF_Read(ViPIDSTR, 5, 3)
            If ResData = "ERROR" Then
                Call _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", MsgBoxStyle.OkOnly, "Error")
                Call _cardPolling.StopPolling()
                ProCard = False
                ClearData()
                Exit Sub
            End If
            ' The member number is the 12 characters that SelData's "C" mode takes from position
            ' 11 of the read data.
            memberno.Text = SelData("C", ResData, 11, 12)

            ' And binds tighter than Or, so the card is rejected when characters 2–3 are neither
            ' "0R" nor "NR", or when the number is blank.
            If Mid(memberno.Text, 2, 2) <> "0R" And Mid(memberno.Text, 2, 2) <> "NR" Or Trim(memberno.Text) = "" Then
                Call _cardPolling.StopPolling()
                MsgBox("卡片非會員卡或FUNd83無法激活使用", MsgBoxStyle.OkOnly, "Error")
                Call _cardPolling.StopPolling()
                ProCard = False
                ClearData()
                Exit Sub
            End If
            ' The store prefix is the 4 characters at position 3, trimmed, so it may be shorter
            ' than 4.
            StoreNo = Trim(CType(SelData("C", ResData, 3, 4), String))

            ' The second card read supplies the status flag, the previously stored member number
            ' and the numeric fields below.
            ResData = RF_Read(ViPIDSTR, 6, 3)
            If ResData = "ERROR" Then
                Call _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", MsgBoxStyle.OkOnly, "Error")
                Call _cardPolling.StopPolling()
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ' Only a card whose character at position 2 is "C" can go on.
            If SelData("C", ResData, 2, 1) <> "C" Then
                Call _cardPolling.StopPolling()
                MsgBox("卡片非正常卡無法使用", MsgBoxStyle.OkOnly, "Error")
                Call _cardPolling.StopPolling()
                ProCard = False
                ClearData()
                Exit Sub
            End If
            ' If the 12 characters at position 34 already match the member number, the card counts
            ' as already activated and nothing is written.
            If memberno.Text = SelData("C", ResData, 34, 12) Then
                Call _cardPolling.StopPolling()
                MsgBox("卡片重覆激活", MsgBoxStyle.OkOnly, "Error")
                Call _cardPolling.StopPolling()
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ' The width 7 - (Len(StoreNo) - 3) equals 10 - Len(StoreNo), so the result is always
            ' 10 characters. StoreNo "0012" and card number 255 give "0012" & "000255" =
            ' "0012000255".
            FunCardNo = StoreNo + Strings.Right("0000000" & Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 7 - (Len(StoreNo) - 3))


            ' HexDec turns the 2 hex bytes at position 3 into the store number; the card number
            ' comes from the same 3 bytes used for FunCardNo.
            CardStoreNo = CType(HexDec(SelData("H", ResData, 3, 2)), Double)
            ' The padded string is converted back when it is stored in the Double, so 255 stays
            ' 255 and the leading zeros are lost.
            CardNo = Strings.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 8)
            ' The balance read from the card goes to the newticket column, and when it is positive
            ' it drives the two transfer rows.
            CardBalance = CType(HexDec(SelData("H", ResData, 11, 3)), Long)
            ActivityNo = CType(Trim(CType(HexDec(SelData("H", ResData, 19, 4)), String)), Long)
            ' Four hex digits of the store number are followed by six hex digits of the card
            ' number. For example, CardStoreNo 10 and CardNo 255 give "000A0000FF".
            Input_cardno = Strings.Right("0000" & Hex(CardStoreNo), 4) & Strings.Right("000000" & Hex(CardNo), 6)


            ' Kept in the text box because the database inserts and the cloud request read it from
            ' there.
            card_no.Text = Input_cardno


            ' The value is 4 hex digits of the store number, then the yyyyMMdd date, then a
            ' 6-digit random number from 1 to 999998, for 18 characters. A random value of 42
            ' becomes "000042".
            member_no.Text = Strings.Right("0000" & Hex(CardStoreNo), 4) & LastDay & Strings.Right(Pcoin_Data.FillChar(6, "0") & Trim(Str(rnd.Next(1, 999999))), 6)

            '抓取檔案卡
            CardTicket = SrCardReader.CardReader.BuildCardDataJson(Input_cardno)

            ' Resets the parser state before the card-data string is scanned.
            I = 0
            k = 0
            X = 0
            Char_Data = ""


            ' Scans from position 2, skipping the first character. "[" and quotes are dropped, "]"
            ' closes a field and a row, and a "," right after "]" is skipped by X. Tracing
            ' [["a","b"],["c"]] gives (0,0)="a", (0,1)="b" and (1,0)="c".
            For Pos = 2 To Len(CardTicket)
                Select Case Mid(CardTicket, Pos, 1)
                    Case "["
                    Case "]"
                        X = 1
                        X = X + 1
                        If X > 4 Then Exit For
                        CardData(I, k) = Char_Data
                        Char_Data = ""
                        I = I + 1
                        k = 0
                    Case Chr(34)
                    Case ","
                        If X = 0 Then
                            CardData(I, k) = Char_Data
                            Debug.Print(I & "  " & k & "   " & Char_Data)
                            Char_Data = ""
                            k = k + 1
                        End If
                        X = 0
                    Case Else
                        Char_Data = Char_Data & Mid(CardTicket, Pos, 1)
                End Select
            Next
            ' Fixed grid cells feed the sector writes: row 0 field 1, row 3 field 0 and row 2
            ' field 0.
            infoA = CardData(0, 1)
            infoB = CardData(3, 0)
            infoC = CardData(2, 0)
            infoD = "32303030313030303033FFFFFFFFFF1F"
            ' CardTicket is reused as a fixed hex string that sits between infoB and infoD in the
            ' sector 4 data.
            CardTicket = "733C696168574805C95CD7187C23AEB2"

            ' Row 1 field 2 is written twice into sector 2 and once into sector 1.
            FunCard_ID = CardData(1, 2)




            '獨立卡片

            Application.DoEvents()

            ' Sectors 0 to 4 are written in order, and block numbers 1, 4, 8, 12 and 16 go with
            ' them. Any result other than "OK" stops the run, and the letter A–E shows which write
            ' failed. Sectors written before the failure stay written.
            If Write_Sector(ViPIDSTR, 0, 1, HexSTR(infoA & infoA)) <> "OK" Then
                Call _cardPolling.StopPolling()
                MsgBox("發卡有誤(A)", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            If Write_Sector(ViPIDSTR, 1, 4, HexSTR(infoA & infoA & FunCard_ID)) <> "OK" Then
                Call _cardPolling.StopPolling()
                MsgBox("發卡有誤(B)", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            If Write_Sector(ViPIDSTR, 2, 8, HexSTR(infoC & FunCard_ID & FunCard_ID)) <> "OK" Then
                Call _cardPolling.StopPolling()
                MsgBox("發卡有誤(C)", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            If Write_Sector(ViPIDSTR, 3, 12, HexSTR(infoA & infoA & infoA)) <> "OK" Then
                Call _cardPolling.StopPolling()
                MsgBox("發卡有誤(D)", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            If Write_Sector(ViPIDSTR, 4, 16, HexSTR(infoB & CardTicket & infoD)) <> "OK" Then
                Call _cardPolling.StopPolling()
                MsgBox("發卡有誤(E)", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ' codeB holds the same key passed to Change_ID for sectors 0 to 3. Sector 4 uses
            ' newViPIDSTR2, and codeB is switched to it first.
            codeB = newViPIDSTR
            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 0)

            If ResData = "ERROR" Then
                Call _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 1)
            If ResData = "ERROR" Then
                Call _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 2)
            If ResData = "ERROR" Then
                Call _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 3)
            If ResData = "ERROR" Then
                Call _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ' Sector 4 gets the second key, and codeB is updated before that call.
            codeB = newViPIDSTR2
            ResData = Change_ID(ViPIDSTR, newViPIDSTR2, 4)
            If ResData = "ERROR" Then
                Call _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                ClearData()
                Exit Sub
            End If

            ' A comma list of decimal values: the leading 02 and 67, the store number, the card
            ' number, zero fields, 78, 49 and the LastDay date, each converted through Hex and
            ' DecByte. This version is used only to compute the checksum.
            Txt_Card_No = "02," & 67 & "," & DecByte(2, Hex(Val(CardStoreNo))) & "," & DecByte(3, Hex(Val(CardNo))) & "," & DecByte(3, Hex(Val(0))) & "," & DecByte(3, Hex(Val(0))) & "," & 78 & "," & DecByte(3, Hex(Val(0))) & "," & 49 & "," & DecByte(4, Hex(Val(LastDay))) & "," & DecByte(3, Hex(Val(0)))

            ' Starts at 2, the value of the leading "02" field, so that field is counted without
            ' being read in the loop.
            Check_Sum = 2

            ' Adds fields 2 to 25 of the list, read by SelData in "A" mode.
            For I = 2 To 25
                Check_Sum = Check_Sum + SelData("A", Txt_Card_No, I, 1)
            Next

            ' Keeps one byte: a total of 300 gives 44.
            Check_Sum = Check_Sum Mod 256

            ' The record written to the card drops the leading 02, then adds the checksum and
            ' seven zero fields.
            Txt_Card_No = 67 & "," & DecByte(2, Hex(Val(CardStoreNo))) & "," & DecByte(3, Hex(Val(CardNo))) & "," & DecByte(3, Hex(Val(0))) & "," & DecByte(3, Hex(Val(0))) & "," & 78 & "," & DecByte(3, Hex(Val(0))) & "," & 49 & "," & DecByte(4, Hex(Val(LastDay))) & "," & DecByte(3, Hex(Val(0))) & "," & Check_Sum & ",0,0,0,0,0,0,0"


            ' Writes sector 6 (block 24). The member number is padded or cut to exactly 12
            ' characters before Mem_Data, and four zero fields follow. Here only an "ERROR" result
            ' stops the run.
            ResData = Write_Sector(ViPIDSTR, 6, 24, Txt_Card_No & "," & Mem_Data(12, Strings.Left(memberno.Text & Space(12), 12)) & ",0,0,0,0")
            If ResData = "ERROR" Then
                Msg.Text = "發卡有誤"
                MsgBox("發卡有誤...", MsgBoxStyle.OkOnly, "Error")

                Call _cardPolling.StopPolling()
                ProCard = False
                ClearData()
                Exit Sub
            End If

            '開啟資料庫

            pConn = New OdbcConnection(PCOINStr)
            ' This connection is used for the cardno lookup and writes and for the member update.
            pConn.Open()

            ' Checks whether the store/card pair already has a row.
            SQL = "Select * from cardno where storeno=? and cardno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
            pConnCom.Parameters.AddWithValue("cardno", CStr(CardNo))
            rs = pConnCom.ExecuteReader
            ' With no row, one is inserted. Otherwise the row is deleted and inserted again, so
            ' the pair ends with one row holding today's issue date, class 'N', kind 'C' and the
            ' card's balance.
            If rs.Read = False Then
                SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) " & _
                    "values (?,?,?,?,'N','C',?,?,?,?,?,?)"

                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("issuedate", LogDay)
                pConnCom.Parameters.AddWithValue("lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("lasttime", LogTime)
                pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
                pConnCom.Parameters.AddWithValue("cardno", CStr(CardNo))
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("member_no", member_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO & "")
                pConnCom.Parameters.AddWithValue("newticket", CStr(CardBalance))
                pConnCom.ExecuteNonQuery()

            Else
                SQL = "delete from cardno where storeno=? and cardno=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
                pConnCom.Parameters.AddWithValue("cardno", CStr(CardNo))
                pConnCom.ExecuteNonQuery()

                SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) " & _
                "values (?,?,?,?,'N','C',?,?,?,?,?,?)"

                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("issuedate", LogDay)
                pConnCom.Parameters.AddWithValue("lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("lasttime", LogTime)
                pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
                pConnCom.Parameters.AddWithValue("cardno", CStr(CardNo))
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("member_no", member_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO & "")
                pConnCom.Parameters.AddWithValue("newticket", CStr(CardBalance))
                pConnCom.ExecuteNonQuery()
            End If
            ' The lookup reader stays open through the delete and insert and is closed only here.
            rs.Close()

            ' Links the member record to the new card number and the generated member_no.
            SQL = "update member set card_no=?,member_no=? where memberno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
            pConnCom.Parameters.AddWithValue("member_no", member_no.Text)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.ExecuteNonQuery()

            pConn.Close()


            '順便有資料要轉入,則順便轉入
            If Val(CardBalance) > 0 Then
                ' LogDay and LogTime are rebuilt, now with seconds, for the transfer timestamps.
                LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
                LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)


                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()

                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) " & _
                      "values (?,?,'DE','激活舊卡','T','彩票',?,?,?,?,'*',?)"

                ' The first row moves the balance off the old card: with a balance of 150, fntick
                ' is 150 and addtick is -150.
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", LogDay)
                WinConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("cardno", FunCardNo)
                WinConnCom.Parameters.AddWithValue("fntick", CStr(Val(CardBalance)))
                WinConnCom.Parameters.AddWithValue("addtick", CStr(-1 * Val(CardBalance)))
                ' The operator name from tTransfer is cut to 10 characters.
                WinConnCom.Parameters.AddWithValue("user", Strings.Left(tTransfer(userlogin.Branch_User), 10))
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()

                ' The second row is stamped two seconds after now and credits the same amount, so
                ' 150 gives fntick 0 and addtick 150.
                LastTime = DateAdd("S", 2, Now)
                LogDay = Trim(Str(Year(LastTime))) & "-" & Strings.Right("00" & Trim(Str(Month(LastTime))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(LastTime))), 2)
                LogTime = Strings.Right("00" & Trim(Str(Hour(LastTime))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(LastTime))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(LastTime))), 2)

                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno,member_no) " & _
                      "values (?,?,'CO','轉存電子票','T','彩票',?,?,?,?,'*',?,?)"

                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", LogDay)
                WinConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("cardno", FunCardNo)
                WinConnCom.Parameters.AddWithValue("fntick", CStr(Val(0)))
                WinConnCom.Parameters.AddWithValue("addtick", CStr(Val(CardBalance)))
                WinConnCom.Parameters.AddWithValue("user", Strings.Left(tTransfer(userlogin.Branch_User), 10))
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.Parameters.AddWithValue("member_no", member_no.Text)
                WinConnCom.ExecuteNonQuery()

                ' The transfer connection is closed only inside this block, and ErrHandle closes
                ' it if it is still open.
                WinConn.Close()

            End If

            '檢驗是否為無卡友

            FunCardCon = New OdbcConnection(FunCardStr)
            ' This connection serves the birthday lookup and the cardno update that follows.
            FunCardCon.Open()

            ' Only "0R" members have their birthday copied from this database's member table into
            ' the PCOIN cardno row, as yyyy-MM-dd.
            If Mid(memberno.Text, 2, 2) = "0R" Then

                SQL = "Select * from member where memberno=?"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                FunCardRs = FunCardConCom.ExecuteReader
                If FunCardRs.Read Then
                    pConn = New OdbcConnection(PCOINStr)
                    pConn.Open()

                    SQL = "update cardno set bday=? where memberno=?"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("bday", Format(FunCardRs("birthday"), "yyyy-MM-dd"))
                    pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    pConnCom.ExecuteNonQuery()
                    pConn.Close()
                End If

                FunCardRs.Close()

            End If

            ' Runs for every activated member and resets lastticket to 0. LogDay is the later
            ' value when a balance was moved. Mid(LogTime, 1, 5) keeps HH:mm whether LogTime has
            ' seconds or not.
            SQL = "update cardno set lastticket=?,lastdate=?,lasttime=? where memberno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("lastticket", CStr(0))
            FunCardConCom.Parameters.AddWithValue("lastdate", LogDay)
            FunCardConCom.Parameters.AddWithValue("lasttime", Mid(LogTime, 1, 5))
            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
            FunCardConCom.ExecuteNonQuery()
            FunCardCon.Close()

            '目前主要還是後台為主
            '所以要優先轉到雲端去


            Txt_Str = "{""method"":""central.renewcardinfo"",""data"":{""memberno"":""" & memberno.Text & """,""member_no"":""" & member_no.Text & """,""card_no"":""" & card_no.Text & """,""giftcard_no"":"""",""lastbrano"":""" & userlogin.Branch_NO & """}}"
            ' The request carries the member, member_no and card_no values as JSON with an empty
            ' giftcard_no. Each of the four timeouts is 10000 ms.
            HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
            HttpClient.Open("POST", HostURL, False)
            HttpClient.setRequestHeader("Content-Type", "application/json")
            PostData = Txt_Str

            HttpClient.send(PostData)
            ' Keeps the form responsive until readyState reaches 4, the completed state.
            While HttpClient.readyState <> 4
                Application.DoEvents()
            End While

            Rec_Data = HttpClient.responseText

            '解析結果

            Txt_Card_No = Rec_Data

            ' An exstatus of 0 means the central update worked. Any other value only shows a
            ' warning, because the card and the local databases are already updated by now.
            If Val(Json("exstatus", Txt_Card_No)) = 0 Then
            Else
                MsgBox("雲端更新失敗,限本店使用", MsgBoxStyle.OkOnly, "Error")
            End If


            ' Clears the busy flag so the next card can be handled.
            ProCard = False
            Call _cardPolling.StopPolling()
            MsgBox("激活完成", MsgBoxStyle.OkOnly, "結束")
            Exit Sub
        End If
ErrHandle:
        ' Cleanup for runtime errors: stop polling, clear the busy flags, show the error number
        ' and text, and clear the card and member number fields.
        Call _cardPolling.StopPolling()


        InsrtMSG.Visible = False
        ProCard = False
        CardRD = False
        Msg.Text = "讀卡有誤請重放卡"
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        card_no.Text = ""
        memberno.Text = ""
        ' With Class_Special "01" an entry goes into a 64-slot ring: the And &H3F wraps the index,
        ' so 63 + 1 becomes 0.
        If Class_Special = "01" Then
            Member_Ptr = Member_Ptr + 1
            Member_Ptr = Member_Ptr And &H3F
            ' If the error came before the card was read, CardStoreNo and CardNo are still 0.
            Member_Data(Member_Ptr, 0) = CardStoreNo & Trim(Str(CardNo))
            ' Reads the last 4 characters of member_no before that field is cleared below.
            Member_Data(Member_Ptr, 1) = Strings.Right("0000" & Trim(member_no.Text), 4)
            ' yyMMdd taken from Now, then HH:mm on the next entry, and the kind code is "6".
            Member_Data(Member_Ptr, 2) = Format(Mid(DatePart("yyyy", Now), 3, 2), "00") & Format(DatePart("m", Now), "00") & Format(DatePart("d", Now), "00")
            Member_Data(Member_Ptr, 3) = Format(DatePart("h", Now), "00") & ":" + Format(DatePart("n", Now), "00")
            Member_Data(Member_Ptr, 4) = "6"

        End If
        ' Cleared only after the ring entry has copied from it.
        member_no.Text = ""

        ' Closes every connection or reader left open by the step that failed.
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If FunCardRs IsNot Nothing AndAlso Not FunCardRs.IsClosed Then FunCardRs.Close()
        If FunCardCon IsNot Nothing AndAlso FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()

    End Sub


End Class
