' Picking a card from the list looks that card up in the cardno table over ODBC and copies its
' balances and member details into the form's text boxes. A card whose bonus balance is not zero
' is refused: a message is shown and Button6 is clicked.
Imports System.Media
Imports System.Security.Cryptography
Imports System.Data.Odbc
Imports System.Threading.Thread
Imports EZWeb

Partial Public Class urlsmall
    Inherits System.Windows.Forms.Form

    Private Sub cardlist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cardlist.SelectedIndexChanged
        ' Only the first 10 characters of the list entry are taken as the card number.
        Card_no.Text = Mid(cardlist.Text, 1, 10)
        cardlist.Visible = False
        If cardlist.Text = "" Then Exit Sub
        pConn = New System.Data.Odbc.OdbcConnection(PCOINStr)
        Try
        pConn.Open()
        SQL = "Select * from cardno where card_no='" & Card_no.Text & "' and lastbrano='" & userlogin.Branch_NO & "'"
        SQL = "Select * from cardno where card_no=?"
        pConnCom = New System.Data.Odbc.OdbcCommand(SQL, pConn)
        ' ODBC binds the ? placeholder by position, so this parameter's name is not matched.
        pConnCom.Parameters.AddWithValue("@card_no", Card_no.Text)
        rs = pConnCom.ExecuteReader
        If rs.Read = True Then
            Storeno_IC = rs.Item("storeno")
            AccountNO.Text = rs.Item("member_no")
            memberno.Text = rs.Item("memberno")
            Ticket.Text = rs.Item("newticket")
            Coins.Text = rs.Item("newcredit")
            Bonus.Text = rs.Item("newbonus")
            amount.Text = rs.Item("amount")
            points.Text = rs.Item("lastpoint")
            bday.Text = rs.Item("bday")
        End If
        Finally
            If rs IsNot Nothing Then rs.Close()
            pConn.Close()
        End Try
        ' Val reads blank text as 0; an unfound card leaves the earlier Bonus text.
        If Val(Bonus.Text) <> 0 Then
            Msg.Text = "贈幣餘額部份需歸0後才可回收"
            MsgBox("贈幣部份尚有餘額...", , "無法回收")
            Button6.PerformClick()
            Exit Sub
        End If

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub
End Class
