' Loads a stock report for one year-month and the logged-in branch into Grid1, optionally narrowed
' to gift numbers starting with a typed prefix. It reuses the shared Conn, ConnCom, rs, SQL and
' YYMM members, opening Conn at the start and closing it in a Finally block. Running totals are
' written to the total text boxes after every row, and Button3 stays disabled until the load
' finishes.
Imports System.Data.Odbc
Partial Public Class substock
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim seek As String
        ' Conn is open while the read loop runs, and DoEvents lets clicks through, so this check
        ' stops a second click from starting another load.
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' An empty or cancelled prompt yields an empty string, which means no prefix filter.
        seek = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"), GLanguage.GLang(userlogin.Area_Loca, "msgseek"), "")
        Button3.Enabled = False
        Try    '先連上資料庫
            ' If the connection fails, the form closes and Button3 stays disabled.
            Conn = New OdbcConnection(VNGiftStr)    '宣告連接資料庫
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Val drops non-numeric text and Str adds a leading space that Trim removes, so " 113"
        ' becomes "113" and "abc" becomes "0".
        yy.Text = Trim(Str(Val(yy.Text)))
        ' Pads the month to two digits, so "3" gives "03" and YYMM becomes "11303".
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text & mm.Text

        ' The tot and t variables sum every row. The plain ones sum only rows whose yesno is "N"
        ' and are not shown in this handler.
        Dim precost As Double, restcost As Double, rtncost As Double, salecost As Double
        Dim totprecost As Double, totrestcost As Double, totrtncost As Double, totsalecost As Double
        Dim plusqty As Double, fminusqty As Double, mminusqty As Double, nstock As Double, nstktalk As Double
        Dim tplusqty As Double, tfminusqty As Double, tmminusqty As Double, tstock As Double, tstktalk As Double
        precost = 0 : totprecost = 0
        restcost = 0 : totrestcost = 0
        rtncost = 0 : totrtncost = 0
        salecost = 0 : totsalecost = 0
        plusqty = 0 : tplusqty = 0
        fminusqty = 0 : tfminusqty = 0
        mminusqty = 0 : tmminusqty = 0
        nstock = 0 : tstock = 0
        nstktalk = 0 : tstktalk = 0
        ' When checked, only rows where stock differs from talking are kept.
        If CheckBox1.Checked Then
            If Trim(seek) = "" Then
                SQL = "Select * from stock where date=? and logbrano=? and stock<>talking order by giftno"
            Else
                SQL = "Select * from stock where date=? and logbrano=? and giftno like ?  and stock<>talking order by giftno"
            End If
        Else
            If Trim(seek) = "" Then
                SQL = "Select * from stock where date=? and logbrano=? order by giftno"
            Else
                SQL = "Select * from stock where date=? and logbrano=? and giftno like ? order by giftno"
            End If
        End If
        ConnCom = New OdbcCommand(SQL, Conn)    '指令物件=new SQL物件(欲SQL的資料,使用的DB)
        ' ODBC parameters bind by position, so the order of these adds must match the order of the
        ' ? marks. The giftno parameter comes last and only when a prefix was entered.
        ConnCom.Parameters.AddWithValue("@date", YYMM)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ' Prefix match: seek "A1" matches every giftno starting with "A1".
        If Trim(seek) <> "" Then ConnCom.Parameters.AddWithValue("@giftno", seek & "%")
        Grid1.Rows.Clear()
        Try
        rs = ConnCom.ExecuteReader                          '執行SQL輸出
        While rs.Read
            System.Windows.Forms.Application.DoEvents()
            ' Each term is rounded to Dig_Qty before it is added, so the totals match the rounded
            ' values shown in the grid. AwayFromZero rounds 2.5 to 3 rather than 2.
            totprecost = totprecost + Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            totrestcost = totrestcost + Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            totrtncost = totrtncost + Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            totsalecost = totsalecost + Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            ' Value amounts are avepri times the quantity column.
            tplusqty = tplusqty + Math.Round(rs("avepri") * rs("comeback"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            tfminusqty = tfminusqty + Math.Round(rs("avepri") * rs("fbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            tmminusqty = tmminusqty + Math.Round(rs("avepri") * rs("mbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            tstock = tstock + Math.Round(rs("avepri") * rs("stock"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            tstktalk = tstktalk + Math.Round(rs("avepri") * rs("talking"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            tprecost.Text = totprecost
            trestcost.Text = totrestcost
            trtncost.Text = totrtncost
            tsalecost.Text = totsalecost
            ' Usage value is fbeuse plus mbeuse minus comeback, for example 50 + 30 - 20 = 60.
            ' Lost value is stock value minus talking value.
            tbeuse.Text = tfminusqty + tmminusqty - tplusqty
            tlost.Text = tstock - tstktalk
            ttalking.Text = tstktalk
            ' avepri is shown to 4 decimals. The stock minus talking column is a quantity, not a
            ' value.
            Grid1.Rows.Add(rs("yesno"), rs("giftno"), rs("gift"), rs("ecomp"), rs("unpri"), Math.Round(rs("avepri"), 4, MidpointRounding.AwayFromZero), rs("untick"), rs("prestk"), Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("rqty"), Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("returnqty"), Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("sale"), Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("fbeuse"), rs("comeback"), rs("mbeuse"), rs("stock"), Math.Round(rs("stock") * rs("avepri"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("stock") - rs("talking"), rs("talking"), Math.Round(rs("talking") * rs("avepri"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero))
            If rs("yesno") = "N" Then
                precost = precost + Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                restcost = restcost + Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                rtncost = rtncost + Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                salecost = salecost + Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                plusqty = plusqty + Math.Round(rs("avepri") * rs("comeback"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                fminusqty = fminusqty + Math.Round(rs("avepri") * rs("fbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                mminusqty = mminusqty + Math.Round(rs("avepri") * rs("mbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                nstock = nstock + Math.Round(rs("avepri") * rs("stock"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                nstktalk = nstktalk + Math.Round(rs("avepri") * rs("talking"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            End If
        End While
        Finally
            ' Closing here also runs when reading throws, which leaves Conn closed so the check at
            ' the top allows the next load.
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
        ' Selects the first cell only when rows exist, because indexing row 0 of an empty grid
        ' would fail.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button3.Enabled = True
    End Sub

End Class
