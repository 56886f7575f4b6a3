' Lists gift stock rows from an ODBC source in Grid1 and prints them as a paged report. On load
' the form reads rows with talking above '0' for the user's branch and booth. Button2 reloads the
' grid by gift-number prefix and can keep that same filter. Button1 copies the grid into the
' PTdata buffer and then previews or prints. The PrintPage handler walks that buffer 50 rows per
' page and keeps its position in Page between page events, so printing reflects whatever the grid
' last held.
Imports System.Data.Odbc

Public Class fgift

    ''' <summary>
    ''' Shared by load and search; Button2_Click reads its State to refuse a new search while it is
    ''' still open.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand

    Dim VipGiftStr As String    'VIP的DB資料表LINK  
    Dim VipMemberStr As String  'VIP的DB資料表LINK  
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String

    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet

    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim eYesNO As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    Dim YYMM As String
    ''' <summary>
    ''' Row buffer for printing, indexed 0 to 100000 by 0 to 20; Button1_Click fills only columns 0
    ''' to 9, and a grid with more than 100001 rows would raise an index error there.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' Number of buffer rows filled; PrintPage stops drawing data at this index.
    ''' </summary>
    Dim TotalLines As Integer = 0
    ''' <summary>
    ''' Zero-based page being printed; PrintPage advances it between page events and resets it to 0
    ''' after the last page, so the next preview or print starts at page one again.
    ''' </summary>
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    ''' <summary>
    ''' Data rows per printed page.
    ''' </summary>
    Dim Lines As Integer = 50

    Private Sub fgift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds a zero-padded HH:mm:ss string, e.g. 9:05:03 gives "09:05:03". Together with
        ' LogDay it is captured only once here, so reports show the time the form opened, not the
        ' time they were printed.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        ' Only VNGiftStr is used by the code below.
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        '開啟或創造資料庫檔案
        Try
            ' If the connection fails, the form closes and loading stops before any query runs.
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch err As Exception
            MsgBox("無法連線到資料庫:" & err.Message)
            Me.Close()
            Exit Sub
        End Try

        ' ODBC markers are positional, so parameters must be added in the order logbrano then
        ' booth; the names passed to AddWithValue do not bind them. talking is compared against
        ' the text '0'.
        SQL = "Select * from fgift where talking>'0' and  logbrano=? and booth=? order by giftno"
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ' A Nothing branch or booth is sent as an empty string.
        ConnCom.Parameters.AddWithValue("logbrano", If(userlogin.Branch_NO, ""))
        ConnCom.Parameters.AddWithValue("booth", If(userlogin.Booth_No, ""))
        rs = ConnCom.ExecuteReader()
        Do While rs.Read
            Grid1.Rows.Add(rs("giftno"), rs("gift"), rs("untick"), rs("prestk"), rs("adjin"), rs("adjout"), rs("comeback"), rs("beuse"), rs("stock"), rs("talking"))    '新增一行
        Loop
        rs.Close()
        Conn.Close()
        ' Selects the first cell only when rows exist, because Rows(0) on an empty grid would
        ' throw.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim data1 As String

        ' An open connection means a load or search is still in progress, so the click is ignored.
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If

        ' A cancelled InputBox yields an empty string, so the pattern becomes "%" and every gift
        ' number for the branch and booth matches.
        data1 = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"), GLanguage.GLang(userlogin.Area_Loca, "msgseek"))

        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch err As Exception
            MsgBox("無法連線到資料庫:" & err.Message)
            Me.Close()
            Exit Sub
        End Try

        ' When checked, the search keeps the load-time talking > '0' filter; otherwise rows of
        ' every talking value are listed.
        If stockok.Checked = True Then
            SQL = "Select * from fgift where giftno like ? and  logbrano=? and booth=? and talking>'0' order by giftno"
        Else
            SQL = "Select * from fgift where giftno like ? and  logbrano=? and booth=? order by giftno"
        End If

        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ' Prefix match, e.g. input "A1" gives "A1%". This value must come first to fill the first
        ' marker.
        ConnCom.Parameters.AddWithValue("giftno", data1 & "%")
        ConnCom.Parameters.AddWithValue("logbrano", If(userlogin.Branch_NO, ""))
        ConnCom.Parameters.AddWithValue("booth", If(userlogin.Booth_No, ""))
        Try
            rs = ConnCom.ExecuteReader()
            Do While rs.Read
                Grid1.Rows.Add(rs("giftno"), rs("gift"), rs("untick"), rs("prestk"), rs("adjin"), rs("adjout"), rs("comeback"), rs("beuse"), rs("stock"), rs("talking"))    '新增一行
            Loop
            rs.Close()
        Finally
            ' Closing here even when the reader fails keeps the State check at the top from
            ' blocking later searches.
            Conn.Close()
        End Try
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Resets the counters so a second print does not append to the previous buffer.
        Count = 0
        RowList = 0
        TotalLines = 0

        For I As Integer = 0 To Grid1.Rows.Count - 1

            ' Cells 0 to 9 follow the column order used in Grid1.Rows.Add, so buffer column n
            ' holds the nth query field.
            PTdata(TotalLines, 0) = Grid1.Rows(I).Cells(0).Value
            PTdata(TotalLines, 1) = Grid1.Rows(I).Cells(1).Value
            PTdata(TotalLines, 2) = Grid1.Rows(I).Cells(2).Value
            PTdata(TotalLines, 3) = Grid1.Rows(I).Cells(3).Value
            PTdata(TotalLines, 4) = Grid1.Rows(I).Cells(4).Value
            PTdata(TotalLines, 5) = Grid1.Rows(I).Cells(5).Value
            PTdata(TotalLines, 6) = Grid1.Rows(I).Cells(6).Value
            PTdata(TotalLines, 7) = Grid1.Rows(I).Cells(7).Value
            PTdata(TotalLines, 8) = Grid1.Rows(I).Cells(8).Value
            PTdata(TotalLines, 9) = Grid1.Rows(I).Cells(9).Value
            TotalLines = TotalLines + 1
        Next I
        ' Yes opens the preview; No shows the print dialog and prints only if it returns OK.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
    End Sub

    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim printFont As System.Drawing.Font = New System.Drawing.Font("新細明體", 10)
        Dim printFont2 As System.Drawing.Font = New System.Drawing.Font("新細明體", 14)
        Dim g As System.Drawing.Graphics = e.Graphics

        ' First buffer index of this page, e.g. Page 2 covers rows 100 to 149.
        Count = Page * Lines
        RowList = 0

        For I As Integer = Count To Count + Lines - 1
            ' The header is drawn on the first pass only: title, date and page line, a blank line,
            ' column headings, then rules. Data therefore starts at RowList 5, which is y = 100.
            If RowList = 0 Then
                g.DrawString("(" & Me.Text & ")", printFont, System.Drawing.Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 1
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & LogDay & " " & LogTime, printFont, System.Drawing.Brushes.Black, 0, 20 * RowList)
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, printFont, System.Drawing.Brushes.Black, 700, 20 * RowList)
                RowList = RowList + 2
                ' Column3, which is buffer column 2, is neither headed nor printed.
                g.DrawString(GLanguage.GWord(Column1.HeaderText, 1, 9), printFont, System.Drawing.Brushes.Black, 0, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column2.HeaderText, 1, 9), printFont, System.Drawing.Brushes.Black, 80, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column4.HeaderText, 1, 20), printFont, System.Drawing.Brushes.Black, 270, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column5.HeaderText, 1, 9), printFont, System.Drawing.Brushes.Black, 350, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column6.HeaderText, 1, 11), printFont, System.Drawing.Brushes.Black, 430, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column7.HeaderText, 1, 11), printFont, System.Drawing.Brushes.Black, 510, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column8.HeaderText, 1, 11), printFont, System.Drawing.Brushes.Black, 590, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column9.HeaderText, 1, 11), printFont, System.Drawing.Brushes.Black, 670, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column10.HeaderText, 1, 11), printFont, System.Drawing.Brushes.Black, 750, 20 * RowList)
                RowList = RowList + 1
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 0, 20 * RowList)
                g.DrawString("========================", printFont, System.Drawing.Brushes.Black, 80, 20 * RowList)
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 270, 20 * RowList)
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 350, 20 * RowList)
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 430, 20 * RowList)
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 510, 20 * RowList)
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 590, 20 * RowList)
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 670, 20 * RowList)
                g.DrawString("========", printFont, System.Drawing.Brushes.Black, 750, 20 * RowList)
                RowList = RowList + 1
            End If
            ' Checked after the header, so an empty buffer still prints one page with headings
            ' only.
            If I >= TotalLines Then Exit For
            g.DrawString(PTdata(I, 0), printFont, System.Drawing.Brushes.Black, 0, 20 * RowList)
            g.DrawString(PTdata(I, 1), printFont, System.Drawing.Brushes.Black, 80, 20 * RowList)
            ' Roughly right-aligns numbers by shifting 4 units per character shorter than 13. For
            ' example, "25" gives 270 + 11 * 4 = 314, and text longer than 13 characters shifts
            ' left instead.
            g.DrawString(PTdata(I, 3), printFont, System.Drawing.Brushes.Black, 270 + (13 - Len(Trim(PTdata(I, 3)))) * 4, 20 * RowList)
            g.DrawString(PTdata(I, 4), printFont, System.Drawing.Brushes.Black, 350 + (13 - Len(Trim(PTdata(I, 4)))) * 4, 20 * RowList)
            g.DrawString(PTdata(I, 5), printFont, System.Drawing.Brushes.Black, 430 + (13 - Len(Trim(PTdata(I, 5)))) * 4, 20 * RowList)
            g.DrawString(PTdata(I, 6), printFont, System.Drawing.Brushes.Black, 510 + (13 - Len(Trim(PTdata(I, 6)))) * 4, 20 * RowList)
            g.DrawString(PTdata(I, 7), printFont, System.Drawing.Brushes.Black, 590 + (13 - Len(Trim(PTdata(I, 7)))) * 4, 20 * RowList)
            g.DrawString(PTdata(I, 8), printFont, System.Drawing.Brushes.Black, 670 + (13 - Len(Trim(PTdata(I, 8)))) * 4, 20 * RowList)
            g.DrawString(PTdata(I, 9), printFont, System.Drawing.Brushes.Black, 750 + (13 - Len(Trim(PTdata(I, 9)))) * 4, 20 * RowList)

            RowList = RowList + 1
        Next I

        ' For example, with TotalLines 120: page 0 (0 + 50 < 120) and page 1 (50 + 50 < 120)
        ' request more pages, while page 2 (100 + 50 is not less than 120) ends the job and resets
        ' Page, giving three pages.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            e.HasMorePages = False
            Page = 0
        End If
        printFont.Dispose()
        printFont2.Dispose()

    End Sub

End Class
