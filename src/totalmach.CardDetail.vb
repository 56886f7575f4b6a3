' Lists, for the machine double-clicked in Grid1, its coin records grouped per card (credit sum
' and record count) for the bYYMMDD–eYYMMDD range into Grid2 on the listdata panel, and Button3
' hides that panel again. The loader opens the shared PConn itself and closes it in Finally,
' reusing shared SQL, pConnCom, rs and rs1.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.Odbc
Partial Public Class totalmach
    Inherits System.Windows.Forms.Form

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Grid1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Grid1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Grid1.DoubleClick
        Dim Membno As String
        ' An open PConn means a load is still running, because DoEvents below lets another
        ' double-click re-enter, so that click is ignored.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Grid1.CurrentRow Is Nothing Then Exit Sub
        listdata.Visible = True
        listdata.Text = Grid1.CurrentRow.Cells(0).Value & "  " & Grid1.CurrentRow.Cells(1).Value
        Grid2.Rows.Clear() 'do lan sau no k xoa giu lieu trong grid2
        PConn = New System.Data.Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        Try
        SQL = "select machno,machser,machine,card_no,sum(lastbonus+qty) credit,count(*) total from elecoins where  machno=?  and vdate>=? and vdate<=? group by machno,machser,card_no"

        pConnCom = New System.Data.Odbc.OdbcCommand(SQL, PConn)
        ' ODBC binds "?" markers by position, so these three parameters must stay in machno,
        ' begin-date, end-date order.
        pConnCom.Parameters.AddWithValue("machno", Grid1.CurrentRow.Cells(0).Value & "")
        pConnCom.Parameters.AddWithValue("bdate", bYYMMDD & "")
        pConnCom.Parameters.AddWithValue("edate", eYYMMDD & "")
        rs = pConnCom.ExecuteReader
        While rs.Read

            Application.DoEvents()
            Membno = ""
            SQL = "select * from cardno where card_no=?"
            pConnCom = New System.Data.Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("card_no", rs("card_no") & "")
            rs1 = pConnCom.ExecuteReader
            ' A card without a cardno row is still listed, with an empty member number.
            If rs1.Read Then
                Membno = rs1("memberno")
            End If
            rs1.Close()

            Grid2.Rows.Add(rs("machno"), rs("machser"), rs("card_no"), Membno, rs("credit"))
        End While

        rs.Close()

        Finally
            PConn.Close()
        End Try
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        listdata.Visible = False
    End Sub
End Class
