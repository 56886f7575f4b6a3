' Activates a member card on an RF reader from a point-of-sale form. It reads sectors 5 and 6 to
' check the card and derive its store number, card id and ticket balance, rewrites sectors 0 to 4
' and 6 from a JSON layout and fixed constants, rebinds the card in several ODBC databases, and
' reports it to a central HTTP service. Control runs top to bottom through one method guarded by
' the shared ProCard flag. Any runtime error after the guard is set up jumps to Err_nn, which
' resets the form. The method relies on form-level state such as ViPIDSTR, LogDay, LogTime, the
' connection strings and _cardPolling.
Imports System.Data.OleDb
Imports System.data.odbc
Imports System.ComponentModel
Imports System.Runtime.InteropServices.Marshal
Imports SrCardReader

Partial Public Class posexchange
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' All card writes and Change_ID calls finish before any database work, so a card failure
    ''' leaves the databases untouched. Database and HTTP steps run after the card has already been
    ''' rewritten, and a failure there is not undone on the card.
    ''' </summary>
    Private Sub ReNewRf_Card()

        Dim VGet_ID As String
        Dim Card_Id2 As Double
        Dim BufAry(4, 4) As String
        Dim d_data As String
        Dim ss As String = ""
        Dim of_Card_no As String
        Dim TodayYmd As String
        Dim Card_StoreNo As Double
        Dim Card_Brano As String
        Dim VTime As String
        Dim VGift As Long
        Dim Vcoin As Long

        ' VTime is built from LogDay as it stands before the next line refreshes it: the year
        ' minus 1991 as two hex digits, then the month as one hex digit. For "2024-05-10", 33
        ' becomes "21" and month 5 becomes "5", giving "215".
        VTime = String.Format("{0}{1}", Strings.Right(New String("0"c, 2) & Hex(Val(Mid(LogDay, 1, 4)) - 1991), 2), Hex(Val(Mid(LogDay, 6, 2))))
        ' LogDay is yyyy-MM-dd and LogTime is hh:mm here; the gift branch later rebuilds LogTime
        ' with seconds.
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Day(Today))), 2)
        LogTime = Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2)
        ' TodayYmd is an 8-digit yyyymmdd number, which fits the 4 bytes it is given in sector 6.
        TodayYmd = Trim(Str(DateAndTime.Year(LogDay))) & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Month(LogDay))), 2) & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Day(LogDay))), 2)
        InsrtMSG.Visible = False
        ' of_Card_no stays empty unless sector 6 is read successfully; it is only used as the card
        ' number in the gift records.
        of_Card_no = ""
        '---------------------------------------------------------------------------------------------------
        On Error GoTo Err_nn
        ' ProCard blocks re-entry while a card is being processed. Every exit clears it.
        If ProCard = False Then
            ProCard = True
            ' Sector 5 holds the member number at offset 11 and the Card_Brano field at offset 3.
            ResData = RF_Read(ViPIDSTR, 5, 3)


            ' Each card-side failure path stops polling, clears ProCard and calls ClearData before
            ' leaving, so the reader is ready for the next card.
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()

                MsgBox("卡片讀取有誤", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                ProCard = False
                Call ClearData()
                Exit Sub
            Else
                memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
                ' And binds tighter than Or, so the card is rejected when characters 2 and 3 are
                ' neither "0R" nor "NR", or when the member number is blank.
                If Mid(memberno.Text, 2, 2) <> "0R" And Mid(memberno.Text, 2, 2) <> "NR" Or Trim(memberno.Text) = "" Then
                    _cardPolling.StopPolling()
                    MsgBox("卡片非會員卡或FUNd83無法激活使用", MsgBoxStyle.OkOnly, "Error")

                    _cardPolling.StopPolling()
                    ProCard = False
                    Call ClearData()

                    Exit Sub
                End If

                Card_Brano = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))

                ' Sector 6 carries the card status, store number, card id, ticket count and the
                ' member number that this method writes back at the end.
                ResData = RF_Read(ViPIDSTR, 6, 3)
                If ResData = "ERROR" Then
                    _cardPolling.StopPolling()
                    MsgBox("卡片讀取有誤", MsgBoxStyle.OkOnly, "Error")
                    _cardPolling.StopPolling()
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                Else
                    ' Only a card whose status character is "C" can go on; the rewrite of sector 6
                    ' below stores "C" again.
                    If Pcoin_Data.SelData("C", ResData, 2, 1) <> "C" Then
                        _cardPolling.StopPolling()
                        MsgBox("卡片非正常卡無法使用", MsgBoxStyle.OkOnly, "Error")
                        _cardPolling.StopPolling()
                        ProCard = False
                        Call ClearData()
                        Exit Sub
                    End If

                    ' The same 12-character member number is written into sector 6 at the end of
                    ' this method, so a card that already carries it there is treated as already
                    ' activated.
                    If memberno.Text = Pcoin_Data.SelData("C", ResData, 34, 12) Then
                        _cardPolling.StopPolling()
                        MsgBox("卡片重覆激活", MsgBoxStyle.OkOnly, "Error")
                        _cardPolling.StopPolling()
                        ProCard = False
                        Call ClearData()
                        Exit Sub
                    End If



                    ' The result is always 10 characters: Card_Brano plus zero-padded card digits
                    ' filling the rest. A 4-character Card_Brano leaves 6 digits.
                    of_Card_no = Card_Brano & Strings.Right("0000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 7 - (Strings.Len(Card_Brano) - 3))
                    ' Card_StoreNo is the 2-byte store number, converted from hex to decimal.
                    Card_StoreNo = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
                    ' Assigning the zero-padded digit string to a Double drops the padding:
                    ' "00000255" becomes 255. The value is the 3-byte card id, which is later fed
                    ' to Hex for VGet_ID and to the cardno key.
                    Card_Id2 = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)

                    ' VGift is the ticket balance carried on the old card. It drives the transfer
                    ' records below, and the sector 6 rewrite puts zeros into the ticket fields.
                    VGift = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
                    Vcoin = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))


                    ' VGet_ID is 4 hex digits of the store number plus 6 hex digits of the 3-byte
                    ' card id. Store 1 with id 255 gives "0001" & "0000FF".
                    VGet_ID = Strings.Right(String.Format("{0}", "0000" & Hex(Card_StoreNo)), 4) & Strings.Right(New String("0"c, 6) & String.Format("{0}", Hex(Card_Id2)), 6)

                    ' card_no.Text keeps the 10-hex-digit id, and the database updates below read
                    ' it from the text box.
                    card_no.Text = VGet_ID
                    ' member_no is 4 hex store digits, the 3-character VTime and a 6-digit random
                    ' number from 1 to 999998, which makes 13 characters.
                    member_no.Text = Strings.Right(String.Format("{0}", "0000" & Hex(Card_StoreNo)), 4) & VTime & Strings.Right(Pcoin_Data.FillChar(6, "0") & Trim(Str(rnd.Next(1, 999999))), 6)


                End If


                ' The card layout comes back as bracketed, comma-separated text, and the loop
                ' below splits it into the BufAry grid.
                ss = SrCardReader.CardReader.BuildCardDataJson(VGet_ID)
                Dim i, j, k As Integer
                i = 0
                j = 0
                k = 0
                d_data = ""
                ' The scan starts at the second character, skipping the outer opening bracket.
                ' Quotes and '[' are ignored, and any other character is appended to d_data. For
                ' [["x","y"],["z"]], it fills BufAry(0,0)="x", BufAry(0,1)="y" and
                ' BufAry(1,0)="z". BufAry holds indexes 0 to 4 in each dimension, so more rows or
                ' fields raise an error that goes to Err_nn.
                For idx = 2 To Len(ss) Step 1
                    Select Case Mid(ss, idx, 1)
                        Case "["c

                        Case "]"c

                            ' A ']' stores the pending field and moves to the next row. k ends at
                            ' 2, so the k<=4 test always passes, and the comma that follows the
                            ' bracket stores nothing.
                            k = 1
                            k = k + 1
                            If k <= 4 Then
                                BufAry(i, j) = d_data
                                d_data = ""
                                i = i + 1
                                j = 0
                            End If
                        Case """"c

                        Case ","c
                            ' A comma ends a field only inside a row (k = 0). Resetting k
                            ' afterwards lets the next comma store normally again.
                            If k = 0 Then
                                BufAry(i, j) = d_data
                                Debug.Print(i & "  " & j & "   " & d_data)
                                d_data = ""

                                j = j + 1
                            End If
                            k = 0
                        Case Else
                            d_data = d_data & Mid(ss, idx, 1)
                    End Select

                Next


                Dim d_0, d_3, d_2 As String
                ' Only these four grid cells are used: row 0 field 1, row 1 field 2, and the first
                ' fields of rows 2 and 3.
                d_0 = BufAry(0, 1) : d_3 = BufAry(3, 0) : d_2 = BufAry(2, 0)

                ' Both keys are fixed hex constants that are appended to d_3 as the data for
                ' sector 4.
                Dim Key_B As String = "32303030313030303033FFFFFFFFFF1F"
                Dim KeyData As String = "733C696168574805C95CD7187C23AEB2" '第五片的Key
                Dim Keyhex1 As String = BufAry(1, 2)
                System.Windows.Forms.Application.DoEvents()
                ' The third argument follows sector × 4 (4, 8, 12, 16, and 24 below), except that
                ' sector 0 starts at 1. Every write uses the current ViPIDSTR, so all writes come
                ' before the Change_ID calls.
                If Write_Sector(ViPIDSTR, 0, 1, Pcoin_Data.HexSTR(d_0 & d_0)) <> "OK" Then
                    _cardPolling.StopPolling()
                    MsgBox("發卡有誤(A)", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                If Write_Sector(ViPIDSTR, 1, 4, Pcoin_Data.HexSTR(d_0 & d_0 & Keyhex1)) <> "OK" Then
                    _cardPolling.StopPolling()
                    MsgBox("發卡有誤(B)", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                If Write_Sector(ViPIDSTR, 2, 8, Pcoin_Data.HexSTR(d_2 & Keyhex1 & Keyhex1)) <> "OK" Then
                    _cardPolling.StopPolling()
                    MsgBox("發卡有誤(C)", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If

                If Write_Sector(ViPIDSTR, 3, 12, Pcoin_Data.HexSTR(d_0 & d_0 & d_0)) <> "OK" Then
                    _cardPolling.StopPolling()
                    MsgBox("發卡有誤(D)", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                If Write_Sector(ViPIDSTR, 4, 16, Pcoin_Data.HexSTR(d_3 & KeyData & Key_B)) <> "OK" Then
                    _cardPolling.StopPolling()
                    MsgBox("發卡有誤(E)", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                ' codeB is set to the value handed to the following Change_ID calls. It is
                ' switched to newViPIDSTR2 before sector 4, which alone gets that value.
                codeB = newViPIDSTR
                ResData = Change_ID(ViPIDSTR, newViPIDSTR, 0)
                If ResData = "ERROR" Then
                    _cardPolling.StopPolling()
                    MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                ResData = Change_ID(ViPIDSTR, newViPIDSTR, 1)
                If ResData = "ERROR" Then
                    _cardPolling.StopPolling()
                    MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                ResData = Change_ID(ViPIDSTR, newViPIDSTR, 2)
                If ResData = "ERROR" Then
                    _cardPolling.StopPolling()
                    MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                ResData = Change_ID(ViPIDSTR, newViPIDSTR, 3)
                If ResData = "ERROR" Then
                    _cardPolling.StopPolling()
                    MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If
                codeB = newViPIDSTR2
                ResData = Change_ID(ViPIDSTR, newViPIDSTR2, 4)
                If ResData = "ERROR" Then
                    _cardPolling.StopPolling()
                    MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If

                ' This buffer exists only for the checksum. It is the leading 02 followed by 24
                ' bytes: "C", store (2), card id (3), three zero fields, "N", "1", the 4-byte
                ' yyyymmdd date, and zeros.
                d_data = "02," & Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(Card_StoreNo))) & "," & Pcoin_Data.DecByte(3, Hex(Val(Card_Id2))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) _
                      & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) _
                      & "," & Asc("1") & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0)))

                DataChecksum = 2
                ' The sum starts at 2 to count the leading 02, then adds fields 2 through 25,
                ' which are every byte after it.
                For idx = 2 To 25 Step 1
                    DataChecksum = DataChecksum + Pcoin_Data.SelData("A", d_data, idx, 1)
                Next
                ' Mod 256 keeps the checksum in one byte: a sum of 600 gives 88.
                DataChecksum = DataChecksum Mod 256

                ' The written data is the same 24 bytes without the 02, then the checksum and
                ' seven zeros, making 32 bytes ahead of the member number.
                d_data = Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(Card_StoreNo))) & "," & Pcoin_Data.DecByte(3, Hex(Val(Card_Id2))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) _
                      & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) _
                      & "," & Asc("1") & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) _
                      & "," & DataChecksum & ",0,0,0,0,0,0,0"
                ' Padding with Space(12) and taking the left 12 characters forces exactly 12:
                ' shorter numbers get trailing spaces and longer ones are cut. The four trailing
                ' zeros fill out the sector data.
                ResData = Write_Sector(ViPIDSTR, 6, 24, d_data & "," & Pcoin_Data.Mem_Data(12, Strings.Left(memberno.Text & Strings.Space(12), 12)) & ",0,0,0,0")

                If ResData = "ERROR" Then
                    Msg.Text = "發卡有誤"
                    MsgBox("發卡有誤...", MsgBoxStyle.OkOnly, "Error")
                    _cardPolling.StopPolling()
                    ProCard = False
                    Call ClearData()
                    Exit Sub
                End If

                ' The PCOIN database now gets a fresh cardno row for this store and card id,
                ' followed by the member's card numbers.
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                SQL = "Select * from cardno where storeno=? and cardno=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@storeno", CStr(Card_StoreNo))
                pConnCom.Parameters.AddWithValue("@cardno", CStr(Card_Id2))
                rs = pConnCom.ExecuteReader
                ' A missing row gets an insert; an existing row is deleted and re-inserted with
                ' the same values. Either way, one row remains, with class 'N' and cardkind 'C'.
                If rs.Read = False Then
                    SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) values (?,?,?,?,'N','C',?,?,?,?,?,?)"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@issuedate", LogDay)
                    pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                    pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    pConnCom.Parameters.AddWithValue("@lasttime", LogTime)
                    pConnCom.Parameters.AddWithValue("@storeno", CStr(Card_StoreNo))
                    pConnCom.Parameters.AddWithValue("@cardno", CStr(Card_Id2))
                    pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                    pConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                    pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO & "")
                    pConnCom.Parameters.AddWithValue("@newticket", CStr(VGift))
                    pConnCom.ExecuteNonQuery()
                Else
                    SQL = "delete from cardno where storeno=? and cardno=?"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@storeno", CStr(Card_StoreNo))
                    pConnCom.Parameters.AddWithValue("@cardno", CStr(Card_Id2))
                    pConnCom.ExecuteNonQuery()
                    SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) values (?,?,?,?,'N','C',?,?,?,?,?,?)"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@issuedate", LogDay)
                    pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                    pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    pConnCom.Parameters.AddWithValue("@lasttime", LogTime)
                    pConnCom.Parameters.AddWithValue("@storeno", CStr(Card_StoreNo))
                    pConnCom.Parameters.AddWithValue("@cardno", CStr(Card_Id2))
                    pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                    pConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                    pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO & "")
                    pConnCom.Parameters.AddWithValue("@newticket", CStr(VGift))
                    pConnCom.ExecuteNonQuery()
                End If
                rs.Close()
                ' The member row keyed by memberno takes the new card_no and member_no, so both
                ' tables agree.
                SQL = "update member set card_no=?,member_no=? where memberno=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.ExecuteNonQuery()
                pConn.Close()

                ' Only a positive ticket balance produces gift records. LogTime is rebuilt with
                ' seconds for them.
                If Val(VGift) > 0 Then
                    LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Day(Today))), 2)
                    LogTime = Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
                    WinConn = New OdbcConnection(WinGiftStr)
                    WinConn.Open()
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'DE','激活舊卡','T','彩票',?,?,?,?,'*',?)"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@date", LogDay)
                    WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                    WinConnCom.Parameters.AddWithValue("@cardno", of_Card_no)
                    WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(VGift)))
                    ' The HANDCARD row takes the balance off the old card: for VGift 150, fntick
                    ' is 150 and addtick is -150.
                    WinConnCom.Parameters.AddWithValue("@addtick", CStr(-1 * Val(VGift)))
                    WinConnCom.Parameters.AddWithValue("@user", Strings.Left(tTransfer(userlogin.Branch_User), 10))
                    WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    WinConnCom.ExecuteNonQuery()

                    ' The second record is stamped two seconds later, so its vtime follows the
                    ' first. LogDay and LogTime keep this later time for the FunCard update below.
                    Dim VDate As Date = DateAdd("S", 2, Now)
                    LogDay = Trim(Str(DateAndTime.Year(VDate))) & "-" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Month(VDate))), 2) & "-" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Day(VDate))), 2)
                    LogTime = Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Hour(VDate))), 2) & ":" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Minute(VDate))), 2) & ":" & Strings.Right(New String("0"c, 2) & Trim(Str(DateAndTime.Second(VDate))), 2)

                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno,member_no) values (?,?,'CO','轉存電子票','T','彩票',?,?,?,?,'*',?,?)"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@date", LogDay)
                    WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                    WinConnCom.Parameters.AddWithValue("@cardno", of_Card_no)
                    WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(0)))
                    ' The rfhandcard row adds the same amount back as electronic tickets (fntick
                    ' 0, addtick 150), so the pair nets to zero.
                    WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(VGift)))
                    WinConnCom.Parameters.AddWithValue("@user", Strings.Left(tTransfer(userlogin.Branch_User), 10))
                    WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    WinConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                    WinConnCom.ExecuteNonQuery()
                    WinConn.Close()
                End If
                FunCardCon = New OdbcConnection(FunCardStr)
                FunCardCon.Open()

                ' Only "0R" members have their birthday copied from the FunCard member table into
                ' PCOIN's cardno.bday; "NR" members skip this.
                If Mid(memberno.Text, 2, 2) = "0R" Then
                    SQL = "Select * from member where memberno=?"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                    FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    FunCardRs = FunCardConCom.ExecuteReader
                    If FunCardRs.Read = True Then
                        pConn = New OdbcConnection(PCOINStr)
                        pConn.Open()
                        SQL = "update cardno set bday=? where memberno=?"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("@bday", Format(FunCardRs("birthday"), "yyyy-MM-dd"))
                        pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                        pConnCom.ExecuteNonQuery()
                        pConn.Close()
                    End If
                    FunCardRs.Close()
                End If

                ' lastticket is reset to 0. Mid keeps hh:mm whether LogTime has seconds (gift
                ' branch) or not.
                SQL = "update cardno set lastticket='" & 0 & "',lastdate=?,lasttime=? where memberno=?"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.Parameters.AddWithValue("@lastdate", LogDay)
                FunCardConCom.Parameters.AddWithValue("@lasttime", Mid(LogTime, 1, 5))
                FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
                FunCardConCom.ExecuteNonQuery()
                FunCardCon.Close()

                ' The JSON payload sends memberno, member_no, card_no and the branch, with
                ' giftcard_no always empty.
                Txt_Str = "{""method"":""central.renewcardinfo"",""data"":{""memberno"":""" & memberno.Text & """,""member_no"":""" & member_no.Text & """,""card_no"":""" & card_no.Text & """,""giftcard_no"":""" & "" & """,""lastbrano"":""" & userlogin.Branch_NO & """}}"

                HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                ' The False argument makes the request synchronous, so send returns only when the
                ' request is done or after the 10-second timeouts; the readyState loop then keeps
                ' the UI responsive.
                HttpClient.Open("POST", HostURL, False)
                HttpClient.setRequestHeader("Content-Type", "application/json")
                PostData = Txt_Str
                HttpClient.send(PostData)
                Do Until HttpClient.readyState = 4
                    System.Windows.Forms.Application.DoEvents()
                Loop
                Rec_Data = HttpClient.responseText
                ss = Rec_Data
                ' A nonzero exstatus only shows a warning that the card is limited to this store.
                ' The card and database changes made above stay in place.
                If Val(Json("exstatus", ss)) <> 0 Then
                    MsgBox("雲端更新失敗,限本店使用", MsgBoxStyle.OkOnly, "Error")
                End If

            End If
            ' ProCard is cleared only on the full-success path here; each early exit clears it
            ' itself.
            ProCard = False
        End If

        ' This point is reached both after a full activation and when ProCard was already set on
        ' entry, which skips all processing but still shows the completion message.
        _cardPolling.StopPolling()
        MsgBox("激活完成", MsgBoxStyle.OkOnly, "結束")
        Exit Sub


' Any runtime error after On Error lands here. The handler resets the flags and the three text
' boxes, shows the error number and text, and closes whatever connections or reader are still
' open.
Err_nn:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        ProCard = False
        CardRD = False
        Msg.Text = "讀卡有誤請重放卡"

        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        card_no.Text = ""
        memberno.Text = ""
        member_no.Text = ""
        ' Connections are closed only when open, since an error can occur before or after each one
        ' is opened.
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

    End Sub

End Class
