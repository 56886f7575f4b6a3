' Lists hand-credit records between two dates in a grid, lets the user correct a row's machine
' code or added amount in place, and prints the list grouped by kind with per-kind subtotals. The
' grid queries and the cell editor reopen WinConn for each action and close it afterwards, while
' PConn, opened on load, stays open until the form closes. Button2 reloads the rows ordered by
' kind and then copies them into the PTdata buffer, and the print handlers read only that buffer.
' BeginPrint resets the paging and subtotal state, and then PrintPage is called once per page,
' advancing Page until every buffered row is drawn.
Imports System.Math
Imports ALDERIX.vgift_lib
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

Public Class handcredit
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String 'field0 vipid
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
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID, LogTime, LogDay As String
    Dim Mach_no, Mach_ser As String
    Dim Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader

    Dim WinGiftStr As String
    ''' <summary>
    ''' WinConn is reused for every query. The load, Button1 and Button2 handlers open it on the
    ''' PCOINStr source, the cell editor opens it on WinGiftStr, and each closes it when done.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim PCOINStr As String
    ''' <summary>
    ''' PConn is opened in the load handler and closed only in FormClosed.
    ''' </summary>
    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim VIPCARDStr As String
    Dim VIPConn As New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader

    Dim MDBStr As String
    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String

    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim IsueLogDay As String

    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    ''' <summary>
    ''' Query bounds as text. The begin bound ends in 00:00:00 and the end bound in 24:00:00, so
    ''' rows from the whole end day fall within BETWEEN.
    ''' </summary>
    Dim bYYMMDD, eYYMMDD As String
    ''' <summary>
    ''' Kind whose subtotal is being summed while printing. A buffered row with a different kind in
    ''' slot 4 closes the current group.
    ''' </summary>
    Dim kindno As String
    ''' <summary>
    ''' Running sum of the added amount (slot 7) for the current kind.
    ''' </summary>
    Dim amount As Long
    ''' <summary>
    ''' Rows 0 to 100000 can be buffered, and only columns 0 to 8 are used. Slot 5 holds grid column
    ''' 10, not the card number.
    ''' </summary>
    Dim PTdata(100000, 20) As String      '資料內容
    Dim TotalLines As Integer = 0           '總資料筆數
    Dim Page As Integer = 0                 '總頁數
    Dim Count As Integer = 0                '列印資料起始編號
    Dim Lines As Integer = 50               '內容行數
    ''' <summary>
    ''' Line counter within the current page. Each printed line is drawn at y = 20 * RowList.
    ''' </summary>
    Dim RowList As Integer
    ''' <summary>
    ''' Fills the date boxes with today, then loads that day's rows with the newest first.
    ''' </summary>
    Private Sub handcredit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(DateAndTime.Year(Today()))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today()))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)

        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        byy.Text = Trim(Str(DateAndTime.Year(Today())))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today()))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        eyy.Text = Trim(Str(DateAndTime.Year(Today())))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today()))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        ' Both bounds are built from the begin boxes, which at load hold the same date as the end
        ' boxes.
        eYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 24:00:00"

        WinConn = New OdbcConnection(PCOINStr)
        WinConn.Open()
        SQL = "Select * from handcredit where vtime between ? and ? order by vtime"
        Grid1.Rows.Clear()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' OdbcCommand binds parameters by position to the ? markers, not by name, so the begin
        ' bound must be added before the end bound.
        WinConnCom.Parameters.AddWithValue("@bYYMMDD", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@eYYMMDD", eYYMMDD)
        rs = WinConnCom.ExecuteReader

        Do While rs.Read()
            LogDay = Trim(Str(DateAndTime.Year(rs.Item("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(rs.Item("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(rs.Item("date")))), 2)
            ' Twelve values fill grid columns 0 to 11 in order. Column 8 is fntick plus addtick as
            ' the reader returns them, and column 11 later decides which table the cell editor
            ' updates.
            Grid1.Rows.Add(rs.Item("vtime"), rs.Item("handname"), rs.Item("machno"), rs.Item("machine"), rs.Item("handkind"), rs.Item("cardno"), rs.Item("fntick"), rs.Item("addtick"), rs.Item("fntick") + rs.Item("addtick"), rs.Item("user"), rs.Item("memberno"), rs.Item("member_no"))
        Loop
        rs.Close()
        WinConn.Close()
        If Grid1.Rows.Count <> 0 Then
            ' Reorders the rows newest first on vtime, although the query returned them in
            ' ascending order.
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button2.Enabled = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Val keeps the leading number, and Right("00" & x, 2) pads the month and day, e.g. "3"
        ' becomes "03" and "12" stays "12". A longer entry keeps only its last two characters.
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        ' Unlike the load handler, the end bound here comes from the end boxes, so a range of
        ' several days can be listed.
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        Button2.Enabled = False
        WinConn = New OdbcConnection(PCOINStr)
        WinConn.Open()
        SQL = "Select * from handcredit where vtime between ? and ? order by vtime"
        Grid1.Rows.Clear()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bYYMMDD", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@eYYMMDD", eYYMMDD)
        rs = WinConnCom.ExecuteReader

        Do While rs.Read()
            LogDay = Trim(Str(DateAndTime.Year(rs.Item("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(rs.Item("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(rs.Item("date")))), 2)
            Grid1.Rows.Add(rs.Item("vtime"), rs.Item("handname"), rs.Item("machno"), rs.Item("machine"), rs.Item("handkind"), rs.Item("cardno"), rs.Item("fntick"), rs.Item("addtick"), rs.Item("fntick") + rs.Item("addtick"), rs.Item("user"), rs.Item("memberno"), rs.Item("member_no"))
        Loop
        rs.Close()
        WinConn.Close()
        If Grid1.Rows.Count <> 0 Then
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Button2.Enabled = True
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current cell by adding the cell's rectangle within the grid to the
    ''' grid's own position on the form. The editor's visibility and the grid's enabled state are
    ''' not changed here.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Dim y As Integer
        Dim x As Integer
        x = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Left + Grid1.Left
        y = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Top + Grid1.Top
        TextBox1.Top = y
        TextBox1.Left = x
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (13) writes TextBox1's text to the current cell and the database. Other keys are
        ' only filtered, and only on column 7.
        If Asc(e.KeyChar) = 13 Then
            ' While WinConn is still open, the whole commit is skipped and the editor stays shown.
            If WinConn.State = ConnectionState.Open Then Exit Sub
            ' The edits go to the WinGiftStr source, not the PCOINStr source that filled the grid.
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Select Case Grid1.CurrentCell.ColumnIndex
                ' A machine code is accepted only if the machine table has that machno. The
                ' machine name is then written to column 3, and both values are saved.
                Case 2
                    SQL = "select * from machine where machno=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@machno", TextBox1.Text)
                    rs = WinConnCom.ExecuteReader
                    If rs.Read() Then
                        Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value = rs.Item("machine")
                        ' An empty member_no in column 11 routes the update to handcard, otherwise
                        ' to rfhandcard. The vtime from column 0 identifies the row.
                        If Grid1.CurrentRow.Cells(11).Value = "" Then
                            SQL = "update handcard set machno=?,machine=? where vtime=?"
                        Else
                            SQL = "update rfhandcard set machno=?,machine=? where vtime=?"
                        End If
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@machno", TextBox1.Text)
                        WinConnCom.Parameters.AddWithValue("@machine", CStr(rs.Item("machine")))
                        WinConnCom.Parameters.AddWithValue("@vtime", CStr(Grid1.CurrentRow.Cells(0).Value))
                        WinConnCom.ExecuteNonQuery()
                        Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
                    Else
                        ' An unknown code leaves both the grid and the database unchanged.
                        MsgBox("代碼有誤", , "Error")
                    End If
                    rs.Close()
                Case 7
                    ' The total in column 8 is recomputed as column 6 plus the new value, e.g.
                    ' "100" and an input of "25" give 125. Text that is not numeric counts as 0
                    ' through Val.
                    Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(8).Value = Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(6).Value) + Val(TextBox1.Text)
                    If Grid1.CurrentRow.Cells(11).Value = "" Then
                        SQL = "update handcard set addtick=? where vtime=?"
                    Else
                        SQL = "update rfhandcard set addtick=? where vtime=?"
                    End If
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    ' The stored value is Val's result as a string, so "25abc" saves "25" while
                    ' the grid cell shows the raw text.
                    WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(TextBox1.Text)))
                    WinConnCom.Parameters.AddWithValue("@vtime", CStr(Grid1.CurrentRow.Cells(0).Value))
                    WinConnCom.ExecuteNonQuery()
                    Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
            End Select
            ' For columns other than 2 and 7, nothing is looked up or saved, but the editor is
            ' still hidden.
            WinConn.Close()
            ' Hiding the editor ends the LostFocus hold, and the grid becomes usable again.
            TextBox1.Visible = False
            Grid1.Enabled = True
            Grid1.Focus()
        Else
            If Grid1.CurrentCell.ColumnIndex = 7 Then
                ' On column 7, only digits, backspace (8) and period (46) are kept; all
                ' other keys are dropped.
                If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                    If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
                    Else
                        e.KeyChar = ""
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' While the editor is visible, any loss of focus pulls focus back. The user can leave it
        ' only with Enter, which hides it.
        If TextBox1.Visible = True Then TextBox1.Focus()
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        Button2.Enabled = False
        WinConn = New OdbcConnection(PCOINStr)
        WinConn.Open()
        ' Orders by kind and then vtime, so rows of one kind are adjacent, which the per-kind
        ' subtotal in PrintPage depends on. No descending re-sort follows here.
        SQL = "Select * from handcredit where vtime between ? and ? order by handkind,vtime"
        Grid1.Rows.Clear()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bYYMMDD", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@eYYMMDD", eYYMMDD)
        rs = WinConnCom.ExecuteReader

        Do While rs.Read()
            LogDay = Trim(Str(DateAndTime.Year(rs.Item("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(rs.Item("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(rs.Item("date")))), 2)
            Grid1.Rows.Add(rs.Item("vtime"), rs.Item("handname"), rs.Item("machno"), rs.Item("machine"), rs.Item("handkind"), rs.Item("cardno"), rs.Item("fntick"), rs.Item("addtick"), rs.Item("fntick") + rs.Item("addtick"), rs.Item("user"), rs.Item("memberno"), rs.Item("member_no"))
        Loop
        rs.Close()
        WinConn.Close()
        kindno = ""
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ' The first row's kind seeds the subtotal group.
            kindno = Grid1.Rows(0).Cells(4).Value
        End If
        Button2.Enabled = True
        Grid1.Focus()

        ' amount and kindno carry over between PrintPage calls, so a kind's subtotal continues
        ' across a page break. They are seeded here and again in sPrintDoc_BeginPrint before each
        ' rendering, and then advanced by the print handler.
        amount = 0
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(DateAndTime.Year(Today()))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today()))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)

        TotalLines = 0           '總資料筆數
        Page = 0                 '總頁數
        Count = 0                '列印資料起始編號
        ' A printed page holds 35 data rows, replacing the field's initial 50.
        Lines = 35
        Dim i As Double
        For i = 0 To (Grid1.Rows.Count - 1)
            PTdata(TotalLines, 0) = Grid1.Rows(i).Cells(0).Value
            PTdata(TotalLines, 1) = Grid1.Rows(i).Cells(1).Value
            PTdata(TotalLines, 2) = Grid1.Rows(i).Cells(2).Value
            PTdata(TotalLines, 3) = Grid1.Rows(i).Cells(3).Value
            PTdata(TotalLines, 4) = Grid1.Rows(i).Cells(4).Value
            ' Slot 5 takes the member number from grid column 10, which matches the Column11
            ' header printed at x 500.
            PTdata(TotalLines, 5) = Grid1.Rows(i).Cells(10).Value
            PTdata(TotalLines, 6) = Grid1.Rows(i).Cells(6).Value
            PTdata(TotalLines, 7) = Grid1.Rows(i).Cells(7).Value
            PTdata(TotalLines, 8) = Grid1.Rows(i).Cells(8).Value
            TotalLines = TotalLines + 1
        Next i
        ' Yes opens the preview. No opens the print dialog and prints only on OK. Either way,
        ' PrintPage reads from PTdata.
        Result = MsgBox(GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog = DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Draws one page: the header, up to Lines buffered rows starting at Page * Lines, a subtotal
    ''' block at each change of kind, and on the last page the final subtotal and the signature
    ''' line.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim myFont As New System.Drawing.Font("新細明體", 10)
        Dim myFontTitle As New System.Drawing.Font("新細明體", 14)
        Dim myFontColumn As New System.Drawing.Font("新細明體", 10)
        ' Get the Graphics object. 
        Dim gph As Graphics = e.Graphics
        Dim i As Integer
        Dim j As Integer
        ' With an empty grid nothing is drawn. HasMorePages keeps its default of False, so the job
        ' ends after this one blank page.
        If Grid1.Rows.Count = 0 Then
            myFont.Dispose()
            myFontTitle.Dispose()
            myFontColumn.Dispose()
            Exit Sub
        End If
        Count = Page * (Lines)           '列印資料起始編號
        RowList = 0
        j = 0
        For i = Count To Count + Lines - 1
            If RowList = 0 Then
                RowList = RowList + 1
                gph.DrawString("(" & Text & ")", myFontTitle, System.Drawing.Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 2
                gph.DrawString("======================================================================================================", myFont, System.Drawing.Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1
                gph.DrawString(GWord((Column1.HeaderText), 1, 10), myFontColumn, System.Drawing.Brushes.Black, 10, 20 * RowList)
                gph.DrawString(GWord((Column2.HeaderText), 1, 20), myFontColumn, System.Drawing.Brushes.Black, 130, 20 * RowList)
                gph.DrawString(GWord((Column3.HeaderText), 1, 10), myFontColumn, System.Drawing.Brushes.Black, 250, 20 * RowList)
                gph.DrawString(GWord((Column4.HeaderText), 1, 10), myFontColumn, System.Drawing.Brushes.Black, 310, 20 * RowList)
                gph.DrawString(GWord((Column5.HeaderText), 1, 10), myFontColumn, System.Drawing.Brushes.Black, 450, 20 * RowList)
                gph.DrawString(GWord((Column11.HeaderText), 1, 10), myFontColumn, System.Drawing.Brushes.Black, 500, 20 * RowList)
                gph.DrawString(GWord((Column7.HeaderText), 1, 20), myFontColumn, System.Drawing.Brushes.Black, 600, 20 * RowList)
                gph.DrawString(GWord((Column8.HeaderText), 1, 10), myFontColumn, System.Drawing.Brushes.Black, 660, 20 * RowList)
                gph.DrawString(GWord((Column9.HeaderText), 1, 10), myFontColumn, System.Drawing.Brushes.Black, 720, 20 * RowList)
                RowList = RowList + 1
                gph.DrawString("===============", myFont, System.Drawing.Brushes.Black, 10, 20 * RowList)
                gph.DrawString("==============", myFont, System.Drawing.Brushes.Black, 130, 20 * RowList)
                gph.DrawString("=======", myFont, System.Drawing.Brushes.Black, 250, 20 * RowList)
                gph.DrawString("=================", myFont, System.Drawing.Brushes.Black, 310, 20 * RowList)
                gph.DrawString("=====", myFont, System.Drawing.Brushes.Black, 450, 20 * RowList)
                gph.DrawString("===========", myFont, System.Drawing.Brushes.Black, 500, 20 * RowList)
                gph.DrawString("=======", myFont, System.Drawing.Brushes.Black, 600, 20 * RowList)
                gph.DrawString("=======", myFont, System.Drawing.Brushes.Black, 660, 20 * RowList)
                gph.DrawString("=======", myFont, System.Drawing.Brushes.Black, 720, 20 * RowList)
                RowList = RowList + 1
            End If
            ' A row of the current kind adds its column 7 to amount. A new kind first prints the
            ' previous kind and its sum between separators, then starts a new sum from this row.
            ' Because kindno is seeded with the first row's kind, the first row never prints an
            ' empty subtotal.
            If kindno = PTdata(i, 4) Then
                amount = amount + Val(PTdata(i, 7))
            Else
                gph.DrawString("======================================================================================================", myFont, System.Drawing.Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1
                gph.DrawString((kindno), myFont, System.Drawing.Brushes.Black, 450, 20 * RowList)
                ' Right-aligns by shifting 6 units for each character short of 8. For example, an
                ' amount of 125 has 3 characters and is drawn at 660 + 5 * 6 = 690. Values longer
                ' than 8 characters shift left.
                gph.DrawString((amount), myFont, System.Drawing.Brushes.Black, 660 + (8 - Len(Trim(amount))) * 6, 20 * RowList)
                RowList = RowList + 1
                gph.DrawString("======================================================================================================", myFont, System.Drawing.Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1
                kindno = PTdata(i, 4)
                amount = Val(PTdata(i, 7))
            End If
            gph.DrawString(PTdata(i, 0), myFont, System.Drawing.Brushes.Black, 10, 20 * RowList)
            gph.DrawString(PTdata(i, 1), myFont, System.Drawing.Brushes.Black, 130, 20 * RowList)
            gph.DrawString(PTdata(i, 2), myFont, System.Drawing.Brushes.Black, 250, 20 * RowList)
            gph.DrawString(PTdata(i, 3), myFont, System.Drawing.Brushes.Black, 310, 20 * RowList)
            gph.DrawString(PTdata(i, 4), myFont, System.Drawing.Brushes.Black, 450, 20 * RowList)
            gph.DrawString(PTdata(i, 5), myFont, System.Drawing.Brushes.Black, 500, 20 * RowList)
            gph.DrawString(PTdata(i, 6), myFont, System.Drawing.Brushes.Black, 600 + (8 - Len(Trim(PTdata(i, 6)))) * 6, 20 * RowList)
            gph.DrawString(PTdata(i, 7), myFont, System.Drawing.Brushes.Black, 660 + (8 - Len(Trim(PTdata(i, 7)))) * 6, 20 * RowList)
            gph.DrawString(PTdata(i, 8), myFont, System.Drawing.Brushes.Black, 720 + (8 - Len(Trim(PTdata(i, 8)))) * 6, 20 * RowList)
            RowList = RowList + 1
            ' Stops once the last buffered row is drawn, which can happen partway down the page.
            If i + 1 >= TotalLines Then Exit For
        Next i
        ' More pages follow only when rows exist beyond this page's block. Page advances so the
        ' next call starts at the next block.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            ' The final group's subtotal is printed here because no later change of kind triggers
            ' it.
            gph.DrawString("======================================================================================================", myFont, System.Drawing.Brushes.Black, 10, 20 * RowList)
            RowList = RowList + 1
            gph.DrawString((kindno), myFont, System.Drawing.Brushes.Black, 450, 20 * RowList)
            gph.DrawString((amount), myFont, System.Drawing.Brushes.Black, 660 + (8 - Len(Trim(amount))) * 6, 20 * RowList)
            RowList = RowList + 2
            gph.DrawString(GLang(userlogin.Area_Loca, "msgmaster") & "                                           " & GLang(userlogin.Area_Loca, "msgacount") & "                                               " & GLang(userlogin.Area_Loca, "msgmaker"), myFont, System.Drawing.Brushes.Black, 120, 20 * RowList)
            e.HasMorePages = False
            ' Page returns to 0 so a later rendering starts from the first row.
            Page = 0
        End If
        myFont.Dispose()
        myFontTitle.Dispose()
        myFontColumn.Dispose()
    End Sub

    Private Sub sPrintDoc_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles sPrintDoc.BeginPrint
        ' Clears the sum and page left over from an earlier rendering, so a preview and a later
        ' print both start from the first row with an empty sum.
        amount = 0
        kindno = ""
        Page = 0
        ' kindno starts as the first buffered row's kind, so the first row joins that group
        ' instead of closing an empty one.
        If TotalLines > 0 Then kindno = PTdata(0, 4)
    End Sub

    Private Sub handcredit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closes the connection opened in the load handler, the only one held for the form's whole
        ' lifetime.
        PConn.Close()
    End Sub

    Private Sub sPrintPre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sPrintPre.Load

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
