Partial Public Class posexchange
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads a staff card, rejects cards that are not ID cards for this branch, then looks up the
    ''' card's id in the userid table to set LocalUser and KeyOk.
    ''' </summary>
    Public Sub RF_ID()
        InsrtMSG.Visible = False
        ' Polling is stopped before the card read, and nothing in this method restarts it.
        _cardPolling.StopPolling()
        Msg.Text = "讀取ID卡"
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            Msg.Text = "讀卡有誤"
            MsgBox("讀卡有誤", MsgBoxStyle.OkOnly, "Error")
            paperno.Focus()
            Exit Sub
        Else

            ' The card is accepted only when the (2,1) field is "D" and the trimmed (3,4) field
            ' equals the logged-in branch number.
            If Pcoin_Data.SelData("C", ResData, 2, 1) <> "D" Or Trim(Pcoin_Data.SelData("C", ResData, 3, 4)) <> userlogin.Branch_NO Then
                Msg.Text = "讀卡有誤"
                MsgBox("非ID卡", MsgBoxStyle.OkOnly, "Error")
                paperno.Focus()
                Exit Sub
            End If

            If WinConn.State = ConnectionState.Open Then

                ' An already open connection ends the method without a lookup, so KeyOk keeps its
                ' earlier value.
                Exit Sub

            Else
                WinConn = New Odbc.OdbcConnection(WinGiftStr)
                Try
                WinConn.Open()

                SQL = "select * from userid where id=? order by id"
                WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@id", Trim(Pcoin_Data.SelData("C", ResData, 11, 12)))
                Winrs = WinConnCom.ExecuteReader()


                If Winrs.Read Then
                    LocalUser = Winrs("name")
                    KeyOk = True
                    Msg.Text = "請掃描贈品條碼"
                Else
                    KeyOk = False
                    Msg.Text = "ID有誤"
                End If
                Finally
                    ' The reader and connection are closed even when the query throws.
                    If Winrs IsNot Nothing Then Winrs.Close()
                    WinConn.Close()
                End Try

                paperno.Focus()
            End If
        End If
    End Sub

End Class
