' Activates a member card on an RF card reader and records the activation in local databases and a
' central service, all inside one form routine. The routine reads sectors 5 and 6 with RF_Read and
' rejects cards whose member number, status field or earlier activation fail its checks. It then
' derives the store number, card number and ticket balance from sector 6 and builds new sector
' contents from the JSON that SrCardReader.CardReader.BuildCardDataJson returns. The card steps
' come first: it writes sectors 0 to 4, calls Change_ID for indexes 0 to 4 and writes sector 6.
' Only after those steps pass their checks does it update the cardno and member tables, the
' optional ticket logs, the FunCard database and the HostURL service. It shares form state with
' other code: the ProCard busy flag, LogDay and LogTime, the ODBC connection fields, and the
' card_no, memberno and member_no text boxes, which carry values from the card steps into the
' database steps.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports QRCoder
Imports System.Net.Mail
Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers must set ViPIDSTR, newViPIDSTR, newViPIDSTR2, the connection strings, HostURL and
    ''' userlogin first. LogDay must already hold a yyyy-MM-dd string, because logxdate is built
    ''' from it before it is refreshed. Each failed check stops polling, shows a message, clears
    ''' ProCard and calls ClearData before leaving, while runtime errors go to err_Renamecard
    ''' instead.
    ''' </summary>
    Private Sub ReNewRf_Card()
        Dim xxcardno As String
        Dim cardKey As String
        Dim cardnum As Double
        Dim BArray(4, 4) As String
        Dim JsonStr As String
        Dim xb As Integer
        Dim CardJson As String = ""
        Dim vcard1 As String = ""
        Dim vcard2 As String = ""
        ReDim BArray(4, 4)
        Dim PRO_DATA3 As String '讀卡時使用
        Dim deposit As Long
        Dim CardStoreNo As Double '查詢城市四碼
        Dim newticket As Long
        Dim logxdate As String
        Dim logNow As Date
        ' Builds the year offset from 1991 as two hex digits plus the month as hex, using LogDay
        ' as it stood on entry. Months 1 to 12 each give one hex digit (1 to C), so logxdate is
        ' three characters, and Right keeps only the last two digits of the year offset. Example:
        ' a year 24 past 1991 gives 18 and month 12 gives C, so logxdate is 18C.
        logxdate = VB.Right("00" & Hex(Val(Mid(LogDay, 1, 4)) - 1991), 2) &
               Hex(Val(Mid(LogDay, 6, 2)))  '取西元4碼
        ' Refreshes LogDay as yyyy-MM-dd and LogTime as HH:mm from the clock, and these values go
        ' into the cardno rows.
        LogDay = Trim(Str(VB.DateAndTime.Year(VB.DateAndTime.Today))) & "-" & VB.Right("00" & Trim(Str(VB.DateAndTime.Month(VB.DateAndTime.Today))), 2) & "-" & VB.Right("00" & Trim(Str(VB.DateAndTime.Day(VB.DateAndTime.Today))), 2)
        LogTime = VB.Right("00" & Trim(Str(VB.DateAndTime.Hour(Now()))), 2) & ":" & VB.Right("00" & Trim(Str(VB.DateAndTime.Minute(Now()))), 2)
        Dim logstr As String
        ' logstr is the same date as eight digits (year, month, day). It is later converted with
        ' Val and Hex into the sector 6 record.
        logstr = Trim(Str(VB.DateAndTime.Year(CDate(LogDay)))) & VB.Right("00" & Trim(Str(VB.DateAndTime.Month(CDate(LogDay)))), 2) & VB.Right("00" & Trim(Str(VB.DateAndTime.Day(CDate(LogDay)))), 2)
        InsrtMSG.Visible = False
        Dim cardtick As String
        cardtick = ""
        '傳入寫入IC卡
        On Error GoTo err_Renamecard
        ' ProCard blocks a second run while one is in progress. A call made while it is True
        ' returns at once. Every exit sets it back to False.
        If ProCard = False Then
            ProCard = True
            ' Reads sector 5. RF_Read reports failure by returning the text ERROR, which both
            ' reads check before their data is used.
            ResData = RF_Read(ViPIDSTR, 5, 3)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", , "Error")
                _cardPolling.StopPolling()
                ProCard = False
                ClearData()
                Exit Sub
            Else
                ' The member number is the 12-character field at position 11 of sector 5.
                memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
                ' Only member numbers whose second and third characters are 0R or NR pass, and a
                ' blank number is rejected. The same 0R test later decides whether a birthday is
                ' copied.
                If (Mid(memberno.Text, 2, 2) <> "0R" And Mid(memberno.Text, 2, 2) <> "NR") Or Trim(memberno.Text) = "" Then
                    _cardPolling.StopPolling()
                    MsgBox("卡片非會員卡或FUNd83無法激活使用", , "Error")
                    _cardPolling.StopPolling()
                    ProCard = False
                    ClearData()
                    Exit Sub
                End If
                ' PRO_DATA3 becomes the prefix of xxcardno, the card number written to the ticket
                ' logs.
                PRO_DATA3 = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))
                ResData = RF_Read(ViPIDSTR, 6, 3)
                If ResData = "ERROR" Then
                    _cardPolling.StopPolling()
                    MsgBox("卡片讀取有誤", , "Error")
                    _cardPolling.StopPolling()
                    ProCard = False
                    ClearData()
                    Exit Sub
                Else
                    ' Sector 6 must carry C in its field at position 2, otherwise the card is
                    ' refused.
                    If Pcoin_Data.SelData("C", ResData, 2, 1) <> "C" Then
                        _cardPolling.StopPolling()
                        MsgBox("卡片非正常卡無法使用", , "Error")
                        _cardPolling.StopPolling()
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If
                    '判斷重覆激活
                    If memberno.Text = Pcoin_Data.SelData("C", ResData, 34, 12) Then
                        _cardPolling.StopPolling()
                        MsgBox("卡片重覆激活", , "Error")
                        _cardPolling.StopPolling()
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If

                    xxcardno = ""
                    ' Joins PRO_DATA3 with the decimal card number, zero-padded to 7 -
                    ' (Len(PRO_DATA3) - 3) digits, so a 3- or 4-character prefix gives 10
                    ' characters in total. Example: a 4-character prefix and card number 4660 give
                    ' the prefix followed by 004660.
                    xxcardno = PRO_DATA3 &
                                VB.Right(("0000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3))))), 7 - (Len(PRO_DATA3) - 3))

                    ' These sector 6 fields are hex and are converted to numbers: store at
                    ' position 3 (length 2), card number at 5 (length 3), ticket balance at 11
                    ' (length 3) and deposit at 19 (length 3).
                    CardStoreNo = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
                    newticket = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
                    cardnum = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)) '4碼
                    deposit = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 3))) '押金(面額)
                    ' CardStoreNo as 4 hex digits followed by the card number as 6 hex digits. Example:
                    ' CardStoreNo 18 and cardnum 4660 give "0012001234". card_no.Text uses the same
                    ' layout.
                    cardKey = VB.Right("0000" & Hex(CardStoreNo), 4) & VB.Right("000000" & Hex(cardnum), 6)
                    card_no.Text = VB.Right("0000" & Hex(CardStoreNo), 4) & VB.Right("000000" & Hex(cardnum), 6)    ' 卡號:B2桶測試
                    ' member_no joins the store number as four hex digits, logxdate, the FillChar
                    ' output and a random number from 1 to 999998. That number is not zero-padded,
                    ' so member_no's length varies with the draw, and each activation draws a new
                    ' value.
                    member_no.Text = VB.Right("0000" & Hex(CardStoreNo), 4) & logxdate & Pcoin_Data.FillChar(6, "0") &  '卡號:台號+日期+0
                        VB.Right(("" & (Trim(Str(rnd.Next(1, 999999))))), 6) '卡號:亂數6碼
                    cardtick = Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))         '借轉票面額

                    ' The JSON built from cardKey supplies the values written to sectors 0 to 4
                    ' below.
                    CardJson = SrCardReader.CardReader.BuildCardDataJson(cardKey)

                    Dim EP_DATA(4, 2) As String
                    Dim ar_i As Integer
                    Dim ar_j As Integer
                    Dim ar_n As Integer
                    Dim ep_str As String
                    '初值設定密碼--------
                    ar_i = 0
                    ar_j = 0
                    ar_n = 0
                    ep_str = ""
                    ' Splits the JSON arrays into EP_DATA rows and columns, starting at the second
                    ' character. Quotes and [ are dropped, and every other character extends the
                    ' current token. A comma stores the token and moves to the next column. A ]
                    ' stores the token, moves to the next row at column 0 and sets ar_n, so the
                    ' comma after it stores nothing. Example: [["a","b"],["c"]] gives (0,0)=a,
                    ' (0,1)=b and (1,0)=c. A sixth ] or a fourth value in a row exceeds EP_DATA
                    ' and jumps to err_Renamecard.
                    For xb = 2 To Len(CardJson)
                        Select Case Mid(CardJson, xb, 1)
                            Case "["
                            Case "]"
                                ar_n = 1
                                ar_n = ar_n + 1
                                If (ar_n > 4) Then
                                Else
                                    EP_DATA(ar_i, ar_j) = ep_str
                                    ep_str = ""
                                    ar_i = ar_i + 1
                                    ar_j = 0
                                End If
                            Case """"
                            Case ","
                                If (ar_n = 0) Then
                                    EP_DATA(ar_i, ar_j) = ep_str
                                    Debug.Print(ar_i & "  " & ar_j & "   " & ep_str)
                                    ep_str = ""
                                    ar_j = ar_j + 1
                                End If
                                ar_n = 0
                            Case Else
                                ep_str = ep_str + Mid(CardJson, xb, 1)
                        End Select
                    Next
                    Dim new_card_no As String
                    Dim new_member_no As String
                    Dim new_deposit As String
                    ' Takes the card number from row 0 column 1, the member number from row 3
                    ' column 0 and the deposit from row 2 column 0. vcard2 below comes from row 1
                    ' column 2.
                    new_card_no = EP_DATA(0, 1)
                    new_member_no = EP_DATA(3, 0)
                    new_deposit = EP_DATA(2, 0)
                    '                   1234567890123456
                    Dim block1New2Block As String
                    ' These fixed hex strings are appended as they are to the sector 4 payload.
                    block1New2Block = "32303030313030303033FFFFFFFFFF1F"
                    vcard1 = "733C696168574805C95CD7187C23AEB2"
                    '                       FFFF[card_no]FFFF
                    vcard2 = EP_DATA(1, 2)
                    '                       FU[member_no]
                    System.Windows.Forms.Application.DoEvents()
                    ' Sectors are written in order 0 to 4, and each result is checked before the
                    ' next write. The letters A to E in the messages name the failing sector, and
                    ' sectors written before a failure keep their new contents.
                    ResData = Write_Sector(ViPIDSTR, 0, 1, Pcoin_Data.HexSTR(new_card_no & new_card_no)) '後
                    If ResData <> "OK" Then
                        _cardPolling.StopPolling()
                        MsgBox("發卡有誤(A)", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If

                    ResData = Write_Sector(ViPIDSTR, 1, 4, Pcoin_Data.HexSTR(new_card_no & new_card_no & vcard2))
                    If ResData <> "OK" Then
                        _cardPolling.StopPolling()
                        MsgBox("發卡有誤(B)", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If
                    ResData = Write_Sector(ViPIDSTR, 2, 8, Pcoin_Data.HexSTR(new_member_no & vcard2 & vcard2))
                    If ResData <> "OK" Then
                        _cardPolling.StopPolling()
                        MsgBox("發卡有誤(C)", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If

                    ResData = Write_Sector(ViPIDSTR, 3, 12, Pcoin_Data.HexSTR(new_card_no & new_card_no & new_card_no)) '前
                    If ResData <> "OK" Then
                        _cardPolling.StopPolling()
                        MsgBox("發卡有誤(D)", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If
                    ResData = Write_Sector(ViPIDSTR, 4, 16, Pcoin_Data.HexSTR(new_deposit & vcard1 & block1New2Block))
                    If ResData <> "OK" Then
                        _cardPolling.StopPolling()
                        MsgBox("發卡有誤(E)", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If
                    ' codeB holds the ID passed as the second argument to the Change_ID calls that
                    ' follow, and it is switched to newViPIDSTR2 before index 4.
                    codeB = newViPIDSTR

                    ' Change_ID runs only after all five sector writes have returned OK, and each
                    ' call passes ViPIDSTR as the first argument.
                    ResData = Change_ID(ViPIDSTR, newViPIDSTR, 0)
                    If ResData = "ERROR" Then
                        _cardPolling.StopPolling()
                        MsgBox("轉卡有誤", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If

                    ResData = Change_ID(ViPIDSTR, newViPIDSTR, 1)
                    If ResData = "ERROR" Then
                        _cardPolling.StopPolling()
                        MsgBox("轉卡有誤", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If

                    ResData = Change_ID(ViPIDSTR, newViPIDSTR, 2)
                    If ResData = "ERROR" Then
                        _cardPolling.StopPolling()
                        MsgBox("轉卡有誤", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If

                    ResData = Change_ID(ViPIDSTR, newViPIDSTR, 3)
                    If ResData = "ERROR" Then
                        _cardPolling.StopPolling()
                        MsgBox("轉卡有誤", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If

                    codeB = newViPIDSTR2
                    ResData = Change_ID(ViPIDSTR, newViPIDSTR2, 4)
                    If ResData = "ERROR" Then
                        _cardPolling.StopPolling()
                        MsgBox("轉卡有誤", , "error")
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If
                    '模式寫入卡片
                    Dim Mem_Line1 As String
                    ' Builds the sector 6 record as comma-separated entries: a leading 02, then
                    ' 67, the store number, the card number, zero fields, 78, 49 and logstr, each
                    ' number hexed before DecByte. This first form serves only for the checksum.
                    Mem_Line1 = "02" & "," & 67 & "," &
                    Pcoin_Data.DecByte(2, Hex(Val(CardStoreNo))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardnum))) & "," &
                    Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," &
                    "78" & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & "49" & "," & Pcoin_Data.DecByte(4, Hex(Val(logstr))) & "," &
                    Pcoin_Data.DecByte(3, Hex(Val(0))) & ""
                    ' Starts at 2 for the leading 02 and adds entries 2 to 25, which are all the
                    ' entries after it when each DecByte(n, …) yields n entries, then reduces the
                    ' sum Mod 256. Example: entries adding up to 300 give (2 + 300) Mod 256 = 46.
                    DataChecksum = 2
                    For ik As Integer = 2 To 25
                        DataChecksum = DataChecksum + Pcoin_Data.SelData("A", Mem_Line1, ik, 1)
                    Next
                    DataChecksum = DataChecksum Mod 256
                    '                                           [cardnum]
                    Mem_Line1 = Trim(67) & "," & Pcoin_Data.DecByte(2, Hex(Val(CardStoreNo))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardnum))) & "," &
                    Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," &
                    "78" & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & "49" & "," & Pcoin_Data.DecByte(4, Hex(Val(logstr))) & "," &
                    Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & DataChecksum & "" & ",0,0,0,0,0,0,0"
                    ' Mem_Line1 was rebuilt without the leading 02, with the checksum and seven
                    ' zeros appended. The member number is padded with spaces or cut to 12
                    ' characters before Mem_Data, so with the same counting the payload holds 24 +
                    ' 1 + 7 + 12 + 4 = 48 entries. Sector 6 was not passed to Change_ID, and this
                    ' write still uses ViPIDSTR.
                    ResData = Write_Sector(ViPIDSTR, 6, 24, Mem_Line1 & "," & Pcoin_Data.Mem_Data(12, VB.Left(memberno.Text & Space(12), 12)) & ",0,0,0,0")
                    ' Only an ERROR result stops the run at this write.
                    If ResData = "ERROR" Then
                        Msg.Text = "發卡有誤"
                        MsgBox("發卡有誤...", , "Error")
                        _cardPolling.StopPolling()
                        ProCard = False
                        ClearData()
                        Exit Sub
                    End If
                    ' storeno and cardno hold the decimal numbers, while card_no holds the hex
                    ' layout. For store 18 and card 4660 they are 18, 4660 and 0012001234.
                    pConn = New OdbcConnection(PCOINStr)
                    pConn.Open()
                    SQL = "Select * from cardno where storeno=? and cardno=?"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@storeno", CStr(CardStoreNo))
                    pConnCom.Parameters.AddWithValue("@cardno", CStr(cardnum))
                    rs = pConnCom.ExecuteReader

                    ' Either branch ends with one newly inserted row of class N and kind C for
                    ' this store and card, because an existing row is deleted first.
                    If Not rs.Read Then
                        SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) values (?,?,?,?,'N','C',?,?,?,?,?,?)"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("@issuedate", LogDay)
                        pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                        pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                        pConnCom.Parameters.AddWithValue("@lasttime", LogTime)
                        pConnCom.Parameters.AddWithValue("@storeno", CStr(CardStoreNo))
                        pConnCom.Parameters.AddWithValue("@cardno", CStr(cardnum))
                        pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                        pConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                        pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                        pConnCom.Parameters.AddWithValue("@newticket", CStr(newticket))
                        pConnCom.ExecuteNonQuery()
                    Else
                        SQL = "delete from cardno where storeno=? and cardno=?"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("@storeno", CStr(CardStoreNo))
                        pConnCom.Parameters.AddWithValue("@cardno", CStr(cardnum))
                        pConnCom.ExecuteNonQuery()
                        SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) values (?,?,?,?,'N','C',?,?,?,?,?,?)"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("@issuedate", LogDay)
                        pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                        pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                        pConnCom.Parameters.AddWithValue("@lasttime", LogTime)
                        pConnCom.Parameters.AddWithValue("@storeno", CStr(CardStoreNo))
                        pConnCom.Parameters.AddWithValue("@cardno", CStr(cardnum))
                        pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                        pConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                        pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                        pConnCom.Parameters.AddWithValue("@newticket", CStr(newticket))
                        pConnCom.ExecuteNonQuery()
                    End If

                    rs.Close()
                    ' The member row for this member number receives the new card_no and
                    ' member_no.
                    SQL = "update member set card_no=?,member_no=? where memberno=?"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                    pConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                    pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    pConnCom.ExecuteNonQuery()
                    pConn.Close()

                    ' A positive ticket balance from sector 6 is logged as two rows in the WinGift
                    ' database, and a zero balance skips both.
                    If Val(newticket) > 0 Then
                        LogDay = Trim(Str(VB.DateAndTime.Year(VB.DateAndTime.Today))) & "-" & VB.Right("00" & Trim(Str(VB.DateAndTime.Month(VB.DateAndTime.Today))), 2) & "-" & VB.Right("00" & Trim(Str(VB.DateAndTime.Day(VB.DateAndTime.Today))), 2)
                        ' Here LogTime gains seconds (HH:mm:ss), and the FunCard update later
                        ' keeps only its first five characters.
                        LogTime = VB.Right("00" & Trim(Str(VB.DateAndTime.Hour(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(VB.DateAndTime.Minute(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(VB.DateAndTime.Second(TimeOfDay))), 2)
                        WinConn = New OdbcConnection(WinGiftStr)
                        WinConn.Open()
                        ' The HANDCARD row takes the balance off the old card: fntick is the
                        ' balance and addtick is its negative.
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'DE','激活舊卡','T','彩票',?,?,?,?,'*',?)"

                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                        WinConnCom.Parameters.AddWithValue("@cardno", xxcardno)
                        WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(newticket)))
                        WinConnCom.Parameters.AddWithValue("@addtick", CStr(-1 * Val(newticket)))
                        ' The user value is cut to ten characters.
                        WinConnCom.Parameters.AddWithValue("@user", VB.Left(tTransfer(userlogin.Branch_User), 10))
                        WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                        WinConnCom.ExecuteNonQuery()
                        ' The rfhandcard row is stamped two seconds later than the HANDCARD row
                        ' and adds the same balance with fntick 0.
                        logNow = DateAdd("S", 2, Now)
                        LogDay = Trim(Str(VB.DateAndTime.Year(logNow))) & "-" & VB.Right("00" & Trim(Str(VB.DateAndTime.Month(logNow))), 2) & "-" & VB.Right("00" & Trim(Str(VB.DateAndTime.Day(logNow))), 2)
                        LogTime = VB.Right("00" & Trim(Str(VB.DateAndTime.Hour(logNow))), 2) & ":" & VB.Right("00" & Trim(Str(VB.DateAndTime.Minute(logNow))), 2) & ":" & VB.Right("00" & Trim(Str(VB.DateAndTime.Second(logNow))), 2)
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno,member_no) values (?,?,'CO','轉存電子票','T','彩票',?,?,?,?,'*',?,?)"

                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                        WinConnCom.Parameters.AddWithValue("@cardno", xxcardno)
                        WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(0)))
                        WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(newticket)))
                        WinConnCom.Parameters.AddWithValue("@user", VB.Left(tTransfer(userlogin.Branch_User), 10))
                        WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                        WinConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                        WinConnCom.ExecuteNonQuery()
                        WinConn.Close()
                    End If
                    FunCardCon = New OdbcConnection(FunCardStr)
                    FunCardCon.Open()
                    ' For 0R member numbers only, the birthday from the FunCard member table is
                    ' written as yyyy-MM-dd into every PCOIN cardno row with this member number.
                    ' NR members skip this step.
                    If Mid(memberno.Text, 2, 2) = "0R" Then
                        SQL = "Select * from member where memberno=?"
                        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                        FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
                        FunCardRs = FunCardConCom.ExecuteReader()
                        If FunCardRs.Read Then
                            pConn = New OdbcConnection(PCOINStr)
                            pConn.Open()
                            SQL = "update cardno set bday=? " &
                                "where memberno=?"
                            pConnCom = New OdbcCommand(SQL, pConn)
                            pConnCom.Parameters.AddWithValue("@bday", Format(FunCardRs("birthday"), "yyyy-MM-dd"))
                            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                            pConnCom.ExecuteNonQuery()
                            pConn.Close()

                        End If
                        FunCardRs.Close()
                    End If
                    ' Resets the FunCard cardno row to ticket 0 with the current date and HH:mm.
                    ' LogDay is the two-second-shifted value when the ticket logs ran.
                    SQL = "update cardno set lastticket=?,lastdate=?,lasttime=?" &
                                            " where memberno=?"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                    FunCardConCom.Parameters.AddWithValue("@lastticket", "0")
                    FunCardConCom.Parameters.AddWithValue("@lastdate", LogDay)
                    FunCardConCom.Parameters.AddWithValue("@lasttime", Mid(LogTime, 1, 5))
                    FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    FunCardConCom.ExecuteNonQuery()
                    FunCardCon.Close()


                    ' The request sends the new member_no and card_no, an empty giftcard_no and
                    ' the branch number, with the values concatenated into the JSON as they are.
                    Txt_Str = "{""method"":""central.renewcardinfo"",""data"":{""memberno"":""" & memberno.Text & """,""member_no"":""" & member_no.Text & """,""card_no"":""" & card_no.Text & """,""giftcard_no"":"""",""lastbrano"":""" & userlogin.Branch_NO & """}}"
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    ' The POST is synchronous (third argument False) with 10-second timeouts, and
                    ' the loop below keeps the window responsive until readyState 4, the completed
                    ' state.
                    HttpClient.Open("POST", HostURL, False)


                    HttpClient.setRequestHeader("Content-Type", "application/json")

                    PostData = Txt_Str
                    HttpClient.send(PostData)

                    Do While Not HttpClient.readyState = 4
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                    '傳回post
                    Rec_Data = HttpClient.responseText
                    CardJson = Rec_Data
                    JsonStr = Json("exstatus", CardJson)
                    ' A non-zero exstatus only warns that the cloud update failed; the card and
                    ' database changes stay, and the run still ends with the completion message. A
                    ' non-numeric exstatus has Val 0 and counts as success.
                    If Val(JsonStr) <> 0 Then
                        MsgBox("雲端更新失敗,限本店使用", , "Error")
                    End If

                End If
            End If
            ProCard = False
        Else
            Exit Sub
        End If
        _cardPolling.StopPolling()
        MsgBox("激活完成", , "結束")
        Exit Sub


' Any runtime error after On Error lands here, including a failed connection, a database error or
' an EP_DATA index out of range. The handler clears ProCard, CardRD and the three text boxes and
' closes whichever connections are still open. Card writes done before the error are not reverted.
err_Renamecard:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        ProCard = False
        CardRD = False
        Msg.Text = "讀卡有誤請重放卡"
        MsgBox(Err.Number & Err.Description, , "error")
        card_no.Text = ""
        memberno.Text = ""
        member_no.Text = ""
        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If FunCardRs IsNot Nothing AndAlso Not FunCardRs.IsClosed Then
            FunCardRs.Close()
        End If
        If FunCardCon IsNot Nothing AndAlso FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
        Exit Sub
    End Sub

End Class
