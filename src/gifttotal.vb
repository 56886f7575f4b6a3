' A form that lists gift stock for the logged-in branch and can copy that list into Excel. Load
' prepares time stamps and reads the connection strings from userlogin. Button2 asks for a
' gift-number prefix and reads the matching mgift rows. For each row it adds the summed talking
' from fgift and vmachine, and shows rows with a positive total in Grid1, keeping a running value
' in Label2. Button1 is disabled while the grid fills. Button1 then writes Grid1's headers and
' cells into a new workbook through late-bound Excel automation.
Imports System.Data.Odbc
Public Class gifttotal

    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs, rs1 As OdbcDataReader
    Dim pConn As New OdbcConnection  : Dim pConnCom As OdbcCommand
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter : Dim ds As New DataSet

    Dim SQL As String

    Dim LogTime, LogDay As String, eYesNO As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer, YYMM As String
    Dim PTdata(100000, 20) As String, TotalLines As Integer = 0, Page As Integer = 0, Count As Integer = 0, Lines As Integer = 50

    Private Sub gifttotal_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Each part is zero-padded to two digits by taking the right two characters of "00" plus
        ' the number, so 9:05:03 becomes "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' The result uses the same padding in year-month-day order, for example 2024, 3, 7 gives
        ' "2024-03-07".
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' VNGiftStr is the connection string that Button2 opens.
        VNGiftStr = userlogin.WinGift_Str : VNVipStr = userlogin.PCOIN_Str
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The connection stays open for the whole query, and DoEvents in the loop lets this button
        ' be clicked again. A second click during a query therefore does nothing.
        If Conn.State = ConnectionState.Open Then
        Else
            Dim eGif As String
            ' The reply is used as a LIKE prefix with "%" appended. An empty reply, which includes
            ' Cancel, becomes "%" and matches every gift of the branch.
            eGif = InputBox(GLang(userlogin.Area_Loca, "msgseekbarcode"), GLang(userlogin.Area_Loca, "msgseek"))
            Try ' Avoid to have bad data file and cause the system can't start.
                Conn = New OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" & ex.Message)
                ' If the database cannot be reached, the whole form closes rather than leaving an
                ' empty grid.
                Me.Close()
                Exit Sub
            End Try
            Dim cbtn As Double = 0
            ' Export stays off until the grid is fully built.
            Button1.Enabled = False
            Dim vgift As Integer = 0 : Dim ELgift As Integer = 0
            Label2.Text = 0
            SQL = "Select * from mgift where giftno like ? and  logbrano=? order by giftno"
            Grid1.Rows.Clear()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("giftno", eGif & "%")
            ' Appending "" turns a Nothing branch number into an empty string for the parameter.
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            Try
            rs = ConnCom.ExecuteReader
            Do While rs.Read
                Application.DoEvents()
                ' Both sums are reset for each gift so a NULL sum for this gift does not reuse the
                ' previous gift's figure.
                vgift = 0 : ELgift = 0
                ' SUM returns NULL when fgift has no rows for the gift, and the IsDBNull check
                ' then leaves vgift at 0.
                SQL = "Select sum(talking) ttalking from fgift where giftno=? and  logbrano=?"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("giftno", rs("giftno"))
                ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                rs1 = ConnCom.ExecuteReader
                If rs1.Read Then
                    If Not IsDBNull(rs1("ttalking")) Then
                        vgift = rs1("ttalking")
                    End If
                End If
                rs1.Close()
                SQL = "Select sum(talking) ttalking from vmachine where giftno=? and  logbrano=?"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("giftno", rs("giftno"))
                ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                rs1 = ConnCom.ExecuteReader
                If rs1.Read Then
                    If Not IsDBNull(rs1("ttalking")) Then
                        ELgift = rs1("ttalking")
                    End If
                End If
                rs1.Close()

                ' Rows whose combined quantity is zero or negative are skipped. For example,
                ' talking 3 + fgift 2 + vmachine 0 = 5; at unpri 20 the row is worth 100, and that
                ' is added to cbtn.
                If rs("talking") + vgift + ELgift > 0 Then
                    Grid1.Rows.Add(rs("giftno"), rs("gift"), rs("untick"), rs("unpri"), rs("talking"), vgift, ELgift, rs("talking") + vgift + ELgift, (rs("talking") + vgift + ELgift) * rs("unpri"))
                    cbtn = cbtn + ((rs("talking") + vgift + ELgift) * rs("unpri"))
                    Label2.Text = cbtn
                End If
            Loop
            Finally
            ' The readers and connection are closed even after an error, so the next click passes
            ' the open-state check again.
            If rs1 IsNot Nothing Then rs1.Close()
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
            End Try
            If Grid1.Rows.Count > 0 Then
                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            End If
            Button1.Enabled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Any automation failure, including Excel not being installed, jumps to Err_ and shows the
        ' error number and text.
        On Error GoTo Err_

        Dim oExcel As Object
        Dim oBook As Object
        Dim oSheet As Object
        Dim X As Integer
        Dim Y As Integer, L As Integer
        'Start a new workbook in Excel.
        oExcel = CreateObject("excel.application")
        'Add data to cells of the first worksheet in the new workbook.
        oExcel.Visible = True
        oExcel.workbooks.Add()
        Label3.Text = 0
        ' Marking the new workbook as saved stops Excel from prompting to save it when it is
        ' closed untouched.
        oExcel.ActiveWorkbook.Saved = True
        oExcel.Sheets(1).Select()
        oExcel.Columns("A").Select()
        oExcel.selection.columnwidth = 10
        oExcel.selection.HorizontalAlignment = -4131
        ' Columns A to G are formatted as text, so values such as gift numbers keep their form
        ' rather than being converted to numbers.
        oExcel.selection.NumberFormatLocal = "@"

        oExcel.Columns("B").Select()
        oExcel.selection.columnwidth = 25
        oExcel.selection.HorizontalAlignment = -4131
        oExcel.selection.NumberFormatLocal = "@"

        oExcel.Columns("C").Select()
        oExcel.selection.columnwidth = 10
        oExcel.selection.HorizontalAlignment = -4152
        oExcel.selection.NumberFormatLocal = "@"

        oExcel.Columns("D").Select()
        oExcel.selection.HorizontalAlignment = -4152
        oExcel.selection.columnwidth = 10
        oExcel.selection.NumberFormatLocal = "@"

        oExcel.Columns("E").Select()
        oExcel.selection.HorizontalAlignment = -4152
        oExcel.selection.columnwidth = 10
        oExcel.selection.NumberFormatLocal = "@"

        oExcel.Columns("F").Select()
        oExcel.selection.HorizontalAlignment = -4152
        oExcel.selection.columnwidth = 10
        oExcel.selection.NumberFormatLocal = "@"

        oExcel.Columns("G").Select()
        oExcel.selection.HorizontalAlignment = -4152
        oExcel.selection.columnwidth = 10
        oExcel.selection.NumberFormatLocal = "@"

        For X = 0 To Grid1.ColumnCount - 1
            ' Row 1 holds the grid's column headers.
            oExcel.Cells(1, X + 1).Value = Grid1.Columns.Item(X).HeaderText
        Next X
        For Y = 0 To Grid1.Rows.Count - 1
            Application.DoEvents()
            For L = 0 To Grid1.ColumnCount - 1
                ' Data starts at sheet row 2, so grid row Y goes to row Y+2.
                oExcel.Cells(Y + 2, L + 1).Value = Grid1.Rows(Y).Cells(L).Value
            Next L
            ' Label3 counts the exported rows as a progress indicator.
            Label3.Text = Val(Label3.Text) + 1
        Next Y
        MsgBox("轉換完成", , "結束")
        ' Leaving here keeps a successful export from falling into the error message.
        Exit Sub
Err_:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)


    End Sub

End Class
