' Handles QR-code scanning on the form for several transaction modes, each stored as a one-letter
' code in xKindno, with Lastkind remembering the chosen mode. A mode button clears the form and
' then either goes straight on through Button11 or first asks for a member scan through Button12,
' which temporarily switches xKindno to "H". Pressing Enter in qrcodeno posts the scanned code as
' JSON to a remote API. An "H" reply fills in the member fields and restores the mode from
' Lastkind, while an "F" or "G" reply adds the coupon's value to money and a row to Grid1. Grid1
' rows block mode changes until they are cleared.
Imports EZ_EDC_LIB.SrCardReader
Imports System.Math
Partial Public Class urlsmall
    Inherits System.Windows.Forms.Form

    Private Sub qrcodeno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qrcodeno.KeyPress
        ' With no mode chosen, every keystroke is swallowed by setting KeyChar to Chr(0), and the
        ' box is emptied.
        If xKindno = "" Then
            e.KeyChar = Chr(0)
            qrcodeno.Text = ""
            qrcodeno.Focus()
            Exit Sub
        End If
        ' Only the coupon modes (F, G) and the member-scan state (H) accept scanned input, so
        ' modes A to E discard typed characters here.
        If xKindno <> "F" And xKindno <> "G" And xKindno <> "H" Then
            e.KeyChar = Chr(0)
            qrcodeno.Text = ""
            qrcodeno.Focus()
            Exit Sub
        End If

        ' Builds HH:mm:ss by hand. Str puts a leading space before positive numbers and Trim
        ' removes it, then Right keeps two digits, so hour 7 gives "007" and then "07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(Microsoft.VisualBasic.TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(Microsoft.VisualBasic.TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Second(Microsoft.VisualBasic.TimeOfDay))), 2)
        ' Builds yyyy-MM-dd the same way. Both log values are refreshed on every keystroke, not
        ' only on Enter.
        LogDay = Trim(Str(Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today))), 2)
        ' Only Enter (code 13) submits; other characters fall through into the text box.
        If Asc(e.KeyChar) = 13 Then
            ' Codes shorter than 17 characters are dropped, so a 16-character scan just clears the
            ' box.
            If Len(qrcodeno.Text) < 17 Then
                qrcodeno.Text = ""
                qrcodeno.Focus()
                Exit Sub
            End If

            Dim chk As Boolean
            Dim action As String
            action = ""
            ' F and G send the code plus the branch number to the coupon query, while H sends only
            ' the code to the user query. The JSON is built by concatenation with Chr(34) as the
            ' quote, so the code text goes in unescaped.
            Select Case xKindno

                Case "F"
                    action = "/api/card_machine/query_coupon"
                    Txt_Str = "{" & Chr(34) & "code" & Chr(34) & ":" & Chr(34) & qrcodeno.Text & Chr(34) & "," & Chr(34) & "shop" & Chr(34) & ":" & Chr(34) & BranchNO & Chr(34) & "}"
                Case "G"
                    action = "/api/card_machine/query_coupon"
                    Txt_Str = "{" & Chr(34) & "code" & Chr(34) & ":" & Chr(34) & qrcodeno.Text & Chr(34) & "," & Chr(34) & "shop" & Chr(34) & ":" & Chr(34) & BranchNO & Chr(34) & "}"
                Case "H"
                    action = "/api/card_machine/query_user"
                    Txt_Str = "{" & Chr(34) & "code" & Chr(34) & ":" & Chr(34) & qrcodeno.Text & Chr(34) & "}"
            End Select
            chk = True
            Dim i As Integer
            ' Column 1 of Grid1 holds codes already accepted (rows are added below), so a repeat
            ' scan is refused before any request is made.
            For i = 0 To Grid1.Rows.Count - 1
                If Grid1.Rows(i).Cells(1).Value = qrcodeno.Text Then
                    chk = False
                    Msg.Text = "不可重覆使用..."
                    Exit For
                End If
            Next

            If chk = False Then
                qrcodeno.Text = ""
                Exit Sub
            End If
            Msg.Text = "請掃二維碼..."

            ' From here on, any runtime error jumps to Err_Handle.
            On Error GoTo Err_Handle
            URL = SmallURL & action
            HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
            ' The four timeouts are in milliseconds, for resolve, connect, send and receive.
            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
            ' False makes the request synchronous.
            HttpClient.Open("POST", URL, False)
            HttpClient.setRequestHeader("If-Modified-Since", "0")
            HttpClient.setRequestHeader("Content-Type", "text/xml; charset=UTF-8")
            HttpClient.setRequestHeader("Zenmenex-Admin-Api-Token", "YOUR_API_TOKEN")
            PostData = Txt_Str
            HttpClient.send(PostData)
            ' Waits for readyState 4 (complete) while keeping the UI pumping messages.
            Do While HttpClient.readyState <> 4
                Application.DoEvents()
            Loop
            Rec_Data = HttpClient.responseText
            JSONString = Rec_Data
            ' Json reads a field from the response by a dotted path, and any status other than OK
            ' shows the server's error text and abandons the scan.
            If Json("status", JSONString) <> "OK" Then
                Msg.Text = Json("error", JSONString)
                qrcodeno.Text = ""
                Exit Sub
            End If

            Select Case xKindno
                Case "F"
                    ' A coupon counts only if it belongs to the member loaded by the H scan and
                    ' that member field is not empty. For example, money 100 plus num 50 gives
                    ' 150. Val turns non-numeric text into 0.
                    If Json("data.member_id", JSONString) = member_id.Text And member_id.Text <> "" Then
                        money.Text = Val(money.Text) + Val(Json("data.num", JSONString))
                        ' Row layout is blank, code, value, and column 1 is what the duplicate
                        ' check reads.
                        Grid1.Rows.Add("", qrcodeno.Text, Json("data.num", JSONString))
                    Else
                        Msg.Text = "兌換券掃碼會員ID有誤"
                    End If
                Case "G"
                    If Json("data.member_id", JSONString) = member_id.Text And member_id.Text <> "" Then
                        money.Text = Val(money.Text) + Val(Json("data.num", JSONString))
                        Grid1.Rows.Add("", qrcodeno.Text, Json("data.num", JSONString))
                    Else
                        Msg.Text = "兌換券掃碼會員ID有誤"
                    End If

                Case "H"
                    ' A member scan fills the member fields and then returns xKindno to the mode
                    ' saved in Lastkind, so the next Enter is treated as a coupon scan or as
                    ' nothing.
                    member_id.Text = Json("data.member_id", JSONString)
                    coin_num.Text = Json("data.coin_num", JSONString)
                    ticket_num.Text = Json("data.ticket_num", JSONString)
                    xKindno = Lastkind
                    scanqrc.Visible = False
                    If Lastkind = "F" Or Lastkind = "G" Then
                        Msg.Text = "兌換券掃碼"
                    End If
                    ' Modes A, B and F continue automatically through Button11 once the member is
                    ' known.
                    If Lastkind = "A" Or Lastkind = "B" Or Lastkind = "F" Then
                        Button11.PerformClick()
                    End If
                    If Lastkind = "D" Then

                        Dim i1 As Integer

                        i1 = 0
                        cardlist.Visible = True
                        pConn = New Odbc.OdbcConnection(PCOINStr)
                        pConn.Open()
                        ' ODBC binds "?" placeholders by position, so the two AddWithValue calls
                        ' must stay in this order, and their names are ignored. The query lists
                        ' the member's unbanned cards for this branch.
                        SQL = "Select * from cardno where ban<>'*' and giftcard_no=? and card_no<>'' and giftcard_no<>'' and lastbrano=?"
                        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("@giftcard_no", member_id.Text)
                        pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)

                        rs = pConnCom.ExecuteReader()
                        Do While rs.Read()
                            i1 = 1
                            Application.DoEvents()
                            cardlist.Items.Add(rs("card_no") & "-" & rs("memberno"))
                        Loop
                        rs.Close()
                        pConn.Close()
                        ' i1 stays 0 when the reader returned no rows, so the empty list is hidden
                        ' again.
                        If i1 = 0 Then
                            cardlist.Visible = False
                        End If
                    End If
            End Select
            ' Reached after every completed response, including a rejected coupon, ready for the
            ' next scan.
            qrcodeno.Text = ""
            qrcodeno.Focus()
        End If

        Exit Sub
Err_Handle:
        ' Only the card lookup in mode D opens a reader and a connection. By then xKindno has
        ' already been restored to "D", which is why that mode is tested here. The message shows
        ' the last raw response to help with diagnosis.
        If xKindno = "D" Then
            If rs IsNot Nothing Then rs.Close()
            If pConn IsNot Nothing Then pConn.Close()
        End If
        MsgBox(Err.Description & Chr(13) & Chr(10) & JSONString, MsgBoxStyle.OkOnly, "Error Code: " & Err.Number)


    End Sub


    ''' <summary>
    ''' Each mode button works only while Grid1 is empty, so the mode cannot change with scanned
    ''' coupons pending. C and E disable Button12 and go straight to Button11 without a member scan.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Grid1.Rows.Count = 0 Then
            xKindno = "C"
            Lastkind = "C"

            kindname.Text = Button1.Text
            qrcodeno.Text = ""
            qrcodeno.Focus()
            ClearData()
            Button12.Enabled = False
            Button11.Enabled = True
            Setpad2.Enabled = True
            Button11.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' A sends the user to the member scan through Button12 before anything else.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Grid1.Rows.Count = 0 Then
            xKindno = "A"
            Lastkind = "A"
            kindname.Text = Button7.Text
            ClearData()

            qrcodeno.Text = ""
            qrcodeno.Focus()
            Setpad2.Enabled = True
            Button12.Enabled = True
            Button12.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' B also goes through the member scan. Button12 is disabled and then re-enabled in the same
    ''' call.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Grid1.Rows.Count = 0 Then
            Button12.Enabled = False
            xKindno = "B"
            Lastkind = "B"
            ClearData()
            kindname.Text = Button5.Text
            qrcodeno.Text = ""
            qrcodeno.Focus()
            Setpad2.Enabled = True
            Button12.Enabled = True
            Button12.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' D resets the card list first, because a member scan later fills it from the database.
    ''' Button11 stays disabled in this mode.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Grid1.Rows.Count = 0 Then
            cardlist.Items.Clear()
            cardlist.Text = "請選擇卡號"
            xKindno = "D"
            Lastkind = "D"
            kindname.Text = Button3.Text
            qrcodeno.Text = ""
            ClearData()
            qrcodeno.Focus()
            Button12.Enabled = True
            Button11.Enabled = False
            Setpad2.Enabled = True
            ClearData()
            Button12.PerformClick()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Grid1.Rows.Count = 0 Then
            xKindno = "E"
            Lastkind = "E"
            kindname.Text = Button4.Text
            qrcodeno.Text = ""
            qrcodeno.Focus()
            ClearData()
            Button12.Enabled = False
            Button11.Enabled = True
            Setpad2.Enabled = True
            Button11.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' F requires a member scan before coupons, and Button11 is then triggered from the H reply.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If Grid1.Rows.Count = 0 Then
            xKindno = "F"
            Lastkind = "F"
            kindname.Text = Button8.Text
            qrcodeno.Text = ""
            ClearData()
            qrcodeno.Focus()
            Button12.Enabled = True
            Button11.Enabled = True
            Setpad2.Enabled = True
            Button12.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' G resets money to 0 and skips the member scan, but its coupon check above still compares
    ''' against member_id.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If Grid1.Rows.Count = 0 Then
            xKindno = "G"
            Lastkind = "G"
            kindname.Text = Button9.Text
            qrcodeno.Text = ""
            qrcodeno.Focus()
            money.Text = 0
            ClearData()
            Button12.Enabled = False
            Button11.Enabled = True
            Setpad2.Enabled = True
            Button11.PerformClick()
            Msg.Text = "兌換券掃碼"
        End If
    End Sub

    ''' <summary>
    ''' Needs a mode already chosen. It sets xKindno to "H" so the next Enter queries a member,
    ''' while Lastkind keeps the mode to return to afterwards.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If Grid1.Rows.Count = 0 Then

            If xKindno = "" Then Exit Sub
            xKindno = "H"
            qrcodeno.Text = ""
            scanqrc.Visible = True
            qrcodeno.Focus()
            Msg.Text = Button12.Text

        End If
    End Sub

    Private Sub Button9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button9.KeyPress

    End Sub

    Private Sub qrcodeno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qrcodeno.TextChanged

    End Sub

End Class
