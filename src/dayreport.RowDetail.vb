' Double-clicking a row in one of the report's summary grids opens the List_1 panel and fills
' GList_1 with the detail rows behind that row, read over ODBC from a table chosen by the grid.
' Both handlers share the form-level pConn, pConnCom, Pcrs and SQL fields and take the report
' range from bYYMMDD and eYYMMDD. Each double-click builds a new connection from PCOINStr and
' closes it in a Finally block. If pConn is already open, the handler returns without doing
' anything. Button2 hides the panel again.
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

    ''' <summary>
    ''' Grid9 rows are looked up in subrealoutcoin by the machine number in cell 5; the fifth
    ''' GList_1 column gets an empty header because no card number is read for this table.
    ''' </summary>
    Private Sub Grid9_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid9.DoubleClick
        GList_1.Columns(2).HeaderText = "機台序號"
        GList_1.Columns(3).HeaderText = "出幣枚數"
        GList_1.Columns(4).HeaderText = ""
        If Grid9.Rows.Count = 0 Then
            Exit Sub
        End If
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        List_1.Visible = True
        List_1.Text = Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(1).Value & "-" & Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(2).Value & "-" & Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(3).Value
        GList_1.Rows.Clear()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        Try

        ' For a one-day report the date comes from the row's cell 0 instead of bYYMMDD, so one
        ' placeholder fewer is bound.
        If bYYMMDD = eYYMMDD Then
            SQL = "select * from subrealoutcoin where vdate=? and mach_no=?  order by vdate,vtime DESC"
        Else
            SQL = "select * from subrealoutcoin where vdate>=? and vdate<=?  and mach_no=?  order by vdate,vtime DESC"
        End If
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        If bYYMMDD = eYYMMDD Then
            pConnCom.Parameters.AddWithValue("?", Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(0).Value & "")
        Else
            pConnCom.Parameters.AddWithValue("?", bYYMMDD & "")
            pConnCom.Parameters.AddWithValue("?", eYYMMDD & "")
        End If
        ' ODBC binds "?" placeholders by position, so the machine number has to be added after the
        ' date values.
        pConnCom.Parameters.AddWithValue("?", Grid9.Rows(Grid9.CurrentCell.RowIndex).Cells(5).Value & "")
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            GList_1.Rows.Add(Pcrs.Item("vdate"), Pcrs.Item("vtime"), Pcrs.Item("mach_no"), Pcrs.Item("qty"))
        End While
        Pcrs.Close()
        Finally
            pConn.Close()
        End Try

    End Sub

    Private Sub Grid6_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid6.CellContentClick

    End Sub

    ''' <summary>
    ''' Detail of the clicked row in List_1, as Grid9 shows it: the detail rows of the machine (and
    ''' card) for the report's dates; Grid7 and Grid8 list the card's rows of the same table.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick, Grid2.DoubleClick, Grid3.DoubleClick, Grid4.DoubleClick, Grid5.DoubleClick, Grid6.DoubleClick, Grid7.DoubleClick, Grid8.DoubleClick
        Dim G As DataGridView = sender
        ' mc, cc and qc are column indexes in the clicked grid for machine number, card number and
        ' quantity. A value of -1 means the grid has no such column, and qc stays 4 unless a case
        ' overrides it.
        Dim tb As String = "", mc As Integer = -1, cc As Integer = -1, qc As Integer = 4
        If G.Rows.Count = 0 OrElse G.CurrentCell Is Nothing Then Exit Sub
        If pConn.State = ConnectionState.Open Then Exit Sub
        Dim r As DataGridViewRow = G.Rows(G.CurrentCell.RowIndex)
        Select Case G.Name
            Case "Grid1" : tb = "subrealticket" : mc = 5
            Case "Grid2" : tb = "subrealcoins" : mc = 5
            Case "Grid3" : tb = "subeleticket" : mc = 6 : cc = 5
            Case "Grid4" : tb = "subelecoins" : mc = 7 : cc = 6
            Case "Grid5" : tb = "subsaveticket" : mc = 6 : cc = 5
            Case "Grid6" : tb = "subsavecoins" : mc = 6 : cc = 5
            ' Grid7 and Grid8 set no machine column, so their rows are searched by card number
            ' over a vtime range instead of by machine.
            Case "Grid7" : tb = "refillcoins" : cc = 3 : qc = 5
            Case "Grid8" : tb = "tradecoins" : cc = 3 : qc = 5
        End Select
        GList_1.Columns(2).HeaderText = "機台序號"
        GList_1.Columns(3).HeaderText = G.Columns(qc).HeaderText
        GList_1.Columns(4).HeaderText = If(cc >= 0, G.Columns(cc).HeaderText, "")
        List_1.Visible = True
        List_1.Text = r.Cells(1).Value & "-" & r.Cells(2).Value & "-" & r.Cells(3).Value
        GList_1.Rows.Clear()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        Try
        If mc >= 0 Then
            SQL = "select * from " & tb & " where vdate>=? and vdate<=? and mach_no=?" & If(cc >= 0, " and card_no=?", "") & " order by vdate,vtime DESC"
        Else
            SQL = "select * from " & tb & " where vtime>=? and vtime<=? and card_no=? order by vtime DESC"
        End If
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        ' In the card branch vtime holds date and time together, so appending " 00:00:00" and "
        ' 24:00:00" to the dates makes the string comparison cover every time on the first and
        ' last day.
        pConnCom.Parameters.AddWithValue("?", bYYMMDD & If(mc >= 0, "", " 00:00:00"))
        pConnCom.Parameters.AddWithValue("?", eYYMMDD & If(mc >= 0, "", " 24:00:00"))
        If mc >= 0 Then pConnCom.Parameters.AddWithValue("?", r.Cells(mc).Value & "")
        ' The card parameter is added last to match the " and card_no=?" clause that ends the
        ' WHERE part of the query.
        If cc >= 0 Then pConnCom.Parameters.AddWithValue("?", r.Cells(cc).Value & "")
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If mc >= 0 Then
                GList_1.Rows.Add(Pcrs.Item("vdate"), Pcrs.Item("vtime"), Pcrs.Item("mach_no"), Pcrs.Item("qty"), If(cc >= 0, Pcrs.Item("card_no"), ""))
            Else
                ' The combined vtime is split for display. Characters 1 to 10 go to the date
                ' column, and everything from character 12 onward goes to the time column, so the
                ' separator at position 11 is skipped.
                GList_1.Rows.Add(Mid(Pcrs.Item("vtime"), 1, 10), Mid(Pcrs.Item("vtime"), 12), Pcrs.Item("mach_no"), Pcrs.Item("money"), Pcrs.Item("card_no"))
            End If
        End While
        Pcrs.Close()
        Finally
            pConn.Close()
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        List_1.Visible = False
    End Sub
End Class
