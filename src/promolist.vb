' Lists and prints member promotion records from the mempromo table for a chosen date range. The
' load handler fills the grid with today's records, and Button1 re-queries using the typed dates,
' storing the range in bYYMMDD and eYYMMDD. Button2 reruns that stored range, sorted by promotion
' number, into the PTdata buffer and then hands off to the print document. The PrintPage handler
' draws the buffer page by page, with a subtotal for each promotion. Paging state (Page, Count,
' Lines, TotalLines) and the running totals live in form fields, so they survive between
' successive PrintPage calls.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Public Class promolist
    Private RF_ST As Boolean
    Private ViPIDSTR As String
    Private DataChecksum As Double
    Private SelKind As Integer
    Private ResData As String
    Private newViPIDSTR As String
    Private newViPIDSTR2 As String
    Private sReaderList As String
    Private ReaderCount As Integer
    Private sReaderGroup As String
    Private RFcbReader As String
    Private codeB As String
    Private vbQUITE As Boolean
    Private Result As MsgBoxResult

    Private UserID As String

    Private LogTime As String
    Private LogDay As String
    Private Mach_no As String
    Private Mach_ser As String
    Private Coin_NO As String
    Private OpertorKind As String
    Private SQL As String
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader

    Private WinGiftStr As String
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
    Private MDBConn As New OleDbConnection
    Private MDBCom As OleDbCommand
    Private Mrs As OleDbDataReader

    Private MISConn As New Odbc.OdbcConnection
    Private MISConnCom As Odbc.OdbcCommand
    Private MIsStr As String
    '印表機段---------------------------------------------------------
    Dim Promono As String
    ''' <summary>
    ''' These hold the running subtotal of the current promotion group: Amount counts records and
    ''' the others sum quantities. They are fields because one group can continue across pages.
    ''' </summary>
    Dim Amount As Long
    Dim Tickqty As Long
    Dim Coinqty As Long
    Dim Giftqty As Long
    Dim Poinqty As Long
    '加入語系參數----------------------------------------------------------------
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    Dim IsueLogDay As String
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim RowList As Integer
    Dim All_Mach As String
    Dim Mach_N As String
    Dim Mach_X As String



    ''' <summary>
    ''' Print buffer filled by Button2_Click and read by sPrintDoc_PrintPage, with one row per
    ''' record. Columns 0 to 8 hold vtime, promono, promoname, memberno, ticketqty, pointqty,
    ''' coinqty, giftqty and user; the declared bounds allow 100001 rows of 21 columns.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' TotalLines is the number of buffered rows, Page is the zero-based page being drawn, Count is
    ''' the buffer index of that page's first record, and Lines is the number of records per page.
    ''' </summary>
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50



    Private Sub promolist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Timestamp for the printed header, zero-padded per part, so 9:05:03 becomes 09:05:03, and
        ' LogDay is yyyy-MM-dd. Both are fixed when the form loads, not when printing.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        'vip 卡片資料庫開啟 
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        ' This connection is closed and replaced at the query below.
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()

        '起始日期預設
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        '結束日期預設
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' The initial range covers today only. Both bounds are built from the begin-date boxes,
        ' which at this point hold the same date as the end-date boxes.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " " & "00:00:00"

        eYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " " & "24:00:00"

        ''新增查詢執行段---------------------------------------


        PConn.Close()
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        SQL = "Select * from mempromo where vtime between '" & bYYMMDD & "' and '" & eYYMMDD & "' order by vtime"
        Grid1.Rows.Clear()

        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        rs = pConnCom.ExecuteReader

        Do While rs.Read
            ' Values go into grid columns in the order listed, so the grid's column order must
            ' match this call.
            Grid1.Rows.Add(rs("vtime"), rs("promono"), rs("promoname"), rs("memberno"), rs("ticketqty"), rs("pointqty"), rs("coinqty"), rs("giftqty"), rs("user"), rs("cardno"), rs("storeno"))
        Loop
        rs.Close()
        PConn.Close()
        ' Sorting column 0 (vtime) descending puts the newest record first. The first row is then
        ' selected so the grid opens on it.
        If Not Grid1.Rows.Count = 0 Then Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
        ''新增查詢執行段---------------------------------------

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Val turns the typed year into a number, so a non-numeric or empty year becomes 0.
        byy.Text = Trim(Str(Val(byy.Text)))
        ' Right("00" & x, 2) pads a single digit and keeps the last two characters, so "3" becomes
        ' "03" and "123" becomes "23". The normalized values are written back to the text boxes.
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " " & "00:00:00"

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        ' The end bound is written as 24:00:00 of the end day so the range reaches to the end of
        ' that day.
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " " & "24:00:00"

        ''新增查詢執行段---------------------------------------


        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        ' ODBC uses positional ? markers, so parameters bind in the order they are added and the @
        ' names play no part in matching.
        SQL = "Select * from mempromo where vtime between ? and ? order by vtime"
        Grid1.Rows.Clear()

        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = pConnCom.ExecuteReader

        Do While rs.Read
            Grid1.Rows.Add(rs("vtime"), rs("promono"), rs("promoname"), rs("memberno"), rs("ticketqty"), rs("pointqty"), rs("coinqty"), rs("giftqty"), rs("user"), rs("cardno"), rs("storeno"))
        Loop
        rs.Close()
        PConn.Close()
        If Not Grid1.Rows.Count = 0 Then Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
        ''新增查詢執行段---------------------------------------
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim tmpDetLine As Integer
        ' Returns without doing anything while PConn is still open; every query path in this class
        ' closes it after reading.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If


        '宣告
        Amount = 0
        Tickqty = 0
        Coinqty = 0
        Giftqty = 0
        Poinqty = 0
        Promono = ""

        '明細段---------------------------------------
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        ' Uses the range stored by the last load or Button1 click, not whatever is currently typed
        ' in the date boxes. Ordering by promono keeps each promotion's records together, so
        ' PrintPage can subtotal on each change of promotion number.
        SQL = "Select * from mempromo where vtime between ? and ? order by promono,vtime"

        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = pConnCom.ExecuteReader

        tmpDetLine = 0
        TotalLines = 0
        Page = 0
        Count = 0

        ' PrintPage steps through PTdata in blocks of this many records, replacing the field's
        ' default of 50.
        Lines = 35

        Do While rs.Read
            PTdata(TotalLines, 0) = rs("vtime")
            PTdata(TotalLines, 1) = rs("promono")
            PTdata(TotalLines, 2) = rs("promoname")
            PTdata(TotalLines, 3) = rs("memberno")
            PTdata(TotalLines, 4) = rs("ticketqty")
            PTdata(TotalLines, 5) = rs("pointqty")
            PTdata(TotalLines, 6) = rs("coinqty")
            PTdata(TotalLines, 7) = rs("giftqty")
            PTdata(TotalLines, 8) = rs("user")
            ' Promono is seeded from the first record only; PrintPage reseeds it again on page 0.
            If tmpDetLine = 0 Then
                Promono = rs("promono")
            End If
            tmpDetLine = 1
            TotalLines = TotalLines + 1
        Loop

        rs.Close()
        PConn.Close()

        '資料是否正確---------------------------------------


        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        ' Answering No prints directly through the printer dialog. Yes opens the preview, which
        ' raises PrintPage for each page itself.
        If Result = vbNo Then

            '直接列印的對話程式
            If sPrintDia.ShowDialog = DialogResult.OK Then
                sPrintDoc.Print()
            End If
            '印表機段---------------------------------------

        Else
            sPrintPre.ShowDialog()
        End If
    End Sub
    Private Sub sPrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        '列印資料
        Dim Print_Font As Font = New Font("新細明體", 12)
        Dim G As Graphics = e.Graphics

        ' Count is the first buffer index of this page; for example, the second page (Page = 1)
        ' with Lines = 35 starts at record 35.
        Count = Page * Lines
        ' On the first page the group totals are cleared and seeded with the first promotion
        ' number. This makes a preview followed by printing start each run from scratch.
        If Page = 0 Then
            Amount = 0
            Tickqty = 0
            Coinqty = 0
            Giftqty = 0
            Poinqty = 0
            Promono = PTdata(0, 1)
        End If

        ' RowList is the vertical line position on the page, and each line is drawn 20 units below
        ' the previous one.
        RowList = 0 '判斷行數
        Dim idx As Integer
        For idx = Count To Count + Lines - 1

            ' The header is drawn once per page, on the first pass of the loop. Afterwards RowList
            ' is 5, so the first detail line sits at y = 100.
            If RowList = 0 Then
                G.DrawString("(" + Text + ")", Print_Font, Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 1
                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & LogDay & " " & LogTime, Print_Font, Brushes.Black, 0, 20 * RowList)
                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, Print_Font, Brushes.Black, 700, 20 * RowList)
                RowList = RowList + 2
                G.DrawString(GLanguage.GWord(Column1.HeaderText, 1, 8), Print_Font, Brushes.Black, 0, 20 * RowList)
                G.DrawString(GLanguage.GWord(Column3.HeaderText, 1, 25), Print_Font, Brushes.Black, 150, 20 * RowList)
                G.DrawString(GLanguage.GWord(Column4.HeaderText, 1, 8), Print_Font, Brushes.Black, 330, 20 * RowList) '會員代碼 
                G.DrawString(GLanguage.GWord(Column5.HeaderText, 1, 8), Print_Font, Brushes.Black, 410, 20 * RowList) '彩票張數
                G.DrawString(GLanguage.GWord(Column6.HeaderText, 1, 8), Print_Font, Brushes.Black, 490, 20 * RowList) '回饋點數 
                G.DrawString(GLanguage.GWord(Column7.HeaderText, 1, 8), Print_Font, Brushes.Black, 570, 20 * RowList) '代幣枚數
                G.DrawString(GLanguage.GWord(Column8.HeaderText, 1, 8), Print_Font, Brushes.Black, 650, 20 * RowList)   '其他
                G.DrawString(GLanguage.GWord(Column10.HeaderText, 1, 8), Print_Font, Brushes.Black, 730, 20 * RowList)
                RowList = RowList + 1
                G.DrawString("===============", Print_Font, Brushes.Black, 0, 20 * RowList)
                G.DrawString("==================", Print_Font, Brushes.Black, 150, 20 * RowList)
                G.DrawString("========", Print_Font, Brushes.Black, 330, 20 * RowList) '會員代碼
                G.DrawString("========", Print_Font, Brushes.Black, 410, 20 * RowList) '彩票張數
                G.DrawString("========", Print_Font, Brushes.Black, 490, 20 * RowList) '回饋點數 
                G.DrawString("========", Print_Font, Brushes.Black, 570, 20 * RowList) '代幣枚數
                G.DrawString("========", Print_Font, Brushes.Black, 650, 20 * RowList) '其他      
                G.DrawString("========", Print_Font, Brushes.Black, 730, 20 * RowList)
                RowList = RowList + 1

            End If
            ' A range with no rows prints the header and zero totals only.
            If idx >= TotalLines Then Exit For


            ' Records sharing the current promotion number add to its totals, and Val turns each
            ' stored quantity string into a number.
            If Promono = PTdata(idx, 1) Then '相同
                Amount = Amount + 1
                Tickqty = Tickqty + Val(PTdata(idx, 4))
                Coinqty = Coinqty + Val(PTdata(idx, 6))
                Poinqty = Poinqty + Val(PTdata(idx, 5))
                Giftqty = Giftqty + Val(PTdata(idx, 7))


            Else

                ' A new promotion number closes the previous group. Its subtotal block takes three
                ' printed lines before the new group's first record, and the totals restart from
                ' this record. These lines are not counted in Lines, which counts records only.
                G.DrawString("======================================================================================================", Print_Font, Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1
                G.DrawString("總人次:" & Amount, Print_Font, Brushes.Black, 200, 20 * RowList)
                ' Totals are right-aligned by shifting 6 units per digit short of 10. For example,
                ' 250 is drawn at 410 + (10 - 3) * 6 = 452.
                G.DrawString(Tickqty, Print_Font, Brushes.Black, 410 + ((10 - Len(Trim(Tickqty))) * 6), 20 * RowList)
                G.DrawString(Poinqty, Print_Font, Brushes.Black, 490 + ((10 - Len(Trim(Poinqty))) * 6), 20 * RowList)
                G.DrawString(Coinqty, Print_Font, Brushes.Black, 570 + ((10 - Len(Trim(Coinqty))) * 6), 20 * RowList)
                G.DrawString(Giftqty, Print_Font, Brushes.Black, 650 + ((10 - Len(Trim(Giftqty))) * 6), 20 * RowList)
                RowList = RowList + 1
                G.DrawString("======================================================================================================", Print_Font, Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1

                Promono = PTdata(idx, 1)
                Amount = 1
                Tickqty = Val(PTdata(idx, 4))
                Coinqty = Val(PTdata(idx, 6))
                Poinqty = Val(PTdata(idx, 5))
                Giftqty = Val(PTdata(idx, 7))
            End If

            G.DrawString(PTdata(idx, 0), Print_Font, Brushes.Black, 0, 20 * RowList)
            G.DrawString(PTdata(idx, 1), Print_Font, Brushes.Black, 150, 20 * RowList)
            ' Only the first 8 characters of the promotion name are printed.
            G.DrawString(Mid(PTdata(idx, 2), 1, 8), Print_Font, Brushes.Black, 200, 20 * RowList)
            ' Detail values use the same shift with a width of 11, so a ticket count of 12 draws
            ' at 410 + 9 * 6 = 464.
            G.DrawString(PTdata(idx, 3), Print_Font, Brushes.Black, 330 + ((11 - Len(Trim(PTdata(idx, 3)))) * 6), 20 * RowList) '會員代碼
            G.DrawString(PTdata(idx, 4), Print_Font, Brushes.Black, 410 + ((11 - Len(Trim(PTdata(idx, 4)))) * 6), 20 * RowList) '彩票張數
            G.DrawString(PTdata(idx, 5), Print_Font, Brushes.Black, 490 + ((11 - Len(Trim(PTdata(idx, 5)))) * 6), 20 * RowList) '回饋點數 
            G.DrawString(PTdata(idx, 6), Print_Font, Brushes.Black, 570 + ((11 - Len(Trim(PTdata(idx, 6)))) * 6), 20 * RowList) '代幣枚數
            G.DrawString(PTdata(idx, 7), Print_Font, Brushes.Black, 650 + ((11 - Len(Trim(PTdata(idx, 7)))) * 6), 20 * RowList)   '其他
            G.DrawString(PTdata(idx, 8), Print_Font, Brushes.Black, 730, 20 * RowList)
            RowList = RowList + 1

            ' Stops right after the last buffered record, even if the page has room left.
            If idx + 1 >= TotalLines Then
                Exit For
            End If
        Next


        ' More records remain after this page, so the handler requests another page and advances
        ' Page. The group totals carry over in the fields.
        If Count + Lines < TotalLines Then
            G.DrawString(FillChar(150, "-"), Print_Font, Brushes.Black, 0, 20 * RowList)
            e.HasMorePages = True
            Page = Page + 1
        Else
            ' On the last page, the final group's subtotal is printed here, since no later change
            ' of promotion number triggers it. The signature labels follow.
            If Not RowList = Lines Then
                G.DrawString(FillChar(150, "-"), Print_Font, Brushes.Black, 0, 20 * RowList)

            End If
            RowList = RowList + 1
            G.DrawString("總人次:" & Amount, Print_Font, Brushes.Black, 200, 20 * RowList)
            G.DrawString(Tickqty, Print_Font, Brushes.Black, 410 + ((10 - Len(Trim(Tickqty))) * 6), 20 * RowList)
            G.DrawString(Poinqty, Print_Font, Brushes.Black, 490 + ((10 - Len(Trim(Poinqty))) * 6), 20 * RowList)
            G.DrawString(Coinqty, Print_Font, Brushes.Black, 570 + ((10 - Len(Trim(Coinqty))) * 6), 20 * RowList)
            G.DrawString(Giftqty, Print_Font, Brushes.Black, 650 + ((10 - Len(Trim(Giftqty))) * 6), 20 * RowList)
            RowList = RowList + 2
            G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgmaster") + "                                           " + GLanguage.GLang(userlogin.Area_Loca, "msgacount") + "                                               " + GLanguage.GLang(userlogin.Area_Loca, "msgmaker"), Print_Font, Brushes.Black, 120, 20 * RowList)
            e.HasMorePages = False
            ' Resetting Page lets the same document be rendered again, for example printing after
            ' a preview.
            Page = 0
        End If
        ' A new font is created on every page, so each one is released once that page is drawn.
        Print_Font.Dispose()

    End Sub

    Private Sub sPrintPre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sPrintPre.Load

    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

End Class
