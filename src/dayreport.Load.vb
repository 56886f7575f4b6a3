' Fills a report form with activity for a date range that starts and ends on the current day when
' the form loads. The Load handler copies connection strings from userlogin and writes today's
' date into the begin and end date boxes. It then runs nine query sections in a fixed sequence,
' each on its own ODBC connection, filling Grid1 to Grid9 and a running total label for each.
' Per-machine sections look up each machine number in machcurr to add display columns. Button3
' stays disabled until every section has loaded.
Imports System.Data.Odbc
Imports System.Drawing.Printing

Partial Public Class dayreport
    Inherits System.Windows.Forms.Form

    Private Sub dayreport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds an HH:MM string from the current time. Str puts a leading space before positive
        ' numbers and Trim removes it. Prefixing "00" and taking the right two characters then
        ' zero-pads, so hour 9 goes " 9", "9", "009", "09".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
        ' The same padding produces a yyyy-mm-dd day string, so the 2nd of March gives yyyy-03-02;
        ' the year is not padded. Day is qualified with its module name so the VB date function is
        ' reached.
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' DColor is the cell style used later to highlight the label and money columns of selected
        ' rows in Grid7 and Grid8.
        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        cardno.Text = ""
        memData.Text = ""
        memData.Visible = False
        ' Connection strings come from the userlogin form; of these, only PCOINStr is used by the
        ' queries below.
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str

        ' The begin and end date boxes both start at today, so this first load covers a single
        ' day.
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' bYYMMDD and eYYMMDD are the range bounds shared by every query below, in the same
        ' yyyy-mm-dd shape as LogDay.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        ' Stays disabled while the grids load. It is re-enabled only after the Try block finishes
        ' without an exception, because the Try has no Catch.
        Button3.Enabled = False
        ' Each total label is reset to 0 before its section, so the Val accumulation in the loop
        ' starts from zero.
        rticket.Text = 0
        Grid1.Rows.Clear()
        Try
        ' Each section opens its own connection and closes it before the next one starts; the
        ' Finally block closes whatever is still open if a query throws.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select vdate,mach_no,sum(qty) tqty,mark from realticket where vdate>=? " & _
              "and vdate<=?  group by vdate,mach_no,mark"
        ' ODBC parameters are positional, so the begin date must be added before the end date to
        ' match the two ? markers. Rows come back summed per day, machine and mark.
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            ' Reset on each row so a mach_no with no machcurr match shows blank columns instead of
            ' the previous row's machine details.
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            ' Concatenating an empty string passes the machine number as a string parameter. The
            ' lookup runs on the same connection while the outer reader Pcrs is still open.
            pConnCom.Parameters.AddWithValue("?", Pcrs("mach_no") & "")
            ' Only the first matching machcurr row is read; any further matches are ignored.
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            ' The inner reader is closed on every iteration before the next lookup reuses rs.
            rs.Close()

            ' Lets the form repaint and handle input between rows during a long load.
            Application.DoEvents()
            ' Running total: Val reads the label back as a number, so groups of 30 and 45 leave
            ' 75.
            rticket.Text = Val(rticket.Text) + Pcrs("tqty")
            ' Grid1 columns: date, the three machcurr details, summed quantity, raw machine
            ' number, mark.
            Grid1.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
        End While
        Pcrs.Close()
        pConn.Close()
        ' Same pattern as the first section, here for realcoins into Grid2 and the rcoins total.
        rcoins.Text = 0
        Grid2.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select vdate,mach_no,sum(qty) tqty,mark from realcoins where vdate>=? " & _
              "and vdate<=?  group by vdate,mach_no,mark"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", Pcrs("mach_no") & "")
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            rs.Close()

            Application.DoEvents()
            rcoins.Text = Val(rcoins.Text) + Pcrs("tqty")
            Grid2.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
        End While
        Pcrs.Close()
        pConn.Close()
        eticket.Text = 0
        Grid3.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況  
        SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no from eleticket where vdate>=? " & _
              "and vdate<=?  group by vdate,card_no,mach_no,mark"
        ' Electronic ticket rows are also grouped by card number, so one machine can yield several
        ' rows per day, one per card. Grid3 gains a card_no column placed before mach_no.
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", Pcrs("mach_no") & "")
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            rs.Close()

            Application.DoEvents()
            eticket.Text = Val(eticket.Text) + Pcrs("tqty")
            Grid3.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
        End While
        Pcrs.Close()
        pConn.Close()
        ecoins.Text = 0
        Grid4.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select vdate,mach_no,sum(qty) tqty,sum(lastbonus) tbonus,mark,card_no from elecoins where vdate>=? " & _
              "and vdate<=?  group by vdate,card_no,mach_no,mark"
        ' elecoins also sums lastbonus per group as tbonus, which gets its own grid column.
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", Pcrs("mach_no") & "")
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            rs.Close()

            Application.DoEvents()
            ' The total counts quantity plus bonus: a group with tqty 100 and tbonus 10 adds 110,
            ' while the grid shows the two sums in separate columns.
            ecoins.Text = Val(ecoins.Text) + Pcrs("tqty") + Pcrs("tbonus")
            Grid4.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("tbonus"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
        End While
        Pcrs.Close()
        pConn.Close()
        ' The saveticket and savecoins sections below follow the same card-grouped layout as
        ' Grid3.
        sticket.Text = 0
        Grid5.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no from saveticket where vdate>=? " & _
              "and vdate<=?  group by vdate,card_no,mach_no,mark"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", Pcrs("mach_no") & "")
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            rs.Close()

            Application.DoEvents()
            sticket.Text = Val(sticket.Text) + Pcrs("tqty")
            Grid5.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
        End While
        Pcrs.Close()
        pConn.Close()
        scoins.Text = 0
        Grid6.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select vdate,mach_no,sum(qty) tqty,mark,card_no from savecoins where vdate>=? " & _
              "and vdate<=?  group by vdate,card_no,mach_no,mark"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", Pcrs("mach_no") & "")
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            rs.Close()

            Application.DoEvents()
            scoins.Text = Val(scoins.Text) + Pcrs("tqty")
            Grid6.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("card_no"), Pcrs("mach_no"), Pcrs("mark"))
        End While
        Pcrs.Close()
        pConn.Close()
        sale.Text = 0
        Grid7.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select * from refillcoins where vtime>=? " & _
              "and vtime<=?  order by vtime"
        ' refillcoins is filtered on vtime rather than vdate and returned row by row in time
        ' order, without grouping or machine lookup.
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD & " 00:00:00")
        ' Appending 00:00:00 and 24:00:00 to the date strings stretches the bounds over the whole
        ' begin and end days.
        pConnCom.Parameters.AddWithValue("?", eYYMMDD & " 24:00:00")
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            UseBan = ""
            ' Maps kindno codes to display labels; a code outside the listed ones leaves the label
            ' blank. For R and B, a ban value of * marks the entry as voided in the label.
            Select Case Pcrs("kindno")
                Case "R"
                    UseBan = "儲值"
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
                Case "S"
                    UseBan = "發附屬卡"
                Case "T"
                    UseBan = "回收附卡"
                Case "U"
                    UseBan = "公關招待"
            End Select
            Application.DoEvents()
            ' Only R and B rows add their money to sale. The ban flag changes only the label, so
            ' rows marked * are added as well.
            If Pcrs("kindno") = "R" Or Pcrs("kindno") = "B" Then sale.Text = Val(sale.Text) + Pcrs("money")
            Grid7.Rows.Add(Pcrs("vtime"), UseBan, Pcrs("promoname"), Pcrs("card_no"), Pcrs("member_no"), Pcrs("money"), Pcrs("credit"), Pcrs("bonus"))
            ' Runs after Rows.Add so the style lands on the grid's last row, index Rows.Count - 1.
            ' R and B rows get DColor on the label column 1 and the money column 5.
            Select Case Pcrs("kindno")
                Case "R"
                    UseBan = "儲值"
                    If Pcrs("ban") = "*" Then UseBan = "儲值(已作廢)"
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
                Case "S"
                    UseBan = "發附屬卡"
                Case "T"
                    UseBan = "回收附卡"
                Case "U"
                    UseBan = "公關招待"
            End Select
        End While
        Pcrs.Close()
        pConn.Close()
        token.Text = 0
        Grid8.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select * from tradecoins where vtime>=? " & _
              "and vtime<=?  order by vtime"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD & " 00:00:00")
        pConnCom.Parameters.AddWithValue("?", eYYMMDD & " 24:00:00")
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            UseBan = ""
            ' tradecoins uses its own set of kindno codes, mapped to labels the same way.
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
            Application.DoEvents()
            ' Unlike sale, token adds money for every row, whatever its kind.
            token.Text = Val(token.Text) + Pcrs("money")

            Grid8.Rows.Add(Pcrs("vtime"), UseBan, Pcrs("promoname"), Pcrs("card_no"), Pcrs("member_no"), Pcrs("money"), Pcrs("credit"), Pcrs("bonus"))

            ' V, C and D rows get the DColor highlight on columns 1 and 5; E, A and F rows keep
            ' the default style.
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
        realoutcoin.Text = 0
        Grid9.Rows.Clear()
        ' Last section: realoutcoin into Grid9, using the same per-machine grouping and machcurr
        ' lookup as Grid1.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '銷售狀況
        SQL = "select vdate,mach_no,sum(qty) tqty,mark from realoutcoin where vdate>=? " & _
              "and vdate<=?  group by vdate,mach_no,mark"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read
            machno = ""
            machine = ""
            machser = ""
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", Pcrs("mach_no") & "")
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                machno = rs("machno")
                machine = rs("machine")
                machser = rs("machser")
            End If
            rs.Close()

            Application.DoEvents()
            realoutcoin.Text = Val(realoutcoin.Text) + Pcrs("tqty")
            Grid9.Rows.Add(Pcrs("vdate"), machno, machser, machine, Pcrs("tqty"), Pcrs("mach_no"), Pcrs("mark"))
        End While
        Pcrs.Close()
        pConn.Close()
        Finally
            ' Cleanup for an exception part way through: readers left open are closed before the
            ' connection. After a normal run, every reader is already closed, and closing an
            ' already closed connection has no effect.
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            If Pcrs IsNot Nothing AndAlso Not Pcrs.IsClosed Then Pcrs.Close()
            If pConn IsNot Nothing Then pConn.Close()
        End Try
        ' Reached only when all nine sections load; the button is then enabled and Tabno is set to
        ' 8.
        Button3.Enabled = True
        Tabno = 8
    End Sub
End Class
