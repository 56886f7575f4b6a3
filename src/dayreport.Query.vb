' Builds an accounting report over a date range from an ODBC database when Button1 is clicked,
' using begin and end year, month and day boxes on the form. The handler turns those boxes into
' two year-month-day strings and then runs nine report queries in a fixed order. Each query fills
' one of Grid1 to Grid9 and keeps a running total in its own text box. Machine rows with a blank
' machine number are filled in from machcurr by mach_no over the same open connection. The shared
' pConn field acts as a busy flag, so a click while it is open returns at once, and Button3 stays
' disabled until every section has finished.
Imports System.Data
Imports System.Data.Odbc

Partial Public Class dayreport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each section opens pConn, reads one result set into its grid and total, and closes pConn
    ''' before the next section starts. If any step throws, the Finally block closes the connection
    ''' and the exception leaves the handler, so the lines after End Try never run.
    ''' </summary>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' DoEvents inside the read loops lets the form handle clicks while a report is running. A
        ' second click during that time finds the connection open and returns here instead of
        ' starting a second run.
        If pConn.State = ConnectionState.Open Then Exit Sub
        ' Str turns the typed year into a number and back, and Trim drops the sign space Str adds.
        ' A typed "0113" becomes "113". Text that is not a number becomes 0.
        byy.Text = Trim(Str(Val(byy.Text)))
        ' Keeps the last two characters of "00" plus the trimmed text. So "3" gives "03", "12"
        ' stays "12", an empty box gives "00" and "123" gives "23".
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        ' The end year, month and day follow the same rules as the begin fields above.
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        ' These two strings are the range bounds for every query below. Comparing them as text
        ' also decides whether the report covers one day or several.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        ' Button3 is enabled again only on a run that finishes; a run that throws leaves it
        ' disabled.
        Button3.Enabled = False
        '******會計日報表*******************************
        '1.列出各機台(單一日期時)(多日期時)--寶投量
        rticket.Text = 0
        ' All nine grids are emptied before any query runs, so a run that fails partway shows only
        ' the sections it reached.
        Grid1.Rows.Clear()
        Grid2.Rows.Clear()
        Grid3.Rows.Clear()
        Grid4.Rows.Clear()
        Grid5.Rows.Clear()
        Grid6.Rows.Clear()
        Grid7.Rows.Clear()
        Grid8.Rows.Clear()
        Grid9.Rows.Clear()
        Try
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        If bYYMMDD = eYYMMDD Then
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,machno,machine,machser from realticket where vdate>=? and vdate<=?  group by vdate,mach_no,mark"
        Else
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,machno,machine,machser from realticket where vdate>=? and vdate<=?  group by mach_no,mark"
        End If
        SQL = "select vdate,mach_no,sum(qty) tqty,mark,machno,machine,machser from realticket where vdate>=? and vdate<=?  group by mach_no,mark"
        ' OdbcCommand binds "?" markers by position, not by name. The begin bound must therefore
        ' be added before the end bound, and the names given here play no part.
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            ' Fields from the reader are copied into shared fields, so the lookup below can
            ' replace them without touching the outer row.
            machno = Pcrs("machno")
            machine = Pcrs("machine")
            machser = Pcrs("machser")
            ' A blank machine number triggers a lookup in machcurr by mach_no. If machcurr has no
            ' such row, machno stays blank and machine and machser keep the values from the
            ' aggregate row.
            If machno = "" Then
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                ' This second reader runs on pConn while Pcrs is still open on the same
                ' connection. It is closed before the outer loop moves on.
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    machno = rs("machno")
                    machine = rs("machine")
                    machser = rs("machser")
                End If
                rs.Close()
            End If
            ' Lets the form repaint and handle events between rows, which is also why the guard at
            ' the top of the handler is needed.
            System.Windows.Forms.Application.DoEvents()
            ' The text box holds the running sum, which Val reads back on each row. Starting from
            ' 0, rows of 5 and 7 show "5" and then "12".
            rticket.Text = Val(rticket.Text) + Pcrs("tqty")
            ' A multi-day row sums over several dates, so its date cell is left blank. A
            ' single-day row shows its vdate.
            If bYYMMDD <> eYYMMDD Then
                Grid1.Rows.Add("", machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
            Else
                Grid1.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
            End If
        End While
        Pcrs.Close()
        pConn.Close()
        '1.列出各機台(單一日期時)(多日期時)--寶投幣
        rcoins.Text = 0
        Grid2.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' For a single day, the grouping includes vdate, giving one row per date, machine and
        ' mark. For a range, quantities are summed across all dates per machine and mark.
        If bYYMMDD = eYYMMDD Then
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,machno,machine,machser from realcoins where vdate>=? and vdate<=?  group by vdate,mach_no,mark"
        Else
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,machno,machine,machser from realcoins where vdate>=? and vdate<=?  group by mach_no,mark"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = Pcrs("machno")
            machine = Pcrs("machine")
            machser = Pcrs("machser")
            If machno = "" Then
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    machno = rs("machno")
                    machine = rs("machine")
                    machser = rs("machser")
                End If
                rs.Close()
            End If
            System.Windows.Forms.Application.DoEvents()
            rcoins.Text = Val(rcoins.Text) + Pcrs("tqty")
            If bYYMMDD <> eYYMMDD Then
                Grid2.Rows.Add("", machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
            Else
                Grid2.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
            End If
        End While
        Pcrs.Close()
        pConn.Close()
        '2.列出各機台(單一日期時)(多日期時)--卡寶投量
        eticket.Text = 0
        Grid3.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        If bYYMMDD = eYYMMDD Then
            ' Card rows also group by card_no, so one machine can appear once for each card used
            ' on it.
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no,machno,machine,machser from eleticket where vdate>=? and vdate<=?  group by vdate,card_no,mach_no,mark"
        Else
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no,machno,machine,machser from eleticket where vdate>=? and vdate<=?  group by card_no,mach_no,mark"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = Pcrs("machno")
            machine = Pcrs("machine")
            machser = Pcrs("machser")
            If machno = "" Then
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    machno = rs("machno")
                    machine = rs("machine")
                    machser = rs("machser")
                End If
                rs.Close()
            End If
            System.Windows.Forms.Application.DoEvents()
            eticket.Text = Val(eticket.Text) + Pcrs("tqty")
            If bYYMMDD <> eYYMMDD Then
                ' This grid has a card_no column before mach_no, unlike Grid1 and Grid2.
                Grid3.Rows.Add("", machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            Else
                Grid3.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            End If
        End While
        Pcrs.Close()
        pConn.Close()
        '2.列出各機台(單一日期時)(多日期時)--卡寶投幣
        ecoins.Text = 0
        Grid4.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        If bYYMMDD = eYYMMDD Then
            ' lastbonus is summed separately as tbonus alongside the quantity.
            SQL = "select vdate,mach_no,sum(qty) tqty,sum(lastbonus) tbonus,mark,card_no,machno,machine,machser from elecoins where vdate>=? and vdate<=?  group by vdate,card_no,mach_no,mark"
        Else
            SQL = "select vdate,mach_no,sum(qty) tqty,sum(lastbonus) tbonus,mark,card_no,machno,machine,machser from elecoins where vdate>=? and vdate<=?  group by card_no,mach_no,mark"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = Pcrs("machno")
            machine = Pcrs("machine")
            machser = Pcrs("machser")
            If machno = "" Then
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    machno = rs("machno")
                    machine = rs("machine")
                    machser = rs("machser")
                End If
                rs.Close()
            End If
            System.Windows.Forms.Application.DoEvents()
            ' The total adds both sums. A row with tqty 100 and tbonus 20 raises ecoins by 120,
            ' while the grid shows 100 and 20 in separate columns.
            ecoins.Text = Val(ecoins.Text) + Pcrs("tqty") + Pcrs("tbonus")
            If bYYMMDD <> eYYMMDD Then
                Grid4.Rows.Add("", machno, machser, machine, Pcrs("tqty"), Pcrs("tbonus"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            Else
                Grid4.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("tbonus"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            End If
        End While
        Pcrs.Close()
        pConn.Close()
        '3.列出各機台(單一日期時)(多日期時)--電腦盤代幣
        sticket.Text = 0
        Grid5.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        If bYYMMDD = eYYMMDD Then
            ' Grouped the same way as the card sections, by card, machine and mark, with vdate
            ' added for a single day.
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no,machno,machine,machser from saveticket where vdate>=? and vdate<=?  group by vdate,card_no,mach_no,mark"
        Else
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no,machno,machine,machser from saveticket where vdate>=? and vdate<=?  group by card_no,mach_no,mark"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = Pcrs("machno")
            machine = Pcrs("machine")
            machser = Pcrs("machser")
            If machno = "" Then
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    machno = rs("machno")
                    machine = rs("machine")
                    machser = rs("machser")
                End If
                rs.Close()
            End If
            System.Windows.Forms.Application.DoEvents()
            sticket.Text = Val(sticket.Text) + Pcrs("tqty")
            If bYYMMDD <> eYYMMDD Then
                Grid5.Rows.Add("", machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            Else
                Grid5.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            End If
        End While
        Pcrs.Close()
        pConn.Close()
        '3.列出各機台(單一日期時)(多日期時)--電腦盤幣
        scoins.Text = 0
        Grid6.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        If bYYMMDD = eYYMMDD Then
            ' Same grouping and row layout as the saveticket section, writing into Grid6 and
            ' scoins.
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no,machno,machine,machser from savecoins where vdate>=? and vdate<=?  group by vdate,card_no,mach_no,mark"
        Else
            SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no,machno,machine,machser from savecoins where vdate>=? and vdate<=?  group by card_no,mach_no,mark"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = Pcrs("machno")
            machine = Pcrs("machine")
            machser = Pcrs("machser")
            If machno = "" Then
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    machno = rs("machno")
                    machine = rs("machine")
                    machser = rs("machser")
                End If
                rs.Close()
            End If
            System.Windows.Forms.Application.DoEvents()
            scoins.Text = Val(scoins.Text) + Pcrs("tqty")
            If bYYMMDD <> eYYMMDD Then
                Grid6.Rows.Add("", machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            Else
                Grid6.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
            End If
        End While
        Pcrs.Close()
        pConn.Close()
        '4.列出各機台(單一日期時)(多日期時)--售出
        sale.Text = 0
        Grid7.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        If bYYMMDD = eYYMMDD Then
            ' Both branches run the same statement, so for any range every transaction row is
            ' listed in time order rather than grouped.
            SQL = "select * from refillcoins where vtime>=? and vtime<=?  order by vtime"
        Else
            SQL = "select * from refillcoins where vtime>=? and vtime<=?  order by vtime"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@btime", bYYMMDD & " 00:00:00")
        ' The end bound pairs the end date with 24:00:00, which is later than any time of day on
        ' that date, so the whole end day falls inside the range.
        pConnCom.Parameters.AddWithValue("@etime", eYYMMDD & " 24:00:00")
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            UseBan = ""
            ' Turns the kind code into the label shown in the grid. A code not listed here leaves
            ' the label blank.
            Select Case Pcrs("kindno")
                Case "R"
                    UseBan = "儲值"
                    ' A ban value of "*" only changes the label to the voided form.
                    If Pcrs("ban") = "*" Then UseBan = "儲值(已作廢)"
                Case "O"
                    UseBan = "提幣"
                Case "P"
                    UseBan = "ATM提幣"
                Case "B"
                    UseBan = "ATM儲值"
                    If Pcrs("ban") = "*" Then UseBan = "ATM儲值(已作廢)"
                Case "I"
                    UseBan = "回收代幣"
                Case "U"
                    UseBan = "公關招待"
            End Select
            System.Windows.Forms.Application.DoEvents()
            ' Only kinds R and B add to the sale total. The test looks only at kindno, so rows
            ' marked "*" are counted too.
            If Pcrs("kindno") = "R" Or Pcrs("kindno") = "B" Then sale.Text = Val(sale.Text) + Pcrs("money")
            ' Columns are time, label, promotion, card, member, money, credit and bonus; the
            ' styling below relies on this order.
            Grid7.Rows.Add(Pcrs("vtime"), UseBan, Pcrs("promoname"), Pcrs("card_no"), Pcrs("member_no"),
             Pcrs("money"), Pcrs("credit"), Pcrs("bonus"))
            Select Case Pcrs("kindno")
                Case "R"
                    UseBan = "儲值"
                    If Pcrs("ban") = "*" Then UseBan = "儲值(已作廢)"
                    ' Rows.Add appends, so Rows.Count - 1 is the row just added. The label column
                    ' (1) and money column (5) get DColor, marking exactly the rows that feed the
                    ' sale total.
                    Grid7.Item(1, Grid7.Rows.Count - 1).Style = DColor
                    Grid7.Item(5, Grid7.Rows.Count - 1).Style = DColor
                Case "O"
                    UseBan = "提幣"
                Case "P"
                    UseBan = "ATM提幣"
                Case "B"
                    UseBan = "ATM儲值"
                    If Pcrs("ban") = "*" Then UseBan = "ATM儲值(已作廢)"
                    Grid7.Item(1, Grid7.Rows.Count - 1).Style = DColor
                    Grid7.Item(5, Grid7.Rows.Count - 1).Style = DColor
                Case "I"
                    UseBan = "回收代幣"
                Case "U"
                    UseBan = "公關招待"
            End Select
        End While
        Pcrs.Close()
        pConn.Close()
        '5.列出各機台(單一日期時)(多日期時)--幣
        token.Text = 0
        Grid8.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        If bYYMMDD = eYYMMDD Then
            SQL = "select * from tradecoins where vtime>=? and vtime<=?  order by vtime"
        Else
            SQL = "select * from tradecoins where vtime>=? and vtime<=?  order by vtime"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@btime", bYYMMDD & " 00:00:00")
        pConnCom.Parameters.AddWithValue("@etime", eYYMMDD & " 24:00:00")
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            UseBan = ""
            UseBan = ""
            Select Case Pcrs("kindno")
                Case "V"
                    UseBan = "過卡買幣"
                Case "C"
                    UseBan = "無卡買幣"
                Case "D"
                    UseBan = "ATM買幣"
                Case "E"
                    UseBan = "ATM清幣"
                Case "A"
                    UseBan = "補幣"
                Case "F"
                    UseBan = "ATM補幣"
            End Select
            System.Windows.Forms.Application.DoEvents()
            ' Unlike the sale total, every row's money is added here whatever its kind. Only kinds
            ' V, C and D get highlighted below.
            token.Text = Val(token.Text) + Pcrs("money")
            Grid8.Rows.Add(Pcrs("vtime"), UseBan, Pcrs("promoname"), Pcrs("card_no"), Pcrs("member_no"),
             Pcrs("money"), Pcrs("credit"), Pcrs("bonus"))
            Select Case Pcrs("kindno")
                Case "V"
                    UseBan = "過卡買幣"
                    Grid8.Item(1, Grid8.Rows.Count - 1).Style = DColor
                    Grid8.Item(5, Grid8.Rows.Count - 1).Style = DColor
                Case "C"
                    UseBan = "無卡買幣"
                    Grid8.Item(1, Grid8.Rows.Count - 1).Style = DColor
                    Grid8.Item(5, Grid8.Rows.Count - 1).Style = DColor
                Case "D"
                    UseBan = "ATM買幣"
                    Grid8.Item(1, Grid8.Rows.Count - 1).Style = DColor
                    Grid8.Item(5, Grid8.Rows.Count - 1).Style = DColor
                Case "E"
                    UseBan = "ATM清幣"
                Case "A"
                    UseBan = "補幣"
                Case "F"
                    UseBan = "ATM補幣"
            End Select
        End While
        Pcrs.Close()
        pConn.Close()
        '6.列出各機台(單一日期時)(多日期時)
        realoutcoin.Text = 0
        Grid9.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' This grouping always includes vdate, so one machine gets a separate row for each date
        ' even over a range. The grid's date column is filled on every row.
        SQL = "select vdate,mach_no,sum(qty) tqty,mark from realoutcoin where vdate>=? and vdate<=?  group by vdate,mach_no,mark"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        Do While Pcrs.Read
            ' These are reset on each row because machine details always come from machcurr here.
            ' A machine missing there shows blank cells instead of the previous row's values.
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            rs.Close()
            System.Windows.Forms.Application.DoEvents()
            realoutcoin.Text = Val(realoutcoin.Text) + Pcrs("tqty")
            Grid9.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
        Loop
        Pcrs.Close()
        Finally
            ' Runs on success and on failure, closing whichever connection the last section
            ' opened.
            pConn.Close()
        End Try
        ' Reached only when all nine sections complete without an exception.
        Button3.Enabled = True
        Tabno = 8
    End Sub

End Class
