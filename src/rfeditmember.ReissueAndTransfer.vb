' Validates a member's ID and birthday, posts a reader.incard request for the entered card to the
' reader service at URL, then loads and updates that card's row in the card database, for the
' reissue and end-of-session actions. Button8 and Button12 run the same checks and then call
' seekCard_no, which reports through the shared SelKind field and leaves the card's balances in
' the form's text boxes. Button8 then copies those balances into the new-card fields, while
' Button12 clears the form. Button11 rewrites this branch's card row from the form, and the two
' combo boxes fill the city and area fields. Connections, readers, SQL text and the birthday
' string are form-level fields shared by all of these methods.
Imports System.Data
Imports System.Drawing.Printing
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' seekCard_no enables this button when the card is not found at this branch but the form shows
    ''' another branch as the card's last branch.
    ''' </summary>
    Public WithEvents Button19 As System.Windows.Forms.Button

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Kind O is turned away without a message; any other kind except M gets the unlock message
        ' further down.
        If kindclass.Text = "O" Then
            Exit Sub
        End If
        ' Slot 15 of the user's level array gates reissue, and zero means the right is not
        ' granted.
        If userlogin.User_level(15) = 0 Then
            MsgBox("未開此權限", , "取消")
            Exit Sub
        End If

        ' A non-empty ReIssue box marks a card that has already been reissued, so a second reissue
        ' is refused.
        If ReIssue.Text <> "" Then
            MsgBox("已換過卡無法換卡", , "Error")
            Exit Sub
        End If

        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        If (Trim(memberno.Text) = "") Or (Trim(id.Text) = "") Or (Trim(cardno.Text) = "") Or (Trim(storeno.Text) = "") Then
            Exit Sub
        End If

        If kindclass.Text <> "M" Then
            MsgBox("請先解卡", , "Error")
            Exit Sub
        End If

        ' Foreign, Cgift and Cmsg are shared 0/1 flags taken from the out, gift and message check
        ' boxes.
        If out.Checked = True Then
            Foreign = 1
        Else
            Foreign = 0
        End If

        If CheckBox2.Checked = True Then
            Cgift = 1
        Else
            Cgift = 0
        End If

        If CheckBox1.Checked = True Then
            Cmsg = 1
        Else
            Cmsg = 0
        End If

        ' The ID format check is skipped for foreign members.
        If out.Checked = False Then
            If CheckID(id.Text) = 0 Then
                MsgBox(GLang(userlogin.Area_Loca, "msgiderror"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        End If

        ' A year shorter than four characters is read as an ROC-era year and converted by adding
        ' 1911, so 85 becomes 1996. The result is written back into the box.
        If Len(yy.Text) < 4 Then
            yy.Text = 1911 + Val(yy.Text)
        End If
        ' Month and day are zero-padded to two digits, so year 85, month 3 and day 5 give the
        ' birthday 1996-03-05.
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Val(mm.Text))), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Val(dd.Text))), 2)
        birthday = Trim(Str(Val(yy.Text))) & "-" & mm.Text & "-" & dd.Text

        ' IsDate rejects impossible dates such as 1996-02-30 before any network or database work
        ' starts.
        If IsDate(birthday) = False Then
            MsgBox(GLang(userlogin.Area_Loca, "msgdateerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' From here on, any runtime error jumps to Err, which closes whichever shared connections
        ' are open and shows the error number and text.
        On Error GoTo Err
        seekCard_no()
        ' SelKind 0 means the lookup failed or was refused and nothing is filled in. 1 means the
        ' card row was found, so its account number carries over to the new card. 2 means no card
        ' number was entered, so the new card starts without one.
        Select Case SelKind
            Case 0
                Exit Sub
            Case 1
                emember_no.Text = AccountNO.Text
            Case 2
                emember_no.Text = ""
        End Select
        ' Fills the new-card fields: issued at the current branch on the log day, kind C, level N.
        ' Credit, ticket, point, bonus and total are copied from the balance boxes, which
        ' seekCard_no refreshes only when it finds a card.
        eCard_no.Text = ""
        ekindclass.Text = "M"
        ebrano.Text = userlogin.Branch_NO
        eisudate.Text = LogDay
        ememberno.Text = ""
        ebranch.Text = userlogin.Branch_Name
        ekindno.Text = "C"
        estoreno.Text = userlogin.Branch_SerNO
        ecardno.Text = ""
        ecredit.Text = credit.Text
        eticket.Text = ticket.Text
        elevel.Text = "N"
        epoint.Text = point.Text
        ebonus.Text = bonus.Text
        etotal.Text = total.Text

        newData.Visible = True

        Msg.Text = GLang(userlogin.Area_Loca, "msgreinsert")
        ' With RF enabled, the same click toggles polling: a busy poller is stopped and an idle
        ' one is started on RFcbReader.
        If RF_ST = True Then
            If (_cardPolling Is Nothing) Then
                Exit Sub
            End If
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()
            Else
                _cardPolling.start(RFcbReader)
            End If
        End If
        Exit Sub
Err:

        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If PConn.State = ConnectionState.Open Then
            PConn.Close()
        End If
        If VIPConn.State = ConnectionState.Open Then
            VIPConn.Close()
        End If
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    ''' <summary>
    ''' The result goes only to SelKind. On any error SelKind becomes 0 and the open connections are
    ''' closed.
    ''' </summary>
    Sub seekCard_no()
        On Error GoTo Err
        CheckCardno = Trim(Card_no.Text)
        ' The empty test uses the untrimmed text while CheckCardno is trimmed, so a box holding
        ' only spaces takes the lookup path with an empty card number.
        If Card_no.Text <> "" Then
            Msg.Text = "調整更新帳戶餘額中..."
            ' For booth 3 and card 1234 the body is
            ' {"method":"reader.incard","data":{"mach_no":"Booth3","card_no":"1234","value":0}}.
            Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & CheckCardno & """,""value"":" & CStr(0) & "}}"

            ' Makes up to three attempts, one second apart, and stops early when the reply's
            ' exstatus is "0", also stopping card polling. After three failed attempts the code
            ' still goes on to the database lookup.
            For i = 0 To 2
                Msg.Text = "Searching VIP Card......"
                Application.DoEvents()
                HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                HttpClient.Open("POST", URL, False) ' <---- set third parameter to false to make it synchronous

                HttpClient.setRequestHeader("Content-Type", "application/json")
                PostData = Txt_Str
                HttpClient.send(PostData)
                ' Pumps UI messages until the request reports completion (readyState 4).
                While HttpClient.readyState <> 4
                    Application.DoEvents()
                End While

                Rec_Data = HttpClient.responseText
                'get the field value
                JSONString = Rec_Data

                If Json("exstatus", JSONString) = "0" Then
                    If (_cardPolling Is Nothing) Then
                    Else
                        _cardPolling.StopPolling()
                    End If
                    Exit For
                Else
                    Msg.Text = "尋找中......"
                    TimeDelay(1000)
                End If
            Next
            ' WinConn serves the branch table and PConn the card table. Both are opened here and
            ' closed on every exit path below.
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()

            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()

            ' The row must match the member, this card number and the current branch as its last
            ' branch, so a card last used at another branch is not found here.
            SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("card_no", CheckCardno)
            pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read = False Then
                WinConn.Close()
                Pcrs.Close()
                PConn.Close()
                SelKind = 0
                Msg.Text = "已完成跨店搜尋,查無此卡號......."
                MsgBox("查無此卡號", , "Error")
                If lastbrano.Text <> userlogin.Branch_NO And storeno.Text <> "" And AccountNO.Text <> "" Then
                    Button19.Enabled = True
                End If
                Exit Sub
            End If
            ' CheckCardno was trimmed before the request loop, so this fails if Card_no held
            ' surrounding spaces or was edited while DoEvents ran.
            If CheckCardno <> Card_no.Text Then
                WinConn.Close()
                Pcrs.Close()
                PConn.Close()
                SelKind = 0
                MsgBox("卡號不符請諮詢資訊室", , "Error")
                Exit Sub
            End If
            AccountNO.Text = Pcrs("member_no")
            kindno.Text = Pcrs("cardkind")
            storeno.Text = Pcrs("storeno")
            ' The card number is left-padded to eight digits, so 123 becomes 00000123.
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
            credit.Text = Pcrs("newcredit")
            bonus.Text = Pcrs("newbonus")
            ticket.Text = Pcrs("newticket")
            ' creditsum is the stored credit plus bonus, so 100 and 20 give 120. Button11 writes
            ' this sum back as the new credit.
            creditsum.Text = Pcrs("newcredit") + Pcrs("newbonus")

            level.Text = Pcrs("class")
            point.Text = Pcrs("lastpoint")
            ' Formats the last-use date as yyyy-mm-dd with a zero-padded month and day.
            redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Pcrs("lastdate")))), 2)
            total.Text = Pcrs("amount")
            Pcrs.Close()
            Cardname = ""
            SQL = "select * from branch where brano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("brano", brano.Text)
            rs = WinConnCom.ExecuteReader

            If rs.Read() Then
                sbranch.Text = rs("branch")
                ' Cardname is the branch number followed by the zero-padded card number, filling
                ' ten characters, so branch A12 and card 123 give A120000123.
                Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            End If
            rs.Close()
            ' Writes the birthday prepared by the caller onto the same row matched above.
            SQL = "update cardno set bday=? where memberno=? and card_no=? and lastbrano=?"
            'update如果執行時後面的 Where指的是目前位置
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            ' For kind "O", Button12 skips the birthday checks and clears the value, so this
            ' writes "".
            pConnCom.Parameters.AddWithValue("bday", If(birthday, ""))
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("card_no", CheckCardno)
            pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
            pConnCom.ExecuteNonQuery()
            WinConn.Close()
            PConn.Close()
            SelKind = 1
            Msg.Text = "跨店轉移完成"
        Else
            ' No card number was entered, so nothing is looked up and SelKind 2 tells the caller
            ' to continue without a card.
            SelKind = 2
        End If
        Exit Sub
Err:
        ' SelKind 0 makes both callers stop before touching the form further.
        SelKind = 0
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If PConn.State = ConnectionState.Open Then
            PConn.Close()
        End If
        If VIPConn.State = ConnectionState.Open Then
            VIPConn.Close()
        End If
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' ComboBox1 entries are treated as a two-character city code plus a name, and ComboBox2
        ' entries as a three-character area code plus a name. So 01CityA and 100AreaB give
        ' citycode 100 and cityname CityAAreaB.
        citycode.Text = Microsoft.VisualBasic.Left(ComboBox2.Text, 3)
        cityname.Text = Microsoft.VisualBasic.Mid(ComboBox1.Text, 3) & Microsoft.VisualBasic.Mid(ComboBox2.Text, 4)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Changing the city empties the area list and refills it with that city's areas, keyed by
        ' the first two characters of the city entry.
        ComboBox2.Text = ""
        ComboBox2.Items.Clear()
        SQL = "Select * from areacode where citycode=?" & " order by citycode,areacode "
        PConn = New Odbc.OdbcConnection(PCOINStr)
        On Error GoTo Err
        PConn.Open()
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("citycode", Microsoft.VisualBasic.Left(ComboBox1.Text, 2))
        rs = pConnCom.ExecuteReader
        Do While rs.Read() = True
            ComboBox2.Items.Add(rs("areacode") & rs("cityarea"))
        Loop
        rs.Close()
        PConn.Close()
        Exit Sub
Err:
        CloseAfterError()
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    ' Closes what a failed area lookup or card write left open: the reader and the connection.
    Private Sub CloseAfterError()
        ' rs is Nothing if the failure came before any reader was created, and it may already be
        ' closed.
        If rs IsNot Nothing AndAlso Not rs.IsClosed Then
            rs.Close()
        End If
        If PConn.State = ConnectionState.Open Then
            PConn.Close()
        End If
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' Only a card whose last branch is this branch may be rewritten here. An existing row for
        ' this member at this branch counts as already added and is left unchanged.
        If lastbrano.Text = userlogin.Branch_NO And storeno.Text <> "" And AccountNO.Text <> "" Then
            PConn = New Odbc.OdbcConnection(PCOINStr)
            On Error GoTo Err
            PConn.Open()
            SQL = "select * from cardno where memberno=? and lastbrano=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                MsgBox("重複新增", , "Done")
            Else
                ' Removes every card row of this member, at any branch, before inserting the
                ' single row for this branch.
                SQL = "delete from cardno where memberno=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.ExecuteNonQuery()
                ' ODBC placeholders are positional, so the AddWithValue calls must stay in column
                ' order. cardkind is fixed as C in the SQL and has no parameter. newcredit takes
                ' creditsum, and no bonus column is written.
                SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket,newcredit,amount,lastpoint,bday) values (?,?,?,?,?,'C',?,?,?,?,?,?,?,?,?,?)"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("issuedate", If(LogDay, ""))
                pConnCom.Parameters.AddWithValue("lastdate", If(LogDay, ""))
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                ' lasttime keeps the first five characters of LogTime, so 14:30:59 gives 14:30.
                pConnCom.Parameters.AddWithValue("lasttime", If(Mid(LogTime, 1, 5), ""))
                pConnCom.Parameters.AddWithValue("class", level.Text)
                pConnCom.Parameters.AddWithValue("storeno", storeno.Text)
                pConnCom.Parameters.AddWithValue("cardno", cardno.Text)
                pConnCom.Parameters.AddWithValue("card_no", Card_no.Text)
                pConnCom.Parameters.AddWithValue("member_no", AccountNO.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
                pConnCom.Parameters.AddWithValue("newticket", ticket.Text)
                pConnCom.Parameters.AddWithValue("newcredit", creditsum.Text)
                pConnCom.Parameters.AddWithValue("amount", total.Text)
                pConnCom.Parameters.AddWithValue("lastpoint", point.Text)
                pConnCom.Parameters.AddWithValue("bday", If(birthday, ""))
                pConnCom.ExecuteNonQuery()
                MsgBox("新增完成", , "Done")
            End If
            rs.Close()
            PConn.Close()
        Else
            MsgBox("卡片位置非本店無法更新", , "Done")
        End If
        Exit Sub
Err:
        CloseAfterError()
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    Private Sub memberno_TextChanged(sender As Object, e As EventArgs) Handles memberno.TextChanged

    End Sub

    ''' <summary>
    ''' Accepts kinds M and O and runs no permission or reissue check. Kind M goes through the same
    ''' ID and birthday validation as a reissue.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        If kindclass.Text <> "M" And kindclass.Text <> "O" Then
            Exit Sub
        End If

        If (Trim(memberno.Text) = "") Or (Trim(cardno.Text) = "") Or (Trim(storeno.Text) = "") Then
            Exit Sub
        End If
        If kindclass.Text = "M" Then
            If (Trim(memberno.Text) = "") Or (Trim(id.Text) = "") Or (Trim(cardno.Text) = "") Or (Trim(storeno.Text) = "") Then
                Exit Sub
            End If
            If out.Checked = True Then
                Foreign = 1
            Else
                Foreign = 0
            End If

            If CheckBox2.Checked = True Then
                Cgift = 1
            Else
                Cgift = 0
            End If

            If CheckBox1.Checked = True Then
                Cmsg = 1
            Else
                Cmsg = 0
            End If


            If out.Checked = False Then
                If CheckID(id.Text) = 0 Then
                    MsgBox(GLang(userlogin.Area_Loca, "msgiderror"), , GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            End If

            If Len(yy.Text) < 4 Then
                yy.Text = 1911 + Val(yy.Text)
            End If
            mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Val(mm.Text))), 2)
            dd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Val(dd.Text))), 2)
            birthday = Trim(Str(Val(yy.Text))) & "-" & mm.Text & "-" & dd.Text

            If IsDate(birthday) = False Then
                MsgBox(GLang(userlogin.Area_Loca, "msgdateerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        Else
            birthday = Nothing
        End If
        On Error GoTo Err
        seekCard_no()
        ' SelKind 1 and 2 both fall through to the closing message, and only 0 stops before the
        ' form is cleared.
        Select Case SelKind
            Case 0
                Exit Sub
            Case 1

            Case 2

        End Select

        ' The message title is JSONString, the last reply from the reader service. When no card
        ' number was entered, it holds whatever an earlier lookup left there.
        MsgBox("已結束作業", , JSONString)
        Cleardata()
        Exit Sub
Err:

        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If PConn.State = ConnectionState.Open Then
            PConn.Close()
        End If
        If VIPConn.State = ConnectionState.Open Then
            VIPConn.Close()
        End If
        MsgBox(Err.Number & Err.Description, , "error")

    End Sub

End Class
