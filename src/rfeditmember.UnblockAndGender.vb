' Restores a blocked member card after confirmation, and keeps a sex code in step with the gender
' radio buttons. The unblock handler checks reissue state, permission and required fields. It then
' writes the member class and card status to two ODBC databases and logs a promo row in each. Both
' connections are opened on each click and closed at the end or in the error branch.
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' A nonempty ReIssue means the card was already replaced, so unblocking is refused.
        If Me.ReIssue.Text <> "" Then
            MsgBox("已換過卡無法修改", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        ' A permission flag of 0 at slot 13 means the user lacks this right.
        If userlogin.User_level(13) = 0 Then
            MsgBox("未開此權限", MsgBoxStyle.OkOnly, "取消")
            Exit Sub
        End If
        ' All four key fields must be filled; otherwise the click ends silently with no message.
        If Trim(Me.memberno.Text) = "" Or Trim(Me.id.Text) = "" Or Trim(Me.cardno.Text) = "" Or Trim(Me.storeno.Text) = "" Then Exit Sub
        ' Each part is padded to two digits, so 9:05:03 becomes "09:05:03"; LogDay pads month and
        ' day the same way.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If MsgBox("確定要解除恢復卡片嗎?", MsgBoxStyle.YesNo, "Block") = MsgBoxResult.Yes Then
            If VIPConn.State = ConnectionState.Open Then Exit Sub
            On Error GoTo ErrProc
            seekCard_no()
            ' A SelKind of 0 after seekCard_no ends the handler before any connection is opened or
            ' any row is changed.
            If Me.SelKind = 0 Then Exit Sub
            Me.RadN.Checked = True
            Me.kindclass.Text = "M"
            VIPConn = New Odbc.OdbcConnection(VIPCARDStr)
            VIPConn.Open()
            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()
            SQL = "update MEMBER set class='M'  where memberno=?"
            VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
            ' ODBC binds "?" placeholders by position, so the order of the AddWithValue calls
            ' matters and the parameter name does not.
            VIPConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            VIPConnCom.ExecuteNonQuery()
            'update status
            SQL = "update CARDNO set ban='U',edittime='" & LogDay & "' where storeno='" & Val(Me.storeno.Text) & "' and cardno='" & Val(Me.cardno.Text) & "'"
            VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
            VIPConnCom.ExecuteNonQuery()
            'pcoin
            SQL = "update MEMBER set class='M' where memberno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.ExecuteNonQuery()
            'update status
            SQL = "update CARDNO set ban='' where storeno='" & Val(Me.storeno.Text) & "' and cardno='" & Val(Me.cardno.Text) & "'"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            ' The three placeholders are filled, in order, by memberno, user name and branch
            ' number.
            SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,total,vtime,user,brano) values  ('" & LogDay & "','" & LogTime & "'," &
                    "?,'" & Val(Me.storeno.Text) & "','" & Val(Me.cardno.Text) & "','2001','解除鎖卡','" & userlogin.Branch_SerNO & "','1','" & LogDay & " " & LogTime & "'," &
                    "?,?)"
            VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
            VIPConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            VIPConnCom.Parameters.AddWithValue("@user", userlogin.User_Name)
            VIPConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            VIPConnCom.ExecuteNonQuery()
            ' The PCOIN log row has no brano column, so it takes only two placeholders.
            SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,total,vtime,user) values  ('" & LogDay & "','" & LogTime & "'," &
                "?,'" & Val(Me.storeno.Text) & "','" & Val(Me.cardno.Text) & "','2001','解除鎖卡','" & userlogin.Branch_SerNO & "','1','" & LogDay & " " & LogTime & "'," &
                "?)"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("@user", userlogin.User_Name)
            pConnCom.ExecuteNonQuery()
            Select Case Me.SelKind
                Case 1
                Case 2
            End Select
            PConn.Close()
            VIPConn.Close()
            MsgBox("本會員解卡完成", MsgBoxStyle.OkOnly, "cancel")
        End If
        Exit Sub
ErrProc:
        ' Any connection still open, WinConn included, is closed before the error number and text
        ' are shown; statements that already ran stay applied.
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(CStr(Err.Number) & Err.Description, MsgBoxStyle.OkOnly, "error")
        Exit Sub
    End Sub

    ''' <summary>
    ''' The three radio buttons map to F, M, or empty in sex.
    ''' </summary>
    Private Sub female_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles female.CheckedChanged
        sex.Text = "F"
    End Sub

    Private Sub male_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles male.CheckedChanged
        sex.Text = "M"
    End Sub

    Private Sub none_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles none.CheckedChanged
        sex.Text = ""
    End Sub
End Class
