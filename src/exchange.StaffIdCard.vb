Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class exchange
    Inherits System.Windows.Forms.Form

#Region "宣告區"
#End Region

    Public Sub RF_ID()
        InsrtMSG.Visible = False
        ' Polling is stopped before the explicit read and is not restarted anywhere in this
        ' method.
        _cardPolling.StopPolling()
        Msg.Text = "讀取ID卡"
        ResData = RF_Read(ViPIDSTR, 5, 3)
        ' An "ERROR" read shows a message, returns focus to paperno and leaves KeyOk unchanged.
        If ResData = "ERROR" Then
            Msg.Text = "讀卡有誤"
            MsgBox("讀卡有誤", MsgBoxStyle.OkOnly, "Error")
            paperno.Focus()
            Exit Sub
        End If

        ' The card is rejected unless the SelData field (2,1) is "D" and the trimmed field (3,4)
        ' equals the logged-in branch number; either failure alone rejects it.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "D" Or Not Trim(Pcoin_Data.SelData("C", ResData, 3, 4)) = userlogin.Branch_NO Then
            Msg.Text = "讀卡有誤"
            MsgBox("非ID卡", MsgBoxStyle.OkOnly, "Error")
            paperno.Focus()
            Exit Sub
        End If

        ' If the shared connection is already open, the method returns silently without updating
        ' KeyOk, Msg or focus.
        If WinConn.State = ConnectionState.Open Then Exit Sub
        WinConn = New OdbcConnection(WinGiftStr)
        Try
            WinConn.Open()
            SQL = "select * from userid where id=? order by id"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            ' ODBC binds the ? positionally, so the "@id" name is not used for matching.
            WinConnCom.Parameters.AddWithValue("@id", Trim(Pcoin_Data.SelData("C", ResData, 11, 12)))
            Winrs = WinConnCom.ExecuteReader()
            ' Only the first matching row is used; no match clears KeyOk, so an earlier unlock
            ' does not persist.
            If Winrs.Read Then
                LocalUser = Winrs("name")
                KeyOk = True
                Msg.Text = "請掃描贈品條碼"
            Else
                KeyOk = False
                Msg.Text = "ID有誤"
            End If
        Finally
            ' Closing in Finally means a failing query still leaves the connection closed, so the
            ' open-state check above does not block the next card.
            If Winrs IsNot Nothing Then Winrs.Close()
            WinConn.Close()
        End Try
        paperno.Focus()
    End Sub
End Class
