''' <summary>
''' Maintains the atmip table of machines (machno, machine, stock, atmip, kindno) through a grid
''' form, over an ODBC connection built from userlogin.WinGift_Str. Load fills Grid1 from the table,
''' ordered by kindno and then machno. Button3 opens the add panel (Panel2), Button4 inserts its
''' fields and appends the new row to the grid, and Button5 cancels. In-place editing needs Button1
''' to set EditOk first; a double-click then lays the exdata textbox over the current cell, and
''' Enter writes that column back by machno. Button2 deletes the current row only when its stock is
''' zero, and each database action opens WinConn anew.
''' </summary>
Public Class setatm
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    Private vbQUITE As Boolean
    Private Result As MsgBoxResult
    Private UserID As String
    Private LogTime As String
    Private LogDay As String
    Private OpertorKind As String
    Private SQL As String
    Private rs As Odbc.OdbcDataReader
    Private rs1 As Odbc.OdbcDataReader
    Private rs2 As Odbc.OdbcDataReader
    Private WinGiftStr As String
    ''' <summary>
    ''' Shared by every handler and replaced by a fresh connection for each action; exdata_KeyPress
    ''' reads its State and ignores Enter while a connection is still open.
    ''' </summary>
    Private WinConn As New Odbc.OdbcConnection
    Private WinConnCom As Odbc.OdbcCommand
    Private Winrs As Odbc.OdbcDataReader
    Private PCOINStr As String
    Private PConn As New Odbc.OdbcConnection
    Private pConnCom As Odbc.OdbcCommand
    Private Pcrs As Odbc.OdbcDataReader
    Private VIPCARDStr As String
    Private VIPConn As New Odbc.OdbcConnection
    Private VIPConnCom As Odbc.OdbcCommand
    Private VIPrs As Odbc.OdbcDataReader
    Private MDBStr As String
    Private MDBConn As New OleDb.OleDbConnection
    Private MDBCom As OleDb.OleDbCommand
    Private Mrs As OleDb.OleDbDataReader
    Private MISConn As New Odbc.OdbcConnection
    Private MISConnCom As Odbc.OdbcCommand
    Private MIsStr As String
    Private RM As System.Resources.ResourceManager
    Private CI As System.Globalization.CultureInfo
    ''' <summary>
    ''' Gate for Grid1_DoubleClick: only Button1 sets it True, while load, Button3 and Button2 reset
    ''' it, so editing must be re-enabled after adding or deleting.
    ''' </summary>
    Private EditOk As Boolean
    Private Sub setatm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        EditOk = False
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' The Rows.Add order below fixes the grid's column indexes, which exdata_KeyPress maps as
        ' 0 machno, 1 machine, 2 stock, 3 atmip, 4 kindno.
        SQL = "select * from atmip order by kindno,machno"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            Grid1.Rows.Add(New Object() {Winrs("machno"), Winrs("machine"), Winrs("stock"), Winrs("atmip"), Winrs("kindno")})
        End While
        Winrs.Close()
        WinConn.Close()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click '增

        Panel2.Enabled = True

        EditOk = False
        clearall()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' A blank machine number aborts without a message; the other fields may be empty.
        If Trim(Me.machno.Text) = "" Then Exit Sub
        Result = MsgBox("是否要新增?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "新增")
        If Result = MsgBoxResult.No Then
            Exit Sub
        End If
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Duplicate check: if any row already has this machno, the localized error is shown and
        ' nothing is inserted.
        SQL = "select * from atmip where machno=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@machno", Me.machno.Text)
        Winrs = WinConnCom.ExecuteReader
        If Winrs.Read Then
            Winrs.Close()
            WinConn.Close()
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgreid"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
        Else
            Winrs.Close()
            ' stock is embedded as Val of the textbox, so empty text becomes 0 and "12abc" becomes
            ' 12; kindno is not set, and the grid row gets an empty kindno cell.
            SQL = "insert into atmip (machno,machine,atmip,stock) values (?,?,?,'" & Val(Me.stock.Text) & "')"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            ' ODBC binds ? markers by position, so parameters must be added in marker order; their
            ' names do not matter.
            WinConnCom.Parameters.AddWithValue("@machno", Me.machno.Text)
            WinConnCom.Parameters.AddWithValue("@machine", Me.machine.Text)
            WinConnCom.Parameters.AddWithValue("@atmip", Me.ip.Text)
            WinConnCom.ExecuteNonQuery()
            WinConn.Close()

            ' The grid shows the raw stock text, not the Val result.
            Grid1.Rows.Add(New Object() {Me.machno.Text, Me.machine.Text, Me.stock.Text, Me.ip.Text, ""})
            Me.Panel2.Enabled = False
        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        EditOk = True
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Panel2.Enabled = False
        clearall()
    End Sub
    ''' <summary>
    ''' Resets the add fields; stock defaults to "0", so Val gives 0 when it is left untouched.
    ''' </summary>
    Public Sub clearall()
        Me.machno.Text = ""
        Me.machine.Text = ""
        Me.stock.Text = "0"
        Me.ip.Text = ""
    End Sub

    ''' <summary>
    ''' Enter commits the overlay editor. Other keys are filtered by column: only digits and
    ''' backspace for stock, and lower-case letters are upper-cased elsewhere.
    ''' </summary>
    Private Sub exdata_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles exdata.KeyPress
        If Asc(e.KeyChar) = 13 Then '' ENTER
            If WinConn.State = ConnectionState.Open Then Exit Sub
            ' The cell is changed before the database write, so the grid shows the new value even
            ' if ExecuteNonQuery throws.
            Me.Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = Me.exdata.Text
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' Column 0 has no case because Grid1_DoubleClick never opens it, and column 0 of the
            ' current row supplies the key.
            Select Case (Grid1.CurrentCell.ColumnIndex)
                Case 1
                    SQL = "update atmip set machine=? where machno=?"
                Case 2
                    ' stock is written as a literal from Val, so "0042" becomes 42, and this case
                    ' adds only the machno parameter.
                    SQL = "update atmip set stock='" & Val(Me.exdata.Text) & "' where machno=?"
                Case 3
                    SQL = "update atmip set atmip=? where machno=?"
                Case 4
                    SQL = "update atmip set kindno=? where machno=?"


            End Select
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            Select Case (Grid1.CurrentCell.ColumnIndex)
                Case 1, 3, 4
                    WinConnCom.Parameters.AddWithValue("@value", Me.exdata.Text)
            End Select
            ' Added after the value so that it binds to the second ?, or to the only ? in the
            ' stock case.
            WinConnCom.Parameters.AddWithValue("@machno", Grid1.CurrentRow.Cells(0).Value)
            Try
                WinConnCom.ExecuteNonQuery()
            Finally
                ' Closing in Finally keeps the State check above from blocking later Enter presses
                ' after a failed update.
                WinConn.Close()
            End Try
            ' Hiding exdata stops exdata_LostFocus from pulling focus back, and re-enabling Grid1
            ' ends the edit.
            Me.exdata.Visible = False
            Grid1.Enabled = True

        Else
            If Grid1.CurrentCell.ColumnIndex = 2 Then
                ' Backspace (8) passes so digits can still be deleted; points and minus signs are
                ' rejected, so stock stays a non-negative integer.
                If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
                    '0  1  2   3   4   5   6   7   8   9   <= Keypress
                    '48 49 50 51 52 53 54 55 56 57 <=====decimal
                Else
                    e.KeyChar = Chr(0)  ''filt non Digital
                End If
            Else
                If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
                    '97 - 122 小寫            '65 - 90 大寫
                    e.KeyChar = Chr(Asc(e.KeyChar) - 32) '轉成大寫
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps focus on the editor while it is visible, so Enter is the only way out; Grid1 stays
    ''' disabled meanwhile.
    ''' </summary>
    Private Sub exdata_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exdata.LostFocus
        If exdata.Visible = True Then
            exdata.Focus()
        End If
    End Sub


    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Dim L, T As Integer

        If Grid1.Rows.Count = 0 Or EditOk = False Then Exit Sub
        ' Column 0 is excluded, so machno, the update key, can't be edited; the RowIndex test
        ' skips the header.
        If exdata.Visible = False And Grid1.CurrentCell.ColumnIndex > 0 And Grid1.CurrentCell.RowIndex >= 0 Then
            L = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Left + Grid1.Left '原來的欄位左邊到試算表左邊距離
            T = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Top + Grid1.Top

            ' Disabling the grid freezes CurrentCell, which exdata_KeyPress later uses to choose
            ' the column and row to update.
            Grid1.Enabled = False
            exdata.Visible = True
            exdata.Width() = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width

            exdata.Top = T
            exdata.Left = L
            exdata.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            exdata.Focus()
        End If

    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click  '刪除
        EditOk = False
        If Grid1.CurrentRow Is Nothing Then Exit Sub
        ' Rows whose stock is non-zero are kept without a message; the value is read with
        ' invariant culture and Val, so an empty cell counts as 0.
        If Val(Convert.ToString(Grid1.CurrentRow.Cells(2).Value, System.Globalization.CultureInfo.InvariantCulture)) <> 0 Then Exit Sub
        Result = MsgBox("是否要刪除?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "刪除")
        If Result = MsgBoxResult.No Then Exit Sub
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "delete from atmip where machno=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@machno", Grid1.CurrentRow.Cells(0).Value)
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()
        ' The grid row is removed only after the delete has run without throwing.
        Grid1.Rows.Remove(Grid1.CurrentRow)
    End Sub

    Private Sub machno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles machno.KeyPress
        ' Upper-cases new machine numbers as they are typed, matching the upper-casing in exdata.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            '97 - 122 小寫            '65 - 90 大寫
            e.KeyChar = Chr(Asc(e.KeyChar) - 32) '轉成大寫
        End If

    End Sub


    Private Sub stock_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles stock.KeyPress
        ' The same digit-and-backspace filter as the stock column of exdata, so Val in Button4
        ' reads the whole number.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
            '0  1  2   3   4   5   6   7   8   9   <= Keypress
            '48 49 50 51 52 53 54 55 56 57 <=====decimal
        Else
            e.KeyChar = Chr(0)  ''filt non Digital
        End If
    End Sub

    Private Sub stock_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stock.TextChanged

    End Sub

    Private Sub exdata_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exdata.TextChanged

    End Sub
End Class
