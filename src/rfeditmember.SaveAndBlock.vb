' Edits, registers and blocks member cards from the rfeditmember form, writing each change to two
' ODBC databases, one opened from VIPCARDStr and one from PCOINStr. Button2_Click checks the form
' and permissions, builds a birthday string, and then inserts a new member, updates an existing
' one, or rewrites card numbers, depending on catchdata and ReEdit. Button9_Click marks a card as
' blocked in both databases and logs the block in MEMPROMO. Both handlers use the shared VIPConn
' and PConn fields, open them only for the length of one click, and close them on success or in
' their ERH handlers.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the member shown on the form. All early checks run before any connection is opened, so
    ''' an Exit Sub there leaves no database state behind.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If kindclass.Text = "O" And ReEdit = False Then Exit Sub
        If Trim(memberno.Text) = "" Or Trim(id.Text) = "" Or Trim(cardno.Text) = "" Or Trim(storeno.Text) = "" Then Exit Sub

        ' An open VIPConn means another database operation is still using the shared connection,
        ' so this click is ignored rather than replacing it.
        If VIPConn.State = ConnectionState.Open Then Exit Sub
        If Trim(memberno.Text) = "" Or Trim(id.Text) = "" Or Trim(cardno.Text) = "" Or Trim(storeno.Text) = "" Then Exit Sub

        ' For existing members, only a SUPERVISOR operator may edit a card that has ReIssue text
        ' or change the ID away from the value held in NewId.
        If ReEdit = False Then
            If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then
                If ReIssue.Text <> "" Then
                    MsgBox("已換過卡無法修改", MsgBoxStyle.OkOnly, "Error")
                    Exit Sub
                End If
            End If
            If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then
                If NewId <> id.Text Then
                    MsgBox("身份證無法修改", MsgBoxStyle.OkOnly, "Error")
                    Exit Sub
                End If
            End If
        End If

        ' Foreign, Cgift and Cmsg become 0 or 1 and are written into the SQL text as quoted
        ' literals, not as parameters.
        If out.Checked = True Then
            Foreign = 1
        Else
            Foreign = 0
        End If

        If Trim(memberno.Text) = "" Then
            MsgBox("會員號有誤", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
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
            ' The ID format check applies only to non-foreign members, and it is skipped when the
            ' operator's Area_Loca is "C".
            If vgift_lib.CheckID(id.Text) = 0 And userlogin.Area_Loca <> "C" Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgiderror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        End If
        ' A year shorter than four characters is read as an offset from 1911, so "80" becomes
        ' 1991.
        If Len(yy.Text) < 4 Then yy.Text = 1911 + Val(yy.Text)
        ' Val, Str and Trim turn the month into a bare number and "00" padding keeps the last two
        ' digits, so "3" gives "03". Non-numeric text gives "00", which the IsDate check then
        ' rejects.
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Val(mm.Text))), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Val(dd.Text))), 2)
        Me.birthday = Trim(Str(Val(yy.Text))) & "-" & mm.Text & "-" & dd.Text

        If IsDate(birthday) = False Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdateerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If


        ' From here on, any runtime error jumps to ERH, which closes whichever connections are
        ' open and shows the error number and description.
        On Error GoTo ERH

        ' Both databases are opened before the branch because the update path writes to both. The
        ' insert and correction paths use only VIPConn.
        VIPConn = New OdbcConnection(VIPCARDStr)
        VIPConn.Open()

        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()


        ' When catchdata is False the member data is saved. When it is True only the card, account
        ' and branch numbers are corrected.
        If catchdata = False Then
            If ReEdit = True Then
                ' A new member is refused if a row with the same certificateno already has class
                ' 'M'. The message is shown and the connections are closed before exiting.
                SQL = "select * from member where certificateno=? and class='M'"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("@certificateno", id.Text)
                VIPrs = VIPConnCom.ExecuteReader
                If VIPrs.Read Then
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgreid"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    VIPrs.Close()
                    PConn.Close()
                    VIPConn.Close()
                    WinConn.Close()
                    Exit Sub
                End If
                VIPrs.Close()

                ' ODBC binds "?" placeholders by position, so the 17 AddWithValue calls below must
                ' stay in the same order as the placeholders. The parameter names are not used for
                ' matching.
                SQL = "insert into member (date,memberno,birthday,storeno,cardno,sex,fullname,nickname,email,certificateno,tel,address,note,checkforeign,certificate,cityarea,card_no,member_no,brano,checkgift,msg) " & _
                      "values (?,?,'" & birthday & "'," & _
                      "?,?," & _
                      "?,?,?," & _
                      "?,?,?," & _
                      "?,?,'" & Foreign & "'," & _
                      "?,?,?," & _
                      "?,?,'" & Cgift & "','" & Cmsg & "')"

                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("@date", ch_date.Text)
                VIPConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                VIPConnCom.Parameters.AddWithValue("@storeno", storeno.Text)
                VIPConnCom.Parameters.AddWithValue("@cardno", cardno.Text)
                VIPConnCom.Parameters.AddWithValue("@sex", sex.Text)
                VIPConnCom.Parameters.AddWithValue("@fullname", fullname.Text)
                VIPConnCom.Parameters.AddWithValue("@nickname", nickname.Text)
                VIPConnCom.Parameters.AddWithValue("@email", mail.Text)
                VIPConnCom.Parameters.AddWithValue("@certificateno", id.Text)
                VIPConnCom.Parameters.AddWithValue("@tel", ltel.Text)
                VIPConnCom.Parameters.AddWithValue("@address", road.Text)
                VIPConnCom.Parameters.AddWithValue("@note", note.Text)
                VIPConnCom.Parameters.AddWithValue("@certificate", citycode.Text)
                VIPConnCom.Parameters.AddWithValue("@cityarea", cityname.Text)
                VIPConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
                VIPConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
                VIPConnCom.Parameters.AddWithValue("@brano", brano.Text)
                VIPConnCom.ExecuteNonQuery()
            Else
                ' The same UPDATE runs first on the PCOIN database and then on the VIP database,
                ' keyed by memberno. The memberno<>'' condition keeps rows with an empty member
                ' number from matching. The two statements are separate commands, so an error in
                ' the second one reaches ERH after the first has already run.
                SQL = "update MEMBER set reisuetime=?,birthday='" & birthday & "',sex=?," & _
                        "fullname=?,nickname=?," & _
                        "email=?,certificateno=?," & _
                        "certificate=?,tel=?," & _
                        "address=?,note=?," & _
                        "checkforeign='" & Foreign & "',checkgift='" & Cgift & "'," & _
                        "cityarea=?," & _
                        "msg='" & Cmsg & "' " & _
                        "where memberno=? and memberno<>''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@reisuetime", ReIssue.Text)
                pConnCom.Parameters.AddWithValue("@sex", sex.Text)
                pConnCom.Parameters.AddWithValue("@fullname", fullname.Text)
                pConnCom.Parameters.AddWithValue("@nickname", nickname.Text)
                pConnCom.Parameters.AddWithValue("@email", mail.Text)
                pConnCom.Parameters.AddWithValue("@certificateno", id.Text)
                pConnCom.Parameters.AddWithValue("@certificate", citycode.Text)
                pConnCom.Parameters.AddWithValue("@tel", ltel.Text)
                pConnCom.Parameters.AddWithValue("@address", road.Text)
                pConnCom.Parameters.AddWithValue("@note", note.Text)
                pConnCom.Parameters.AddWithValue("@cityarea", cityname.Text)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.ExecuteNonQuery()

                ' Uses the same statement text and parameter order as the PCOIN update above, so a
                ' column change must be made in both places.
                SQL = "update MEMBER set reisuetime=?,birthday='" & birthday & "',sex=?," & _
                        "fullname=?,nickname=?," & _
                        "email=?,certificateno=?," & _
                        "certificate=?,tel=?," & _
                        "address=?,note=?," & _
                        "checkforeign='" & Foreign & "',checkgift='" & Cgift & "'," & _
                        "cityarea=?," & _
                        "msg='" & Cmsg & "' " & _
                        "where memberno=? and memberno<>''"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("@reisuetime", ReIssue.Text)
                VIPConnCom.Parameters.AddWithValue("@sex", sex.Text)
                VIPConnCom.Parameters.AddWithValue("@fullname", fullname.Text)
                VIPConnCom.Parameters.AddWithValue("@nickname", nickname.Text)
                VIPConnCom.Parameters.AddWithValue("@email", mail.Text)
                VIPConnCom.Parameters.AddWithValue("@certificateno", id.Text)
                VIPConnCom.Parameters.AddWithValue("@certificate", citycode.Text)
                VIPConnCom.Parameters.AddWithValue("@tel", ltel.Text)
                VIPConnCom.Parameters.AddWithValue("@address", road.Text)
                VIPConnCom.Parameters.AddWithValue("@note", note.Text)
                VIPConnCom.Parameters.AddWithValue("@cityarea", cityname.Text)
                VIPConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                VIPConnCom.ExecuteNonQuery()
            End If
            MsgBox("已更新完成", MsgBoxStyle.OkOnly, "Done")
        Else
            ' Appends a correction marker built from memberno and LogDay to the trimmed note, then
            ' keeps only the last 250 characters, which drops the oldest text. LogDay is a shared
            ' field, and in this file it is set by Button9_Click.
            Dim tx As String = Microsoft.VisualBasic.Right(Trim(note.Text) & " " & memberno.Text & "=" & LogDay & "更正", 250)
            ' Rows are matched on certificateno while not in class 'X'. Val turns storeno and
            ' cardno into plain numbers, so "007" is stored as "7". The new and matching
            ' certificateno are both bound to id.Text, so the ID itself stays the same and serves
            ' as the key.
            SQL = "update MEMBER set brano=?,memberno=?,member_no=?,card_no=?," & _
                "storeno='" & Val(storeno.Text) & "',cardno='" & Val(cardno.Text) & "'," & _
                "certificateno=?,certificate=?," & _
                "note=? " & _
                " where class<>'X' and certificateno=? and certificateno<>''"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.Parameters.AddWithValue("@brano", brano.Text)
            VIPConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            VIPConnCom.Parameters.AddWithValue("@member_no", AccountNO.Text)
            VIPConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
            VIPConnCom.Parameters.AddWithValue("@newcertificateno", id.Text)
            VIPConnCom.Parameters.AddWithValue("@certificate", citycode.Text)
            VIPConnCom.Parameters.AddWithValue("@note", tx)
            VIPConnCom.Parameters.AddWithValue("@certificateno", id.Text)
            VIPConnCom.ExecuteNonQuery()
            MsgBox("卡號已更新完成", MsgBoxStyle.OkOnly, "Done")
        End If

        ' After a successful save the form is cleared, Button1 is enabled again and GroupBox3 is
        ' locked until the next edit.
        PConn.Close()
        VIPConn.Close()


        Cleardata()
        Button1.Enabled = True
        GroupBox3.Enabled = False

        Exit Sub
ERH:
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()

        MsgBox(CStr(Err.Number) & Err.Description, MsgBoxStyle.OkOnly, "error")
    End Sub

    ''' <summary>
    ''' Blocks the current card after the operator confirms. It stamps the change with LogDay and
    ''' LogTime, which this handler builds from the clock.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Each part is zero-padded to two digits, so 9:05:03 gives "09:05:03". LogDay becomes
        ' yyyy-MM-dd, such as "2024-01-07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & _
            ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & _
            ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & _
               "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)

        ' Kind "M" requires member number, ID, card number and store number. Any other kind must
        ' be "X" or "O" and may have an empty ID.
        If kindclass.Text = "M" Then
            If Trim(memberno.Text) = "" Or Trim(id.Text) = "" Or Trim(cardno.Text) = "" Or Trim(storeno.Text) = "" Then Exit Sub
        Else
            If (kindclass.Text = "X" Or kindclass.Text = "O") = False Or _
                Trim(memberno.Text) = "" Or Trim(cardno.Text) = "" Or Trim(storeno.Text) = "" Then Exit Sub
        End If
        If MsgBox("確定要鎖卡嗎?", MsgBoxStyle.YesNo, "Block") <> MsgBoxResult.Yes Then Exit Sub


        If VIPConn.State = ConnectionState.Open Then Exit Sub
        On Error GoTo ERH


        ' seekCard_no runs before any connection is opened, and a SelKind of 0 after it cancels
        ' the block.
        seekCard_no()
        If SelKind = 0 Then Exit Sub

        VIPConn = New OdbcConnection(VIPCARDStr)
        VIPConn.Open()

        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        ' The member's class is set to 'X' and the card is flagged with ban='*' in the VIP
        ' database first. The CARDNO row is matched on the numeric forms of storeno and cardno, as
        ' in the save path.
        SQL = "update MEMBER set class='X'  where memberno=?"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
        VIPConnCom.ExecuteNonQuery()

        SQL = "update CARDNO set ban='*',edittime='" & LogDay & "' where storeno='" & Val(storeno.Text) & "' and cardno='" & Val(cardno.Text) & "'"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.ExecuteNonQuery()

        ' For an "O" or "X" record without an ID, the work stops after the VIP updates. The PCOIN
        ' database and MEMPROMO are not written, and the form is not changed to "X".
        If kindclass.Text = "O" Or kindclass.Text = "X" Then
            If id.Text = "" Then
                PConn.Close()
                VIPConn.Close()
                MsgBox("此卡帳號已被鎖卡", MsgBoxStyle.OkOnly, "cancel")
                Exit Sub
            End If
        End If


        ' Updates the form so it shows the blocked state before the PCOIN database is brought in
        ' line.
        kindclass.Text = "X"
        RadL.Checked = True

        SQL = "update MEMBER set class='X' where memberno=?"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
        pConnCom.ExecuteNonQuery()

        ' Unlike the VIP update, this CARDNO update does not set edittime.
        SQL = "update CARDNO set ban='*' where storeno='" & Val(storeno.Text) & "' and cardno='" & Val(cardno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()


        ' Records the block as promotion 2000 with total 1, the operator name, the branch serial
        ' and the combined date and time in vtime. The VIP row also stores Branch_NO in brano, and
        ' the PCOIN row below omits that column.
        SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,total,vtime,user,brano) values " & _
            " ('" & LogDay & "','" & LogTime & "',?," & _
            "'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," & _
            "'2000','鎖卡','" & userlogin.Branch_SerNO & "','1','" & LogDay & " " & LogTime & "','" & userlogin.User_Name & "','" & userlogin.Branch_NO & "')"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
        VIPConnCom.ExecuteNonQuery()

        SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,total,vtime,user) values " & _
            " ('" & LogDay & "','" & LogTime & "',?," & _
            "'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," & _
            "'2000','鎖卡','" & userlogin.Branch_SerNO & "','1','" & LogDay & " " & LogTime & "','" & userlogin.User_Name & "')"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
        pConnCom.ExecuteNonQuery()

        ' Both connections are closed before the confirmation, so the VIPConn.State guard allows
        ' the next click to proceed.
        PConn.Close()
        VIPConn.Close()
        MsgBox("此會員卡已被鎖卡", MsgBoxStyle.OkOnly, "cancel")

        Exit Sub
ERH:
        ' Any error after On Error ends here. Each connection is closed only if it is open,
        ' because the failure may have happened before or between the Open calls.
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()

        MsgBox(CStr(Err.Number) & Err.Description, MsgBoxStyle.OkOnly, "error")
    End Sub

End Class
