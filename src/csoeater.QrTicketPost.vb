Imports System.Net.Sockets
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Drawing.Imaging
Imports QRCoder
Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one scanned QR entry, and is reached from QrCode_KeyPress when Enter arrives with
    ''' text present. It splits the entry into an id, a time value and a hash, and checks the hash.
    ''' It then looks up the member and their ticket balance over HTTP, and posts the change for the
    ''' current Fun_Key. Last, it adds the change to the day's totals and a detail row in the local
    ''' ODBC database. Every rejection shows a message, brings Panel3 back, and clears and refocuses
    ''' QrCode so the next scan starts fresh.
    ''' </summary>
    Private Sub Post_Data()
        ' values(3) has slots 0 to 3, so up to four comma fields fit; only the first three are
        ' read. A fifth field would index past the array, and the error handler would catch it.
        Dim values(3) As String
        Dim JSONStatus, mgs, memberId As String
        Dim ApiURL As String

        ' Builds LogTime as zero-padded HH:MM:SS. Str puts a leading space on positive numbers and
        ' Trim removes it. Right keeps the last two characters, so hour 9 becomes "09" and minute
        ' 5 becomes "05".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' LogDay is the year followed by a zero-padded month and day, joined by hyphens; month 3
        ' gives "03". It is the key for the TEATER daily row and the first half of every vtime
        ' value.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Clears the member fields at the start of each entry, before any lookup runs.
        member_no.Text = ""
        card_no.Text = ""
        ' Copies the entered ticket count into addtick for display.
        addtick.Text = vticket.Text

        ' From here on, any runtime error jumps to GetBack. That handler shows the error and
        ' closes whichever connections are open.
        On Error GoTo GetBack
        Dim TmpS As String = ""
        Dim CTmp As Integer = 0
        ' Walks the text one character at a time. Each comma or carriage return stores the
        ' collected token and starts a new one, so "A1,T9,ff" fills values(0)="A1", values(1)="T9"
        ' and values(2)="ff".
        For j = 1 To Len(QrCode.Text)
            If Mid(QrCode.Text, j, 1) <> "," And Not Asc(Mid(QrCode.Text, j, 1)) = 13 Then
                TmpS = TmpS & Mid(QrCode.Text, j, 1)
            Else
                values(CTmp) = TmpS
                CTmp = CTmp + 1
                TmpS = ""
            End If
        Next j
        ' The last token has no separator after it, so it is stored once the loop ends.
        values(CTmp) = TmpS
        Dim TokenStr = "YOUR_API_TOKEN"
        Dim Idx As String = values(0)
        Dim tHashTime = values(1)
        Dim shaStr = values(2)
        ' Hashes the id, time and token joined in that order with getMd5Hash, and compares the
        ' result to the third field in upper case, so letter case in the hex text does not matter.
        ' A mismatch rejects the scan before any network call is made.
        If UCase(getMd5Hash(Idx & tHashTime & TokenStr)) = UCase(shaStr) Then

        Else
            MsgBox("請重產生二維碼", , "Checksum error")
            InsrtMSG.Visible = False
            Panel3.Visible = True
            QrCode.Text = ""
            QrCode.Focus()
            Exit Sub
        End If
        ' The first of three requests resolves the scanned id to a member_id.
        ApiURL = SmallURL & "/api/legacy/getMemberByCode/" & Idx

        ' The request is synchronous because Open is passed False. SetTimeOuts takes four
        ' millisecond limits (resolve, connect, send, receive), so each stage waits at most 10
        ' seconds.
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
        HttpClient.Open("GET", ApiURL, False)
        HttpClient.setRequestHeader("Content-Type", "application/json")
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
        HttpClient.send()
        ' readyState 4 means the response has fully arrived. DoEvents keeps the form painting
        ' meanwhile, which also lets other control events run during the wait.
        Do Until HttpClient.readyState = 4
            Application.DoEvents()
        Loop
        'Has to use responseText as we need a string in the response (apposed to responseBody for binary data)
        Rec_Data = HttpClient.responseText
        JSONString = Rec_Data
        memberId = ""
        ' Json pulls the named field out of the response text. Any "error" status, in any letter
        ' case, takes the error field; every other status takes member_id.
        JSONStatus = Json("status", JSONString)
        If UCase(JSONStatus) = "ERROR" Then
            mgs = Json("error", JSONString)
        Else
            memberId = Json("member_id", JSONString)
        End If

        ' An error status stops the flow here, so memberId is only used once a non-error status
        ' has come back.
        If UCase(JSONStatus) = "ERROR" Then
            MsgBox("無此卡號", , "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True
            QrCode.Text = ""
            QrCode.Focus()
            Exit Sub
        End If

        ' The second request reads the member's current ticket balance.
        ApiURL = SmallURL & "/api/legacy/ticket/num/" & memberId

        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
        HttpClient.Open("GET", ApiURL, False)
        HttpClient.setRequestHeader("Content-Type", "application/json")
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
        HttpClient.send()
        Do Until HttpClient.readyState = 4
            Application.DoEvents()
        Loop
        'Has to use responseText as we need a string in the response (apposed to responseBody for binary data)
        Rec_Data = HttpClient.responseText
        JSONString = Rec_Data
        JSONStatus = Json("status", JSONString)
        Dim amount As Long

        ' Only an "OK" status is accepted. Val turns the value text into a number and gives 0 for
        ' text that does not start with a number. Assigning it to the Long amount rounds any
        ' fraction.
        If UCase(JSONStatus) = "OK" Then
            amount = Val(Json("value", JSONString))
        Else
            MsgBox("無此卡號", , "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True
            QrCode.Text = ""
            QrCode.Focus()
            Exit Sub
        End If
        ' Shows the member and the balance before anything is changed.
        memberno.Text = memberId
        ticket.Text = amount
        cardno.Text = memberId
        ticket.Text = amount
        ' The entered count plus the balance must not drop below zero, so negative entries act as
        ' deductions. With a balance of 50, an entry of -80 gives -30 and is refused; an entry of
        ' -30 gives 20 and goes on.
        If Val(vticket.Text) + amount < 0 Then
            MsgBox("票數不足", , "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True
            QrCode.Text = ""
            QrCode.Focus()
            Exit Sub
        End If
        Dim PostDataStr As String
        PostDataStr = ""
        ' Builds the JSON body by hand, with Chr(&H22) as the double quote. The cases differ in
        ' method name and note text, and F5 also negates the value. A Fun_Key with no case here
        ' leaves PostDataStr empty, but it is still posted below.
        Select Case Fun_Key
            Case "F1"
                PostDataStr = "{" & _
                      Chr(&H22) & "method" & Chr(&H22) & ":" & Chr(&H22) & "F1" & Chr(&H22) & "," & _
                      Chr(&H22) & "data" & Chr(&H22) & ":{" & _
                      Chr(&H22) & "vtime" & Chr(&H22) & ":" & Chr(&H22) & LogDay & " " & LogTime & Chr(&H22) & "," & _
                      Chr(&H22) & "memberno" & Chr(&H22) & ":" & Chr(&H22) & memberId & Chr(&H22) & "," & _
                      Chr(&H22) & "brano" & Chr(&H22) & ":" & Chr(&H22) & userlogin.Branch_NO & Chr(&H22) & "," & _
                      Chr(&H22) & "value" & Chr(&H22) & ":" & Val(vticket.Text) & "," & _
                      Chr(&H22) & "note" & Chr(&H22) & ":" & Chr(&H22) & "F1彩票" & Chr(&H22) & "}" & "}"
            Case "F2"
                PostDataStr = "{" & _
                      Chr(&H22) & "method" & Chr(&H22) & ":" & Chr(&H22) & "F2" & Chr(&H22) & "," & _
                      Chr(&H22) & "data" & Chr(&H22) & ":{" & _
                      Chr(&H22) & "vtime" & Chr(&H22) & ":" & Chr(&H22) & LogDay & " " & LogTime & Chr(&H22) & "," & _
                      Chr(&H22) & "memberno" & Chr(&H22) & ":" & Chr(&H22) & memberId & Chr(&H22) & "," & _
                      Chr(&H22) & "brano" & Chr(&H22) & ":" & Chr(&H22) & userlogin.Branch_NO & Chr(&H22) & "," & _
                      Chr(&H22) & "value" & Chr(&H22) & ":" & Val(vticket.Text) & "," & _
                      Chr(&H22) & "note" & Chr(&H22) & ":" & Chr(&H22) & "F2手動開票" & Chr(&H22) & "}" & "}"
            Case "F3"
                PostDataStr = "{" & _
                      Chr(&H22) & "method" & Chr(&H22) & ":" & Chr(&H22) & "F3" & Chr(&H22) & "," & _
                      Chr(&H22) & "data" & Chr(&H22) & ":{" & _
                      Chr(&H22) & "vtime" & Chr(&H22) & ":" & Chr(&H22) & LogDay & " " & LogTime & Chr(&H22) & "," & _
                      Chr(&H22) & "memberno" & Chr(&H22) & ":" & Chr(&H22) & memberId & Chr(&H22) & "," & _
                      Chr(&H22) & "brano" & Chr(&H22) & ":" & Chr(&H22) & userlogin.Branch_NO & Chr(&H22) & "," & _
                      Chr(&H22) & "value" & Chr(&H22) & ":" & Val(vticket.Text) & "," & _
                      Chr(&H22) & "note" & Chr(&H22) & ":" & Chr(&H22) & "F3補發" & Chr(&H22) & "}" & "}"
            Case "PD"
                PostDataStr = "{" & _
                      Chr(&H22) & "method" & Chr(&H22) & ":" & Chr(&H22) & "PD" & Chr(&H22) & "," & _
                      Chr(&H22) & "data" & Chr(&H22) & ":{" & _
                      Chr(&H22) & "vtime" & Chr(&H22) & ":" & Chr(&H22) & LogDay & " " & LogTime & Chr(&H22) & "," & _
                      Chr(&H22) & "memberno" & Chr(&H22) & ":" & Chr(&H22) & memberId & Chr(&H22) & "," & _
                      Chr(&H22) & "brano" & Chr(&H22) & ":" & Chr(&H22) & userlogin.Branch_NO & Chr(&H22) & "," & _
                      Chr(&H22) & "value" & Chr(&H22) & ":" & Val(vticket.Text) & "," & _
                      Chr(&H22) & "note" & Chr(&H22) & ":" & Chr(&H22) & "PD預扣" & Chr(&H22) & "}" & "}"
            ' F5 sends the entry with its sign flipped, so an entry of 30 is posted as
            ' "value":-30. The local records further down still add the unflipped entry.
            Case "F5"
                PostDataStr = "{" & _
                      Chr(&H22) & "method" & Chr(&H22) & ":" & Chr(&H22) & "F5" & Chr(&H22) & "," & _
                      Chr(&H22) & "data" & Chr(&H22) & ":{" & _
                      Chr(&H22) & "vtime" & Chr(&H22) & ":" & Chr(&H22) & LogDay & " " & LogTime & Chr(&H22) & "," & _
                      Chr(&H22) & "memberno" & Chr(&H22) & ":" & Chr(&H22) & memberId & Chr(&H22) & "," & _
                      Chr(&H22) & "brano" & Chr(&H22) & ":" & Chr(&H22) & userlogin.Branch_NO & Chr(&H22) & "," & _
                      Chr(&H22) & "value" & Chr(&H22) & ":" & -1 * Val(vticket.Text) & "," & _
                      Chr(&H22) & "note" & Chr(&H22) & ":" & Chr(&H22) & "F5扣點" & Chr(&H22) & "}" & "}"
            ' F6 takes its note from machine.Text, passed through e_char, instead of a fixed
            ' label.
            Case "F6"
                PostDataStr = "{" & _
                      Chr(&H22) & "method" & Chr(&H22) & ":" & Chr(&H22) & "F6" & Chr(&H22) & "," & _
                      Chr(&H22) & "data" & Chr(&H22) & ":{" & _
                      Chr(&H22) & "vtime" & Chr(&H22) & ":" & Chr(&H22) & LogDay & " " & LogTime & Chr(&H22) & "," & _
                      Chr(&H22) & "memberno" & Chr(&H22) & ":" & Chr(&H22) & memberId & Chr(&H22) & "," & _
                      Chr(&H22) & "brano" & Chr(&H22) & ":" & Chr(&H22) & userlogin.Branch_NO & Chr(&H22) & "," & _
                      Chr(&H22) & "value" & Chr(&H22) & ":" & Val(vticket.Text) & "," & _
                      Chr(&H22) & "note" & Chr(&H22) & ":" & Chr(&H22) & e_char(machine.Text) & Chr(&H22) & "}" & "}"
            Case "PB"
                PostDataStr = "{" & _
                   Chr(&H22) & "method" & Chr(&H22) & ":" & Chr(&H22) & "PB" & Chr(&H22) & "," & _
                   Chr(&H22) & "data" & Chr(&H22) & ":{" & _
                   Chr(&H22) & "vtime" & Chr(&H22) & ":" & Chr(&H22) & LogDay & " " & LogTime & Chr(&H22) & "," & _
                   Chr(&H22) & "memberno" & Chr(&H22) & ":" & Chr(&H22) & memberId & Chr(&H22) & "," & _
                   Chr(&H22) & "brano" & Chr(&H22) & ":" & Chr(&H22) & userlogin.Branch_NO & Chr(&H22) & "," & _
                   Chr(&H22) & "value" & Chr(&H22) & ":" & Val(vticket.Text) & "," & _
                   Chr(&H22) & "note" & Chr(&H22) & ":" & Chr(&H22) & "來店禮1000張" & Chr(&H22) & "}" & "}"
        End Select

        ' The third request posts the change to the member's ticket record, with shorter 3 second
        ' limits per stage.
        URL = SmallURL & "/api/legacy/ticket/" & memberId
        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
        HttpClient.SetTimeOuts(3000, 3000, 3000, 3000)
        HttpClient.Open("POST", URL, False)
        HttpClient.setRequestHeader("If-Modified-Since", "0")
        HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
        HttpClient.setRequestHeader("Content-Type", "text/xml; charset=UTF-8")
        HttpClient.send(PostDataStr)
        Do Until HttpClient.readyState = 4
            Application.DoEvents()
        Loop
        JSONString = HttpClient.responseText
        ' Only an explicit "ERROR" status stops the flow here. Any other reply, including an empty
        ' one, goes on to the local recording.
        If UCase(Json("status", JSONString)) = "ERROR" Then
            MsgBox("存票失敗", , "Error")
            InsrtMSG.Visible = False
            Panel3.Visible = True
            QrCode.Text = ""
            QrCode.Focus()
            Exit Sub
        End If
        ' newtick is the balance read before the post plus the entry, so 50 + 30 shows 80.
        newtick.Text = Val(vticket.Text) + amount

        ' Local bookkeeping starts here. The day-and-branch row of TEATER must exist before the
        ' per-key updates below, because they add to its columns and would change nothing without
        ' it.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", LogDay)
        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader()

        ' The Then branch is empty on purpose: an existing row needs nothing inserted.
        If rs.Read Then
        Else
            SQL = "insert into TEATER (date,logbrano) values (?,?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", LogDay)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
        End If
        ' The reader is closed before more commands run on the same connection.
        rs.Close()


        ' Picks the local records by Fun_Key. F1 adds to tickout and writes a CARDMEMBER row. F2
        ' adds to tickout and writes a HANDCARD row. F3 adds to reissue. F5 updates by Cardkind,
        ' and F6 adds to bonusout. ODBC "?" parameters are positional, so each AddWithValue must
        ' follow the column order in its SQL.
        Select Case Fun_Key
            Case "F1"
                SQL = "update TEATER set tickout=tickout+? where date=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                ' Val followed by CStr stores the entry as normalized number text; " 30" becomes
                ' "30", and text that does not start with a number becomes "0".
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                ' fntick receives the balance from before the post and extick the entered count,
                ' with cardkind fixed to 'T'.
                SQL = "insert into CARDMEMBER (date,vtime,cardkind,cardno,fntick,extick,ban,memberno) values (?,?,'T',?,?,?,'*',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("?", memberId)
                WinConnCom.Parameters.AddWithValue("?", CStr(amount))
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", memberId)
                WinConnCom.ExecuteNonQuery()
            Case "F2"
                SQL = "update TEATER set tickout=tickout+? where date=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                ' HANDCARD rows record the function key, the heading text from funhead and the
                ' operator from tTransfer(User1), next to the balance before and the count added.
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,?,?,'T','Ticket',?,?,?,?,'*',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("?", Fun_Key)
                WinConnCom.Parameters.AddWithValue("?", funhead.Text)
                WinConnCom.Parameters.AddWithValue("?", memberId)
                WinConnCom.Parameters.AddWithValue("?", CStr(amount))
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", tTransfer(User1))
                WinConnCom.Parameters.AddWithValue("?", memberId)
                WinConnCom.ExecuteNonQuery()
            Case "F3"
                ' F3 writes both its total and its detail row only when Cardkind is not "C".
                If Cardkind <> "C" Then
                    SQL = "update TEATER set reissue=reissue+? where date=? and logbrano=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                    WinConnCom.Parameters.AddWithValue("?", LogDay)
                    WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                    WinConnCom.ExecuteNonQuery()
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,?,?,'T','Ticket',?,?,?,?,'*',?)"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("?", LogDay)
                    WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                    WinConnCom.Parameters.AddWithValue("?", Fun_Key)
                    WinConnCom.Parameters.AddWithValue("?", funhead.Text)
                    WinConnCom.Parameters.AddWithValue("?", memberId)
                    WinConnCom.Parameters.AddWithValue("?", CStr(amount))
                    WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                    WinConnCom.Parameters.AddWithValue("?", tTransfer(User1))
                    WinConnCom.Parameters.AddWithValue("?", memberId)
                    WinConnCom.ExecuteNonQuery()
                End If
            Case "F4"

            Case "F5"
                ' For F5, Cardkind "T" adds the entry to detick with a Ticket row, and "B" adds it
                ' to bonusout with a Bonus row.
                Select Case Cardkind
                    Case "T"
                        SQL = "update TEATER set detick=detick+? where date=? and logbrano=?"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                        WinConnCom.Parameters.AddWithValue("?", LogDay)
                        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,?,?,'T','Ticket',?,?,?,?,'*',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("?", LogDay)
                        WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                        WinConnCom.Parameters.AddWithValue("?", Fun_Key)
                        WinConnCom.Parameters.AddWithValue("?", funhead.Text)
                        WinConnCom.Parameters.AddWithValue("?", memberId)
                        WinConnCom.Parameters.AddWithValue("?", CStr(amount))
                        WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                        WinConnCom.Parameters.AddWithValue("?", tTransfer(User1))
                        WinConnCom.Parameters.AddWithValue("?", memberId)
                        WinConnCom.ExecuteNonQuery()
                    Case "B"
                        SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                        WinConnCom.Parameters.AddWithValue("?", LogDay)
                        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()
                        ' Bonus rows also carry the machine number and the machine name passed
                        ' through tTransfer, so the placeholder count rises by two.
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,?,?,'*',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("?", LogDay)
                        WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                        WinConnCom.Parameters.AddWithValue("?", Fun_Key)
                        WinConnCom.Parameters.AddWithValue("?", funhead.Text)
                        WinConnCom.Parameters.AddWithValue("?", memberId)
                        WinConnCom.Parameters.AddWithValue("?", CStr(amount))
                        WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                        WinConnCom.Parameters.AddWithValue("?", tTransfer(User1))
                        WinConnCom.Parameters.AddWithValue("?", machno.Text)
                        WinConnCom.Parameters.AddWithValue("?", tTransfer(machine.Text))
                        WinConnCom.Parameters.AddWithValue("?", memberId)
                        WinConnCom.ExecuteNonQuery()
                    Case "C"

                End Select
            Case "F6"
                ' F6 writes the same Bonus-style total and detail row as F5 does for Cardkind "B".
                SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,?,?,'*',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("?", Fun_Key)
                WinConnCom.Parameters.AddWithValue("?", funhead.Text)
                WinConnCom.Parameters.AddWithValue("?", memberId)
                WinConnCom.Parameters.AddWithValue("?", CStr(amount))
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(vticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", tTransfer(User1))
                WinConnCom.Parameters.AddWithValue("?", machno.Text)
                WinConnCom.Parameters.AddWithValue("?", tTransfer(machine.Text))
                WinConnCom.Parameters.AddWithValue("?", memberId)
                WinConnCom.ExecuteNonQuery()

        End Select

        ' The connection is closed on the success path before the confirmation, which is titled
        ' with the member id.
        WinConn.Close()
        MsgBox("存票完成", , memberId)

        ' After F1, the escape and F1 buttons are clicked in that order to reset the screen for
        ' the next entry. The other keys clear the entry and machine fields in place.
        If Fun_Key = "F1" Then
            escbutton.PerformClick()
            f1button.PerformClick()
        Else
            vticket.Text = ""
            machno.Text = ""
            machine.Text = ""
            ' F6 sets the count to 0, locks it and moves input to machno so a machine is chosen
            ' first. The other keys unlock the count and focus it for the next amount.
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
        ' Keeps the normal path from falling into the error handler below.
        Exit Sub
' Reached from any runtime error after On Error. It shows the error number and description, then
' closes pConn and WinConn only if they are in the Open state.
GetBack:
        MsgBox(Err.Number & Err.Description, , "error")
        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If

    End Sub

End Class
