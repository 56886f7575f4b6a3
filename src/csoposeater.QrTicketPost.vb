Imports ALDERIX.NetworkCard
Imports System.Net.Sockets
Imports System.Net.IPAddress

Imports System.Text.UTF8Encoding
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Runtime.InteropServices

Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form

    Private Sub Post_Data()
        Dim tr(3) As String
        Dim CTmp As Integer
        Dim J As Integer

        ' Str puts a leading space before positive numbers, so Trim removes it and Right("00" & n,
        ' 2) pads to two digits. For example, 9:05:03 becomes "09:05:03" and the date becomes
        ' yyyy-MM-dd. LogDay and LogTime together form the vtime sent to the server and written to
        ' the ODBC tables.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right("00" & Trim(Str(Month(Today))), 2) + "-" + Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        YY = Trim(Str(Year(Today)))
        MM = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        Dim TmpS As String
        addtick.Text = vticket.Text
        ' From here on, any runtime error (a bad split index, an HTTP failure, an ODBC failure)
        ' jumps to L1 instead of leaving the form half updated without a message.
        On Error GoTo L1
        TmpS = ""
        CTmp = 0

        ' Splits the scanned text on commas and carriage returns, one character at a time. Both
        ' conditions are checked with And, so a comma or a CR ends the current field.
        For J = 1 To Len(QrCode.Text)
            If Mid(QrCode.Text, J, 1) <> "," And Asc(Mid(QrCode.Text, J, 1)) <> 13 Then
                TmpS = TmpS + Mid(QrCode.Text, J, 1)
            Else
                tr(CTmp) = TmpS
                CTmp = CTmp + 1
                TmpS = ""
            End If
        Next
        ' Stores the text after the last separator. For example, "M1,X,abc" gives tr(0)="M1",
        ' tr(1)="X" and tr(2)="abc". tr holds four fields, so a fourth separator indexes tr(4) and
        ' goes to L1.
        tr(CTmp) = TmpS

        Dim v1, v2, v3, CodeStr As String

        CodeStr = "YOUR_API_TOKEN"
        v1 = tr(0)
        v2 = tr(1)
        v3 = tr(2)

        ' The scan passes only if the Security_Fun.getMd5Hash result for v1, v2 and CodeStr joined
        ' together matches v3, ignoring case. v2 is used only here.
        If UCase(Security_Fun.getMd5Hash(v1 & v2 & CodeStr)) = UCase(v3) Then
        Else

            ' Each failure path below repeats this reset: hide the prompt, show Panel3, clear
            ' QrCode and focus it so the next scan can be typed in.
            MsgBox("請重產生二維碼", 0, "Checksum error")
            InsrtMSG.Visible = False
            Panel3.Visible = True 'Panel3 set to Visible
            QrCode.Text = ""
            QrCode.Focus()

            Exit Sub
        End If

        '查詢會員編號
        Dim errcode As String
        Dim QueryURL As String
        Dim JSONStatus As String
        Dim memberid As String

        ' v1 goes into the URL path exactly as scanned.
        QueryURL = SmallURL & "/api/legacy/getMemberByCode/" & v1

        HttpClient = CreateObject("MSXML2.ServerXMLHTTP") '如要用 MSXML2.XMLHTTP 改成 MSXML2.XMLHTTP
        With HttpClient
            .SetTimeOuts(10000, 10000, 10000, 10000)
            ' False makes the call synchronous. The readyState loop below keeps the form's
            ' messages flowing until the state reaches 4 (complete).
            .Open("GET", QueryURL, False) 'False=同步/True=非同步
            .setRequestHeader("Content-Type", "application/json")
            .setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
            .send()
            While .readyState <> 4
                Application.DoEvents()
            End While
            Rec_Data = .responseText
        End With

        JSONString = Rec_Data

        memberid = ""
        ' Only an "ERROR" status stops the flow here. Any other status goes on with whatever
        ' member_id parses to, even an empty one.
        JSONStatus = vgift_lib.Json("status", JSONString)

        If UCase(JSONStatus) = "ERROR" Then
            errcode = vgift_lib.Json("error", JSONString)

        Else
            memberid = vgift_lib.Json("member_id", JSONString)

        End If

        If UCase(JSONStatus) = "ERROR" Then

            MsgBox("無此卡號", 0, "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True 'Panel3 set to Visible
            QrCode.Text = ""
            QrCode.Focus()

            Exit Sub
        End If

        QueryURL = SmallURL & "/api/legacy/ticket/num/" & memberid

        Dim tickno As Long

        HttpClient = CreateObject("MSXML2.ServerXMLHTTP") '如要用 MSXML2.XMLHTTP 改成 MSXML2.XMLHTTP
        With HttpClient
            .SetTimeOuts(10000, 10000, 10000, 10000)
            .Open("GET", QueryURL, False) 'False=同步/True=非同步
            .setRequestHeader("Content-Type", "application/json")
            .setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
            .send()
            While .readyState <> 4
                Application.DoEvents()
            End While
            Rec_Data = .responseText

        End With

        JSONString = Rec_Data

        JSONStatus = vgift_lib.Json("status", JSONString)

        ' This check is stricter than the member lookup: only an "OK" status continues, and Val
        ' turns a missing or non-numeric value into 0.
        If UCase(JSONStatus) = "OK" Then
            tickno = Val(vgift_lib.Json("value", JSONString))
        Else
            MsgBox("無此卡號", 0, "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True 'Panel3 set to Visible
            QrCode.Text = ""
            QrCode.Focus()

            Exit Sub

        End If


        ' The member id fills both the member number and the card number fields. tickno is the
        ' balance the server reported before this posting.
        memberno.Text = memberid
        ticket.Text = tickno
        cardno.Text = memberid
        ticket.Text = tickno

        ' Rejects a posting that would take the balance below zero. For example, a balance of 50
        ' and an entry of -80 give -30, which is refused.
        If Val(vticket.Text) + tickno < 0 Then
            MsgBox("票數不足", 0, "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True 'Panel3 set to Visible
            QrCode.Text = ""
            QrCode.Focus()

            Exit Sub
        End If

        '存票
        Dim Post_string As String = ""
        ' Fun_Key picks the method name and the note. F5 sends the entry negated, so 30 is sent as
        ' -30. F6 takes its note from the machine field through vgift_lib.e_char. Any key without
        ' a case here leaves Post_string empty.
        Select Case Fun_Key
            Case "F1"
                Post_string = "{""method"":""F1"",""data"":{""vtime"":""" + LogDay + " " + LogTime + """,""memberno"":""" + _
                    memberid + """,""brano"":""" + userlogin.Branch_NO + """,""value"":" & Val(vticket.Text) & ",""note"":""F1彩票""}}"
            Case "F2"
                Post_string = "{""method"":""F2"",""data"":{""vtime"":""" + LogDay + " " + LogTime + """,""memberno"":""" + _
                    memberid + """,""brano"":""" + userlogin.Branch_NO + """,""value"":" & Val(vticket.Text) & ",""note"":""F2手動開票""}}"
            Case "F3"
                Post_string = "{""method"":""F3"",""data"":{""vtime"":""" + LogDay + " " + LogTime + """,""memberno"":""" + _
                    memberid + """,""brano"":""" + userlogin.Branch_NO + """,""value"":" & Val(vticket.Text) & ",""note"":""F3補發""}}"
            Case "PD"
                Post_string = "{""method"":""PD"",""data"":{""vtime"":""" + LogDay + " " + LogTime + """,""memberno"":""" + _
                    memberid + """,""brano"":""" + userlogin.Branch_NO + """,""value"":" & Val(vticket.Text) & ",""note"":""PD預扣""}}"
            Case "F5"
                Post_string = "{""method"":""F5"",""data"":{""vtime"":""" + LogDay + " " + LogTime + """,""memberno"":""" + _
                    memberid + """,""brano"":""" + userlogin.Branch_NO + """,""value"":" & -1 * Val(vticket.Text) & ",""note"":""F5扣點""}}"
            Case "F6"
                Post_string = "{" & """" & "method" & """" & ":" & """" & "F6" & """" & "," & """" & "data" & """" & ":" & "{" & _
                    """" & "vtime" & """" & ":" & """" & LogDay & " " & LogTime & """" & "," & _
                    """" & "memberno" & """" & ":" & """" & memberid & """" & "," & _
                    """" & "brano" & """" & ":" & """" & userlogin.Branch_NO & """" & "," & _
                    """" & "value" & """" & ":" & "" & Val(vticket.Text) & "" & "," & _
                    """" & "note" & """" & ":" & """" & vgift_lib.e_char(Me.machine.Text) & """" & "}" & "}"
            Case "PB"
                Post_string = "{""method"":""PB"",""data"":{""vtime"":""" + LogDay + " " + LogTime + """,""memberno"":""" + _
                    memberid + """,""brano"":""" + userlogin.Branch_NO + """,""value"":" & Val(vticket.Text) & ",""note"":""來店禮1000張""}}"


        End Select

        ' The posting uses 3-second timeouts, while the two lookups above use 10-second ones.
        URL = SmallURL & "/api/legacy/ticket/" & memberid
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP") '如要用 MSXML2.XMLHTTP 改成 MSXML2.XMLHTTP
        With HttpClient
            .SetTimeOuts(3000, 3000, 3000, 3000)
            .Open("POST", URL, False) 'False=同步/True=非同步
            .setRequestHeader("If-Modified-Since", "0")
            .setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
            .setRequestHeader("Content-Type", "text/xml; charset=UTF-8") '宣告回傳編碼
            .send(Post_string)
            While .readyState <> 4
                Application.DoEvents()
            End While
        End With

        JSONString = HttpClient.responseText

        ' Only an "ERROR" status counts as a failure. Any other reply, including one with no
        ' status at all, is treated as saved.
        If UCase(vgift_lib.Json("status", JSONString)) = "ERROR" Then
            MsgBox("存票失敗", 0, "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True 'Panel3 set to Visible
            QrCode.Text = ""
            QrCode.Focus()

            Exit Sub
        End If

        ' Shows the expected new balance from the pre-posting figure. For example, 20 tickets on a
        ' balance of 100 shows 120.
        newtick.Text = Val(vticket.Text) + tickno


        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Makes sure a TEATER row exists for today and this branch. The updates below only add to
        ' columns of an existing row, so they would change nothing without it.
        SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
        WinConnCom = CreateOdbcCommand(SQL, LogDay, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader

        If rs.Read = False Then
            SQL = "insert into TEATER (date,logbrano) values (?,?)"
            WinConnCom = CreateOdbcCommand(SQL, LogDay, userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
        End If
        rs.Close()

        ' Keeps the local ledger. F1 and F2 add to tickout, F3 adds to reissue only when Cardkind
        ' is not "C", and F5 picks detick or bonusout by Cardkind. F4, F5 with "C", PD and PB
        ' write nothing locally.
        Select Case Fun_Key
            Case "F1"
                SQL = "update TEATER set tickout=tickout+? where date=? and logbrano=?"
                WinConnCom = CreateOdbcCommand(SQL, CStr(Val(vticket.Text)), LogDay, userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()

                ' fntick records the balance before the posting and extick records the amount. The
                ' member id serves as both cardno and memberno.
                SQL = "insert into CARDMEMBER (date,vtime,cardkind,cardno,fntick,extick,ban,memberno) values (?,?,'T',?,?,?,'*',?)"
                WinConnCom = CreateOdbcCommand(SQL, LogDay, LogDay + " " + LogTime, _
                    memberid, CStr(tickno), CStr(Val(vticket.Text)), memberid)
                WinConnCom.ExecuteNonQuery()

            Case "F2"
                SQL = "update TEATER set tickout=tickout+? where date=? and logbrano=?"
                WinConnCom = CreateOdbcCommand(SQL, CStr(Val(vticket.Text)), LogDay, userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()

                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,?,?,'T','Ticket',?,?,?,?,'*',?)"
                WinConnCom = CreateOdbcCommand(SQL, LogDay, LogDay + " " + LogTime, Fun_Key, _
                                funhead.Text, memberid, CStr(tickno), CStr(Val(vticket.Text)), vgift_lib.tTransfer(User1), memberid)
                WinConnCom.ExecuteNonQuery()


            Case "F3"
                If Cardkind <> "C" Then
                    SQL = "update TEATER set reissue=reissue+? where date=? and logbrano=?"
                    WinConnCom = CreateOdbcCommand(SQL, CStr(Val(vticket.Text)), LogDay, userlogin.Branch_NO)
                    WinConnCom.ExecuteNonQuery()

                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,?,?,'T','Ticket',?,?,?,?,'*',?)"
                    WinConnCom = CreateOdbcCommand(SQL, LogDay, LogDay + " " + LogTime, Fun_Key, _
                                    funhead.Text, memberid, CStr(tickno), CStr(Val(vticket.Text)), vgift_lib.tTransfer(User1), memberid)
                    WinConnCom.ExecuteNonQuery()

                End If

            Case "F4"

            Case "F5"
                Select Case Cardkind
                    Case "T"
                        SQL = "update TEATER set detick=detick+? where date=? and logbrano=?"
                        WinConnCom = CreateOdbcCommand(SQL, CStr(Val(vticket.Text)), LogDay, userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()

                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,?,?,'T','Ticket',?,?,?,?,'*',?)"
                        WinConnCom = CreateOdbcCommand(SQL, LogDay, LogDay + " " + LogTime, Fun_Key, _
                                        funhead.Text, memberid, CStr(tickno), CStr(Val(vticket.Text)), vgift_lib.tTransfer(User1), memberid)
                        WinConnCom.ExecuteNonQuery()
                    Case "B"
                        SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"
                        WinConnCom = CreateOdbcCommand(SQL, CStr(Val(vticket.Text)), LogDay, userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()

                        ' Bonus rows also record the machine number and the machine name, so F5
                        ' with "B" and F6 write the same shape of row.
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,?,?,'*',?)"
                        WinConnCom = CreateOdbcCommand(SQL, LogDay, LogDay + " " + LogTime, Fun_Key, _
                                funhead.Text, memberid, CStr(tickno), CStr(Val(vticket.Text)), vgift_lib.tTransfer(User1), machno.Text, vgift_lib.tTransfer(Me.machine.Text), memberid)
                        WinConnCom.ExecuteNonQuery()
                    Case "C"

                End Select
            Case "F6"
                SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"
                WinConnCom = CreateOdbcCommand(SQL, CStr(Val(vticket.Text)), LogDay, userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()

                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,?,?,'*',?)"
                WinConnCom = CreateOdbcCommand(SQL, LogDay, LogDay + " " + LogTime, Fun_Key, _
                        funhead.Text, memberid, CStr(tickno), CStr(Val(vticket.Text)), vgift_lib.tTransfer(User1), machno.Text, vgift_lib.tTransfer(Me.machine.Text), memberid)
                WinConnCom.ExecuteNonQuery()


        End Select
        WinConn.Close()


        MsgBox("存票完成", 0, memberid)

        ' F1 resets by clicking Esc and then F1 again. Other keys clear the entry fields, keep the
        ' same function and disable fungroup.
        If Fun_Key = "F1" Then
            escbutton.PerformClick()
            f1button.PerformClick()
        Else


            vticket.Text = ""
            machno.Text = ""
            Me.machine.Text = ""
            ' F6 fixes the ticket count at 0 and read-only and moves input to the machine number.
            ' Other keys reopen the ticket field for the next amount.
            If Fun_Key = "F6" Then
                vticket.Text = 0
                vticket.ReadOnly = True
                machno.Focus()
                machno.ReadOnly = False
            Else
                vticket.Text = ""
                vticket.ReadOnly = False
                vticket.Focus()

            End If
            fungroup.Enabled = False
        End If
        ' Keeps the success path from falling into the error handler.
        Exit Sub


' Shows the error number and description, then closes any connection still open. The QR panel is
' not reset on this path.
L1:

        MsgBox(Err.Number & Err.Description, 0 + 0, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
    End Sub

    ''' <summary>
    ''' ODBC binds "?" markers by position, not by name. The values must be passed in the same order
    ''' as the markers in commandText. The command is bound to the WinConn of the moment, so WinConn
    ''' must be set before this is called.
    ''' </summary>
    Private Function CreateOdbcCommand(ByVal commandText As String, ByVal ParamArray values() As Object) As OdbcCommand
        Dim command As New OdbcCommand(commandText, WinConn)
        For Each value As Object In values
            command.Parameters.AddWithValue("?", value)
        Next
        Return command
    End Function

End Class
