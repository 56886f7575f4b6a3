' Fills Grid1 with one row per giftno from the spend table when the form loads, and lets the user
' edit a row's unit or price in place. Double-clicking a cell in column 2 or 3 places TextBox1
' over that cell and disables the grid. Pressing Enter writes the text to spend and to the current
' branch's tmat rows, copies it back into the cell and re-enables the grid. Every database step
' opens Conn from VNGiftStr and closes it when done, and the key handler reads Conn's state before
' it starts.
Imports System.Data.Odbc
Public Class spend
    ''' <summary>
    ''' Each handler assigns a new connection here and closes it in Finally, so Conn is closed
    ''' between edits.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    '-----------------------------
    Private VipGiftStr As String
    Private VipMemberStr As String
    Private VNGiftStr As String
    Private VNVipStr As String
    Private MDBStr As String
    Private SQL As String
    Private LogTime As String
    Private LogDay As String
    Dim RowList As Integer
    Dim RM As Resources.ResourceManager   '語系檔
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Private Sub spend_Load(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles MyBase.Load
        ' Prefixes "00" and keeps the right two characters, so 9:05:03 becomes "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' Uses the same padding for month and day, so March 7 becomes "-03-07" after the year.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        '-------------------------------------VNgift
        Try
            ' Of the connection strings copied from userlogin, only VNGiftStr is opened in this
            ' form.
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            ' Exit Sub stops the query from running on a connection that failed to open.
            Exit Sub
        End Try
        ' The columns giftno, gift, unit and unpri fill grid columns 0 to 3, in that order.
        SQL = "Select * from spend  group by giftno"
        Try
            ConnCom = New OdbcCommand(SQL, Conn)
            rs = ConnCom.ExecuteReader()
            While (rs.Read())
                Grid1.Rows.Add(New Object() {rs.Item("giftno"), rs.Item("gift"), rs.Item("unit"), rs.Item("unpri")})
            End While
        Finally
            ' rs stays Nothing if ExecuteReader threw, so the check is needed before Close.
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Dim X As Integer
        Dim Y As Integer

        If Grid1.CurrentCell Is Nothing Then Exit Sub
        ' X and Y add Grid1's offset to the cell rectangle, which is in grid coordinates, so the
        ' editor sits over the cell on the form.
        If Not TextBox1.Visible And (Grid1.CurrentCell.ColumnIndex = 2 Or Grid1.CurrentCell.ColumnIndex = 3) And Grid1.CurrentCell.RowIndex >= 0 Then
            X = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Left + Grid1.Left
            Y = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Top + Grid1.Top
            ' Disabling the grid keeps CurrentCell fixed until Enter decides which column to
            ' write.
            Grid1.Enabled = False
            TextBox1.Visible = True
            TextBox1.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            TextBox1.Top = Y
            TextBox1.Left = X
            TextBox1.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Character 13 is Enter, which commits the edit.
        If Asc(e.KeyChar) = 13 Then
            ' An already open Conn means an earlier commit has not finished, so this key press is
            ' ignored.
            If Conn.State = ConnectionState.Open Then
                Exit Sub
            End If
            Try
                Conn = New OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" & ex.Message)
                Me.Close()
                Exit Sub
            End Try

            Try
            ' The column index picks the field to write. Updates to spend match only on giftno,
            ' while updates to tmat also match the logged-in branch number.
            Select Case Grid1.CurrentCell.ColumnIndex
                Case 1
                    SQL = "update spend set gift=? where giftno=? and logbrano=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("?", vgift_lib.tTransfer(TextBox1.Text))
                    ConnCom.Parameters.AddWithValue("?", Grid1.CurrentRow.Cells(0).Value & "")
                    ConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO & "")
                    ConnCom.ExecuteNonQuery()
                Case 2
                    SQL = "update spend set unit=? where giftno=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("?", vgift_lib.tTransfer(TextBox1.Text))
                    ConnCom.Parameters.AddWithValue("?", Grid1.CurrentRow.Cells(0).Value & "")
                    ConnCom.ExecuteNonQuery()
                    SQL = "update tmat set unit=? where giftno=? and logbrano=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("?", vgift_lib.tTransfer(TextBox1.Text))
                    ConnCom.Parameters.AddWithValue("?", Grid1.CurrentRow.Cells(0).Value & "")
                    ConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO & "")
                    ConnCom.ExecuteNonQuery()
                Case 3
                    SQL = "update spend set unpri=? where giftno=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ' Val keeps only the leading numeric part, so "12.5x" is stored as "12.5" and
                    ' empty text as "0".
                    ConnCom.Parameters.AddWithValue("?", CStr(Val(TextBox1.Text)))
                    ConnCom.Parameters.AddWithValue("?", Grid1.CurrentRow.Cells(0).Value & "")
                    ConnCom.ExecuteNonQuery()
                    SQL = "update tmat set unpri=? where giftno=? and logbrano=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("?", CStr(Val(TextBox1.Text)))
                    ConnCom.Parameters.AddWithValue("?", Grid1.CurrentRow.Cells(0).Value & "")
                    ConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO & "")
                    ConnCom.ExecuteNonQuery()
            End Select
            Finally
            ' Closing in Finally keeps the Conn.State check above accurate even when an update
            ' throws.
            Conn.Close()
            End Try
            ' The cell receives TextBox1's raw text, whereas column 3 stored the Val-converted
            ' form.
            Grid1.Rows.Item(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
            TextBox1.Visible = False
            Grid1.Enabled = True
            Grid1.Focus()
        ElseIf Grid1.CurrentCell.ColumnIndex = 3 Or Grid1.CurrentCell.ColumnIndex = 5 Then
            If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
                Exit Sub
            End If
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Taking focus back while the editor is visible means it can only be closed by pressing
        ' Enter.
        If TextBox1.Visible Then
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
