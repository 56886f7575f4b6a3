Imports System.Drawing.Text
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports System.Data.Odbc.OdbcConnection
Imports System.Drawing.Imaging
Imports System.Net.Mime.MediaTypeNames
Partial Public Class dayreport
    Inherits System.Windows.Forms.Form

    Private Sub Grid9_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid9.DoubleClick
        GList_1.Columns(2).HeaderText = "機台序號"
        GList_1.Columns(3).HeaderText = "出幣枚數"
        GList_1.Columns(4).HeaderText = ""
        If Grid9.Rows.Count = 0 Then
            Exit Sub
        End If
        ' An open connection means an earlier load has not finished yet, so this click is ignored.
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        List_1.Visible = True
        List_1.Text = Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(1).Value & "-" & Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(2).Value & "-" & Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(3).Value
        GList_1.Rows.Clear()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()

        If bYYMMDD = eYYMMDD Then
            ' DESC applies only to vtime, so dates stay ascending and each day lists its latest
            ' time first.
            SQL = "select * from subrealoutcoin where vdate=? and mach_no=?  order by vdate,vtime DESC"
        Else
            SQL = "select * from subrealoutcoin where vdate>=? and vdate<=?  and mach_no=?  order by vdate,vtime DESC"
        End If
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        If bYYMMDD = eYYMMDD Then
            ' For a single day the date comes from the clicked row's cell 0, not from bYYMMDD.
            pConnCom.Parameters.AddWithValue("?", CStr(Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(0).Value & ""))
        Else
            pConnCom.Parameters.AddWithValue("?", bYYMMDD & "")
            pConnCom.Parameters.AddWithValue("?", eYYMMDD & "")
        End If
        ' ODBC binds "?" markers by position, so mach_no from cell 5 must be added after the date
        ' values.
        pConnCom.Parameters.AddWithValue("?", CStr(Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(5).Value & ""))
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            ' Only columns 0 to 3 are filled, which is why column 4 has no header.
            GList_1.Rows.Add(Pcrs.Item("vdate"), Pcrs.Item("vtime"), Pcrs.Item("mach_no"), Pcrs.Item("qty"))
        End While
        Pcrs.Close()
        pConn.Close()

    End Sub

    Private Sub Grid6_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid6.CellContentClick

    End Sub
End Class
