' Handles the member-editing form's buttons that move a member's card account between the central
' VIP card database and a branch's pcoin database, list the member's promotions and related member
' rows, and post a card-reader request. Each database handler returns at once if the shared
' VIPConn is already open, opens a new connection from VIPCARDStr, and binds "?" parameters
' through AddSqlParams. It closes its connections at the end, in a Finally block, or in its erre1
' error path. Button18 copies a branch's cardno row into the central table. Button19 replaces the
' member's row in the branch that lastbrano names.
Imports System.Data.Odbc
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles Button18.Click clause below can attach to it.
    ''' </summary>
    Public WithEvents Button18 As System.Windows.Forms.Button

    ''' <summary>
    ''' ODBC binds "?" placeholders by position, so values must be passed in the same order as the
    ''' placeholders in the SQL. Each value other than a date or a null is concatenated to a string
    ''' first, so numbers from Val are bound as text.
    ''' </summary>
    Private Sub AddSqlParams(ByVal cmd As OdbcCommand, ByVal ParamArray values() As Object)
        ' Example: AddSqlParams(cmd, LogDay, Val("12")) binds LogDay as a Date and 12 as the
        ' string "12". A DBNull read from a data reader is passed through as DBNull.
        For Each value As Object In values
            If TypeOf value Is Date OrElse IsDBNull(value) Then
                cmd.Parameters.AddWithValue("?", value)
            Else
                cmd.Parameters.AddWithValue("?", "" & value)
            End If
        Next
    End Sub

	Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
		' A click while another handler still holds VIPConn open, for instance during a DoEvents
		' read loop, does nothing.
		If VIPConn.State = ConnectionState.Open Then Exit Sub
		VIPConn = New OdbcConnection(VIPCARDStr)
		VIPConn.Open()
		Try

		SQL = "select * from cardno where memberno=?"
		VIPConnCom = New OdbcCommand(SQL, VIPConn)
		AddSqlParams(VIPConnCom, memberno.Text)
		VIPrs = VIPConnCom.ExecuteReader
		' A row is inserted only when no cardno row exists for memberno, so a second click adds
		' nothing. The SQL has 16 placeholders around the literals 'C' and 'N', and the next
		' values fill them in order. Mid(LogTime, 1, 5) keeps the first five characters, so
		' "14:32:07" becomes "14:32".
		If VIPrs.Read = False Then
			SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,newcredit,newbonus,newticket,lastpoint,amount,memberno,issuedate,card_no,member_no,lastbrano,bday,brano) values (?,?,'C','N',?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
			VIPConnCom = New OdbcCommand(SQL, VIPConn)
			AddSqlParams(VIPConnCom, LogDay, Mid(LogTime, 1, 5), Val(vstoreno.Text), Val(vcardno.Text), Val(ecredit.Text), Val(ebonus.Text), Val(eticket.Text), Val(epoint.Text), Val(etotal.Text), memberno.Text, LogDay, Card_no.Text, AccountNO.Text, brano.Text, birthday, userlogin.Branch_NO)
			VIPConnCom.ExecuteNonQuery()

		End If
		' The Finally block closes the connection even when a query throws. The message box below
		' is reached only when no exception escapes.
		VIPrs.Close()
		Finally
		VIPConn.Close()
		End Try

		MsgBox("已結束作業", vbOKOnly, " 結束")
	End Sub

	Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
		Dim byteArray As Byte()
		Dim WebRequestObject As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
		WebRequestObject.Method = "POST"

		' The JSON is built by concatenation, and value is fixed at 0. With Booth_No "3" and card
		' "A1", the payload is
		' {"method":"reader.incard","data":{"mach_no":"Booth3","card_no":"A1","value":0}}.
		PostData = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" + userlogin.Booth_No + """,""card_no"":""" + Card_no.Text + """,""value"":" & 0 & "}}"

		byteArray = System.Text.Encoding.UTF8.GetBytes(PostData)
		WebRequestObject.ContentType = "application/json"
		' ContentLength is the UTF-8 byte count, which matches what is written, not the character
		' count.
		WebRequestObject.ContentLength = byteArray.Length
		Dim DataStreamObject As IO.Stream = WebRequestObject.GetRequestStream()
		DataStreamObject.Write(byteArray, 0, byteArray.Length)
		DataStreamObject.Close()
		Dim ResponseObject As System.Net.WebResponse = WebRequestObject.GetResponse()
		' The body is read and shown only when the status description is "OK". Otherwise the
		' response is closed without being read.
		If CType(ResponseObject, System.Net.HttpWebResponse).StatusDescription = "OK" Then
			DataStreamObject = ResponseObject.GetResponseStream()
			Dim StreamReaderObject As IO.StreamReader = New IO.StreamReader(DataStreamObject)
			Dim ResponseString As String = StreamReaderObject.ReadToEnd
			MsgBox(ResponseString)
			StreamReaderObject.Close()
		End If
		DataStreamObject.Close()
		ResponseObject.Close()
	End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim Webclient As New System.Net.WebClient
        Dim byteArr As Byte()
        PostData = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" + userlogin.Booth_No + """,""card_no"":""" + Card_no.Text + """,""value"":" & 0 & "}}"

        ' Sends the same payload as Button14, but through WebClient.UploadData with a
        ' form-urlencoded content type. The reply bytes are decoded as UTF-8.
        Webclient.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        byteArr = System.Text.Encoding.UTF8.GetBytes(PostData)
        Dim BackArr As Byte()
        BackArr = Webclient.UploadData(URL, "POST", byteArr)
        MsgBox(System.Text.Encoding.UTF8.GetString(BackArr))
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If VIPConn.State = ConnectionState.Open Then Exit Sub
        GroupBox8.Visible = True
        Grid2.Rows.Clear()
        VIPConn = New OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        Try
        ' DESC applies only to vtime, so rows run by date ascending and, within a date, by vtime
        ' descending.
        SQL = "select * from mempromo where memberno=? order by date,vtime desc"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        AddSqlParams(VIPConnCom, memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader
        Do While VIPrs.Read
            ' DoEvents keeps the form responsive while rows load. The open-connection guards stop
            ' the other handlers from reusing VIPConn meanwhile.
            Application.DoEvents()
            Grid2.Rows.Add(VIPrs("vtime"), VIPrs("promono"), VIPrs("promoname"), VIPrs("brano"))

        Loop
        VIPrs.Close()
        Finally
        VIPConn.Close()
        End Try
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
		' Hides the promotions panel that Button16 shows.
		GroupBox8.Visible = False
    End Sub

	Private Sub GroupBox8_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox8.Enter

	End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim sbrano As String
        Dim sbranip As String
        If VIPConn.State = ConnectionState.Open Then Exit Sub
        ' Nothing in this handler enables the button again.
        Button18.Enabled = 0
        ' Any runtime error jumps to erre1, which closes whichever connections are open and shows
        ' the error number and description.
        On Error GoTo erre1
        VIPConn = New OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        ' The branch is found by branchser equal to vstoreno. Its brano and branchip choose the
        ' branch server and the brano written below.
        SQL = "select *from branch where branchser=?"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        AddSqlParams(VIPConnCom, vstoreno.Text)
        VIPrs = VIPConnCom.ExecuteReader
        ' When no branch matches, nothing is copied and no message is shown.
        If VIPrs.Read Then
            sbrano = VIPrs("brano")
            sbranip = VIPrs("branchip")
            ' Chr(123) and Chr(125) are the braces around the driver name. The server host comes
            ' from the branch's branchip column.
            sPCOINStr = "Database=pcoin;Driver=" & Chr(123) & "MySQL ODBC 5.1 Driver" & Chr(125) & ";PORT=3306;PWD=YOUR_PASSWORD;SERVER=" & sbranip & ";UID=pcoinuser;"
            sPConn = New OdbcConnection(sPCOINStr)
            sPConn.Open()
            SQL = "select *from cardno where memberno=?"
            spConnCom = New OdbcCommand(SQL, sPConn)
            AddSqlParams(spConnCom, memberno.Text)
            sPcrs = spConnCom.ExecuteReader
            ' The branch row's columns are copied one by one into the central cardno table. Only
            ' memberno (taken from the form) and brano (taken from the branch) differ. The SQL has
            ' 19 placeholders, and there are 19 values in matching order.
            If sPcrs.Read Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,newcredit,newbonus,newticket,lastpoint,amount,memberno,issuedate,card_no,member_no,lastbrano,bday,brano,lastticket) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                AddSqlParams(VIPConnCom, sPcrs("lastdate"), sPcrs("lasttime"), sPcrs("cardkind"), sPcrs("class"), sPcrs("storeno"), sPcrs("cardno"), sPcrs("newcredit"), sPcrs("newbonus"), sPcrs("newticket"), sPcrs("lastpoint"), sPcrs("amount"), memberno.Text, sPcrs("issuedate"), sPcrs("card_no"), sPcrs("member_no"), sPcrs("lastbrano"), sPcrs("bday"), sbrano, sPcrs("lastticket"))
                VIPConnCom.ExecuteNonQuery()
                sPcrs.Close()
                sPConn.Close()
                MsgBox("帳戶完成上傳請重搜尋卡號", vbOKOnly, "帳戶完成上傳")
            Else
                sPcrs.Close()
                sPConn.Close()
                MsgBox("查無帳戶資料", vbOKOnly, "Error")
            End If

        End If
        VIPrs.Close()
        VIPConn.Close()
        Exit Sub

erre1:
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If sPConn.State = ConnectionState.Open Then sPConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(Err.Number & Err.Description, vbOKOnly, "error")
    End Sub


    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim sbrano As String
        Dim sbranip As String
        ' Proceeds only when the card's last branch is set and differs from this login's branch.
        ' For example, lastbrano "B02" with Branch_NO "B01" continues. storeno and AccountNO must
        ' also be non-empty.
        If lastbrano.Text = "" Then Exit Sub
        If lastbrano.Text = userlogin.Branch_NO Or storeno.Text = "" Or AccountNO.Text = "" Then Exit Sub
        If VIPConn.State = ConnectionState.Open Then Exit Sub
        Button19.Enabled = 0
        On Error GoTo erre1
        VIPConn = New OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        ' When no branch has brano equal to lastbrano, the Else branch below reports that the card
        ' cannot be updated.
        SQL = "select *from branch where brano=?"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        AddSqlParams(VIPConnCom, lastbrano.Text)
        VIPrs = VIPConnCom.ExecuteReader
        If VIPrs.Read Then
            sbrano = VIPrs("brano")
            sbranip = VIPrs("branchip")
            sPCOINStr = "Database=pcoin;Driver=" & Chr(123) & "MySQL ODBC 5.1 Driver" & Chr(125) & ";PORT=3306;PWD=YOUR_PASSWORD;SERVER=" & sbranip & ";UID=pcoinuser;"
            sPConn = New OdbcConnection(sPCOINStr)
            sPConn.Open()
            ' A row already marked with this branch's brano means the work was done before, so
            ' nothing is written.
            SQL = "select * from cardno where memberno=? and lastbrano=?"
            spConnCom = New OdbcCommand(SQL, sPConn)
            AddSqlParams(spConnCom, memberno.Text, sbrano)
            rs = spConnCom.ExecuteReader
            If rs.Read Then
                MsgBox("重複新增", vbOKOnly, "Done")
            Else
                ' Every cardno row for memberno is deleted before the insert, leaving one row for
                ' the member in that branch database.
                SQL = "delete from cardno where memberno=?"
                spConnCom = New OdbcCommand(SQL, sPConn)
                AddSqlParams(spConnCom, memberno.Text)
                spConnCom.ExecuteNonQuery()
                ' The SQL has 15 placeholders plus the literal 'C'. issuedate and lastdate both
                ' get LogDay, and lastbrano gets the branch's brano. Unlike Button13, the form
                ' text is bound without Val.
                SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket,newcredit,amount,lastpoint,bday) values (?,?,?,?,?,'C',?,?,?,?,?,?,?,?,?,?)"
                spConnCom = New OdbcCommand(SQL, sPConn)
                AddSqlParams(spConnCom, LogDay, LogDay, memberno.Text, Mid(LogTime, 1, 5), level.Text, storeno.Text, cardno.Text, Card_no.Text, AccountNO.Text, sbrano, ticket.Text, creditsum.Text, total.Text, point.Text, birthday)
                spConnCom.ExecuteNonQuery()
                MsgBox("新增完成", vbOKOnly, "Done")
            End If
            rs.Close()
            sPConn.Close()
        Else
            MsgBox("卡片位置非本店無法更新", vbOKOnly, "Done")
        End If
        VIPrs.Close()
        VIPConn.Close()
        Exit Sub
erre1:
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If sPConn.State = ConnectionState.Open Then sPConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(Err.Number & Err.Description, vbOKOnly, "error")
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
		If Trim(AccountNO.Text) = "" Then Exit Sub
		If VIPConn.State = ConnectionState.Open Then Exit Sub
		On Error GoTo erre1
		VIPConn = New OdbcConnection(VIPCARDStr)
		VIPConn.Open()
		' Lists every member row that shares the account's member_no, newest date first.
		SQL = "select * from member where member_no=? order by date desc"
		VIPConnCom = New OdbcCommand(SQL, VIPConn)
		AddSqlParams(VIPConnCom, AccountNO.Text)
		VIPrs = VIPConnCom.ExecuteReader
		GroupBox5.Visible = True
		Grid1.Rows.Clear()
		Do While VIPrs.Read
			Application.DoEvents()
			' The reissue date is shown only when IsDate accepts the column; otherwise the cell is
			' left blank.
			If IsDate(VIPrs("reisuetime")) = True Then
				ReIssueDate = Format(CDate(VIPrs("reisuetime")), "yyyy-MM-dd")
			Else
				ReIssueDate = ""
			End If

			' LogDay is the shared variable that Button13 and Button19 also write as a date. After
			' this loop it holds the date of the last row read, which is the oldest.
			LogDay = Format(VIPrs("date"), "yyyy-MM-dd")
			Grid1.Rows.Add(VIPrs("memberno"), VIPrs("fullname"), VIPrs("certificateno"), VIPrs("tel"), LogDay, ReIssueDate)

		Loop
		VIPrs.Close()
		VIPConn.Close()
		' When no rows are found, the panel is hidden again and a not-found message is shown.
		If Grid1.Rows.Count = 0 Then GroupBox5.Visible = False
		If Grid1.Rows.Count = 0 Then MsgBox("查無此帳號", vbOKOnly, "查無此資料")

		' The account box becomes read-only after any lookup that completes, whether or not rows
		' were found.
		AccountNO.ReadOnly = True
		Exit Sub
erre1:
		If WinConn.State = ConnectionState.Open Then WinConn.Close()
		If PConn.State = ConnectionState.Open Then PConn.Close()
		If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
		MsgBox(Err.Number & Err.Description, vbOKOnly, "error")
	End Sub
    Private Sub AccountNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AccountNO.KeyPress
        ' Lowercase ASCII a–z (97–122) is shifted down by 32 to uppercase, so "b" (98) becomes "B"
        ' (66). All other keys pass through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

End Class
