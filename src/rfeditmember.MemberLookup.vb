' Looks up a member card in the VIP database when Button7 is clicked and fills the edit form with
' the member record, its credit row from the cardno table and its branch from the WinGift
' database. A member row found by the entered number, or by a replacement number linked through
' cardno, fills the whole form; otherwise only certain number prefixes are accepted as card-only
' entries read from cardno. The handler shares connections, readers and SQL text with the rest of
' the partial class and relies on VIPConn being closed between lookups. Any runtime error jumps to
' L0, which closes whatever connections are open.
Imports System.Xml.Linq
Imports System.Data.Odbc
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' ReEdit is cleared on every lookup, so only the card-only path further down can set it
        ' again.
        ReEdit = False
        If Trim(memberno.Text) = "" Then Exit Sub
        If Len(memberno.Text) < 4 Then Exit Sub
        ' VIPConn is opened here and closed again on every exit path, so an already open
        ' connection means a lookup is still running and the click is ignored.
        If VIPConn.State = ConnectionState.Open Then Exit Sub
        Button18.Enabled = False
        Button19.Enabled = False
        Button24.Enabled = False
        Button6.Enabled = True
        Button4.Enabled = True
        Dim Mem1 As String
        Mem1 = Mid(memberno.Text, 1, 3)
        ' The first three characters are kept. The remainder is left-padded with FillChar(9, "0")
        ' and cut to its rightmost nine characters. If the padding is zeros, "ABC123" becomes
        ' "ABC000000123".
        memberno.Text = Mem1 & Microsoft.VisualBasic.Right(FillChar(9, "0") & Mid(memberno.Text, 4, Len(memberno.Text) - 3), 9)
        isudate.Text = ""
        ' Panel1 stays disabled when no record is found. Only the success paths re-enable it.
        Panel1.Enabled = False
        edittime.Text = ""
        ch_date.Text = ""
        Ban.Text = ""
        Bancard_no.Text = ""
        cardno.Text = ""
        credit.Text = 0
        ticket.Text = 0
        level.Text = "N"
        bonus.Text = 0
        creditsum.Text = 0
        point.Text = 0
        ' The last-used date defaults to LogDay until a credit row supplies lastdate.
        redate.Text = LogDay
        total.Text = 0
        Button21.Enabled = False
        ' Read member data
        On Error GoTo L0
        VIPConn = New OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        SQL = "select * from member where memberno=?"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader()
        ' If no member has the entered number, the code looks for a cardno row that carries a
        ' non-empty member_no. It then finds the member owning that member_no and swaps its number
        ' into memberno.Text, so the query at 66 reads the replacement card.
        If Not VIPrs.Read Then
            VIPrs.Close()
            SQL = "select * from cardno where memberno=? and member_no<>''"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            VIPrs = VIPConnCom.ExecuteReader()
            If VIPrs.Read Then
                SQL = "select * from member where member_no=?"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("member_no", VIPrs("member_no"))
                rs = VIPConnCom.ExecuteReader()
                If rs.Read Then
                    MsgBox("新卡號已改為: " & rs("memberno"), 0, "已換新卡")
                    memberno.Text = rs("memberno")
                End If
                rs.Close()
            End If
            VIPrs.Close()
        Else
            VIPrs.Close()
        End If
        SQL = "select * from member where memberno=?"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader()
        If VIPrs.Read Then
            qtypromo.Text = 0
            ' qtypromo keeps the default 0 unless the stored value is non-zero.
            If VIPrs("qtypromo") <> 0 Then qtypromo.Text = VIPrs("qtypromo")
            If IsDate(VIPrs("reisuetime")) Then
                ReIssue.Text = Format(CDate(VIPrs("reisuetime")), "yyyy-MM-dd")
            Else
                ReIssue.Text = ""
            End If
            vcardno.Text = VIPrs("cardno")
            vstoreno.Text = VIPrs("storeno")
            kindclass.Text = VIPrs("class")
            ' Builds yyyy-MM-dd by hand. Month 3 becomes Str " 3", is trimmed to "3", prefixed to
            ' "003" and cut to "03".
            IsueLogDay = Trim(Str(Year(VIPrs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(VIPrs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(VIPrs("date")))), 2)
            isudate.Text = IsueLogDay
            ch_date.Text = IsueLogDay
            memberno.Text = VIPrs("memberno")
            fullname.Text = VIPrs("fullname")
            nickname.Text = VIPrs("nickname")
            sex.Text = VIPrs("sex")
            If VIPrs("sex") = "M" Then
                male.Checked = True
            Else
                female.Checked = True
            End If
            If VIPrs("checkgift") = 1 Then
                Cgift = 1
                CheckBox2.Checked = True
            Else
                Cgift = 0
                CheckBox2.Checked = False
            End If
            If VIPrs("msg") = 1 Then
                Cmsg = 1
                CheckBox1.Checked = True
            Else
                Cmsg = 0
                CheckBox1.Checked = False
            End If
            ' Class "X" selects RadL, which triggers the locked-card message at 192.
            If VIPrs("class") <> "X" Then RadN.Checked = True Else RadL.Checked = True

            id.Text = VIPrs("certificateno")
            ' NewId keeps the certificate number as loaded, apart from the editable id box.
            NewId = VIPrs("certificateno")
            If VIPrs("checkforeign") = 1 Then
                Foreign = 1
                out.Checked = True
            Else
                Foreign = 0
                out.Checked = False
            End If
            yy.Text = Trim(Str(Year(VIPrs("birthday"))))
            mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(VIPrs("birthday")))), 2)
            dd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(VIPrs("birthday")))), 2)
            ' The birthday is rebuilt from the three boxes and checked with IsDate. A failure only
            ' warns and does not stop the load.
            birthday = Trim(Str(Val(yy.Text))) & "-" & mm.Text & "-" & dd.Text
            If Not IsDate(birthday) Then MsgBox(GLang(userlogin.Area_Loca, "msgdateerror"), 0, GLang(userlogin.Area_Loca, "msgerror"))
            ltel.Text = VIPrs("tel")
            citycode.Text = VIPrs("certificate")
            cityname.Text = VIPrs("cityarea")
            road.Text = VIPrs("address")
            mail.Text = VIPrs("email")
            note.Text = VIPrs("note")
            brano.Text = VIPrs("brano")
            Card_no.Text = VIPrs("card_no")
            AccountNO.Text = VIPrs("member_no")
            ' The member reader must be closed before the cardno query reuses VIPrs on the same
            ' connection.
            VIPrs.Close()
            'Read member credit data
            lastbrano.Text = ""
            SQL = "select * from cardno where memberno=? limit 1"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            VIPrs = VIPConnCom.ExecuteReader()
            If VIPrs.Read Then
                ' Only operators whose kind is SUPERVISOR, compared case-insensitively, get
                ' Button24 enabled when a credit row exists.
                If UCase(userlogin.Opertor_Kind) = "SUPERVISOR" Then
                    MsgBox("可換卡號", 0)
                    Button24.Enabled = True
                End If
                ch_date.Text = Format(VIPrs("issuedate"), "yyyy-MM-dd")
                edittime.Text = VIPrs("edittime")
                Ban.Text = VIPrs("ban")
                Bancard_no.Text = VIPrs("card_no")
                ' Card_no and AccountNO fall back to the cardno values only when the member row
                ' left them empty.
                If Card_no.Text = "" Then Card_no.Text = VIPrs("card_no")
                If AccountNO.Text = "" Then AccountNO.Text = VIPrs("member_no")
                lastbrano.Text = VIPrs("lastbrano")
                kindno.Text = VIPrs("cardkind")
                storeno.Text = VIPrs("storeno")
                cardno.Text = VIPrs("cardno")
                ' An empty Card_no selects the last* balances with bonus fixed at 0. Otherwise the
                ' new* columns are used and creditsum adds newcredit and newbonus, so 100 and 20
                ' give 120.
                If Card_no.Text = "" Then
                    credit.Text = VIPrs("lastcredit")
                    bonus.Text = 0
                    ticket.Text = VIPrs("lastticket")
                    creditsum.Text = VIPrs("lastcredit")
                    If ticket.Text = 0 Then Button21.Enabled = True
                Else
                    credit.Text = VIPrs("newcredit")
                    bonus.Text = VIPrs("newbonus")
                    ticket.Text = VIPrs("newticket")
                    creditsum.Text = VIPrs("newcredit") + VIPrs("newbonus")
                End If
                level.Text = VIPrs("class")
                point.Text = VIPrs("lastpoint")
                redate.Text = Trim(Str(Year(VIPrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(VIPrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(VIPrs("lastdate")))), 2)
                total.Text = VIPrs("amount")
            Else
                ' With no credit row, a class other than "X" enables Button18 and warns the user.
                If kindclass.Text <> "X" Then MsgBox("請按重傳帳戶資料", 0, "帳戶資料不齊") : Button18.Enabled = True
            End If
            Cardname = ""
            ' Cardname is brano plus the card number padded to fill ten characters. With brano
            ' "AB" and cardno "45", Right("000000045", 8) gives "AB00000045".
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(Val(cardno.Text))), 10 - Len(Trim(brano.Text)))
            'Read branch data
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' Branches are matched by branchser against Val(storeno.Text). A match overrides
            ' brano, warns first if it differs, and rebuilds Cardname with the branch's code.
            SQL = "select * from branch where branchser='" & Val(storeno.Text) & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            rs = WinConnCom.ExecuteReader()
            If rs.Read Then
                If brano.Text <> rs("brano") Then
                    MsgBox("原始店碼" & rs("brano") & rs("branch"), 0, "該卡歸屬店異動過")
                End If
                sbranch.Text = rs("branch")
                brano.Text = rs("brano")
                Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(Val(cardno.Text))), 10 - Len(Trim(brano.Text)))
            End If
            rs.Close()
            WinConn.Close()
            'Read branch data End
            If RadL.Checked = True Then MsgBox(memberno.Text & "已鎖卡", 0, "已鎖卡")
            Panel1.Enabled = True
        Else
            ' With no member row, only numbers whose second and third characters are NR, 0R, 00 or
            ' N0 are treated as card-only entries. kindclass is then set to "O".
            If Mid(memberno.Text, 2, 2) = "NR" Or Mid(memberno.Text, 2, 2) = "0R" Or Mid(memberno.Text, 2, 2) = "00" Or Mid(memberno.Text, 2, 2) = "N0" Then
                lastbrano.Text = ""
                kindclass.Text = "O"
                SQL = "select * from cardno where memberno=?"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                VIPrs = VIPConnCom.ExecuteReader()
                If VIPrs.Read Then
                    Ban.Text = VIPrs("ban")
                    Bancard_no.Text = VIPrs("card_no")
                    ' On this path the lock state comes from ban. "*" selects RadL.
                    If VIPrs("ban") <> "*" Then RadN.Checked = True Else RadL.Checked = True
                    ch_date.Text = Format(VIPrs("issuedate"), "yyyy-MM-dd")
                    edittime.Text = VIPrs("edittime")
                    lastbrano.Text = VIPrs("lastbrano")
                    kindno.Text = VIPrs("cardkind")
                    storeno.Text = VIPrs("storeno")
                    cardno.Text = VIPrs("cardno")
                    Card_no.Text = VIPrs("card_no")
                    AccountNO.Text = VIPrs("member_no")
                    If Card_no.Text = "" Then
                        credit.Text = VIPrs("lastcredit")
                        bonus.Text = 0
                        ticket.Text = VIPrs("lastticket")
                        creditsum.Text = VIPrs("lastcredit")
                    Else
                        credit.Text = VIPrs("newcredit")
                        bonus.Text = VIPrs("newbonus")
                        ticket.Text = VIPrs("newticket")
                        creditsum.Text = VIPrs("newcredit") + VIPrs("newbonus")
                    End If
                    level.Text = VIPrs("class")
                    point.Text = VIPrs("lastpoint")
                    redate.Text = Trim(Str(Year(VIPrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(VIPrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(VIPrs("lastdate")))), 2)
                    total.Text = VIPrs("amount")
                    Cardname = ""
                    Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(Val(cardno.Text))), 10 - Len(Trim(brano.Text)))
                    'Read branch data
                    WinConn = New OdbcConnection(WinGiftStr)
                    WinConn.Open()
                    SQL = "select * from branch where branchser='" & Val(storeno.Text) & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    rs = WinConnCom.ExecuteReader()
                    If rs.Read Then
                        sbranch.Text = rs("branch")
                        brano.Text = rs("brano")
                        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(Val(cardno.Text))), 10 - Len(Trim(brano.Text)))
                    End If
                    rs.Close()
                    WinConn.Close()
                    'Read branch data End
                    If RadL.Checked = True Then
                        MsgBox(memberno.Text & "已鎖卡或已換新卡", 0, "已鎖卡")
                        ' A locked card triggers Button3's handler right after the message.
                        Button3.PerformClick()
                    End If
                    ' A "0R" prefix, or a first three characters equal to Area_Loca followed by
                    ' "00", sets ReEdit. It also enables Button24 and disables Button6 and
                    ' Button4, so member data is entered afresh rather than edited.
                    If Mid(memberno.Text, 2, 2) = "0R" Or Mid(memberno.Text, 1, 3) = userlogin.Area_Loca & "00" Then
                        ReEdit = True
                        MsgBox("查無此會員資料,請重輸入會員資料", 0, GLang(userlogin.Area_Loca, "msgerror"))
                        Button24.Enabled = True
                        Button6.Enabled = False
                        Button4.Enabled = False

                    End If
                    Panel1.Enabled = True
                Else
                    MsgBox("查無此FUNCARD號", 0, GLang(userlogin.Area_Loca, "msgerror"))
                End If

            Else
                MsgBox("查無此會員卡號", 0, GLang(userlogin.Area_Loca, "msgerror"))
            End If
            ' The card-only path closes its connections and leaves early, so group1 and
            ' AccountNO.ReadOnly below are never set on it.
            VIPrs.Close()
            PConn.Close() '20120523
            VIPConn.Close()
            WinConn.Close() '20130628
            Exit Sub
        End If
        ' These steps run only after a full member load.
        group1.Text = Cardname
        AccountNO.ReadOnly = True
        VIPrs.Close()
        VIPConn.Close()
        If userlogin.Area_Loca <> "C" Then
            ' Outside area "C", a zero ticket count with Button21 enabled triggers its handler.
            ' DoEvents lets the status text repaint before that handler runs.
            If Button21.Enabled And ticket.Text = 0 Then
                Msg.Text = "匯整票數中"
                Application.DoEvents()
                Button21.PerformClick()
            End If
        End If
        Exit Sub
L0:
        If WinConn.State = ConnectionState.Open Then WinConn.Close() '20131017
        If PConn.State = ConnectionState.Open Then PConn.Close() '20131017
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close() '20120523
        MsgBox(Err.Number & Err.Description, 0, "error")
    End Sub
End Class
