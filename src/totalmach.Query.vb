' Runs a date-range query when button1 is clicked. It tidies the date boxes, reads a ticket value
' from balance and a point value from transreport or system, then loads per-machine sums from
' elecoins, realcoins, eleticket and realticket into ShowTable. Each later set is merged into the
' rows already made, matched by key. With no machine pick and listok clear, handcard and
' rfhandcard bonus sums are merged too and each row gets qty from machine. The rows then become
' Grid1 lines with amount, cost and rate, while text boxes hold the running totals; SlotOf serves
' the merge passes with a machcurr lookup on the open PConn.
Imports System.Data.Odbc
Imports System.Math
Partial Public Class totalmach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set for the whole run of button1_Click and cleared in its Finally. The loops call
    ''' Application.DoEvents, so a second click could otherwise start a new query while the first
    ''' still has readers open.
    ''' </summary>
    Private queryRunning As Boolean

    ''' <summary>
    ''' ShowTable columns: 0 is the row key, 1 the machine name, 2 elecoins credit plus bonus, 3
    ''' realcoins, 4 eleticket, 5 realticket, 6 hand-card bonus. Each pass after the first searches
    ''' only rows 0 to j-1, the rows that existed before it began, and appends unmatched results at
    ''' i. A key repeated within one result would therefore give two rows.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        '我方存量
        '有效張數
        '有效點數
        '防爆點數
        '防爆張數
        '封頂點數
        '封頂張數
        '贏分
        '保留
        '合計

        Dim find As Boolean = False
        ' True only when SQL1-SQL4 are built below with ? markers; a picked machine's SQL carries
        ' its dates in its text, so it gets no parameters.
        Dim byDate As Boolean = False

        ' An open PConn also means a query is still in progress, so the click is dropped.
        If queryRunning OrElse PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        queryRunning = True
        Try

        Dim ss5 As Double, cnt As Integer, i, j As Integer
        ' Val, then Str, then Trim keeps only the leading number: " 2024x" becomes "2024", and
        ' text with no digits becomes "0".
        byy.Text = Trim(Str(Val(byy.Text)))
        ' Pads to two digits: "3" becomes "003" and Right keeps "03"; "12" stays "12".
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)


        ' A picked machine's SQL1-SQL4 carry the dates of the pick in their text; they take the
        ' dates just computed, so a changed range is queried.
        Dim pickDates As String = "vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "'"
        ' pickDates has to be built before these two lines, because it must match the old range
        ' still held in SQL1-SQL4; built afterwards it would equal newDates and nothing would
        ' change.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        Dim newDates As String = "vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "'"
        ' Replace leaves a query as it is when it doesn't hold that exact text, for example one
        ' built with ? markers.
        SQL1 = Replace(SQL1, pickDates, newDates)
        SQL2 = Replace(SQL2, pickDates, newDates)
        SQL3 = Replace(SQL3, pickDates, newDates)
        SQL4 = Replace(SQL4, pickDates, newDates)

        ' Every total restarts at 0, because the passes below add to them through Val of their
        ' current text.
        bonus.Text = 0
        Amount.Text = 0
        elecoin.Text = 0
        bonusCoin.Text = 0
        total.Text = 0

        realcoin.Text = 0
        eleticket.Text = 0
        realticket.Text = 0
        tickettotal.Text = 0
        '帳冊
        Grid1.Rows.Clear()
        ' Tickcost is recomputed per row in the grid loop; it starts at 0 so nothing carries over
        ' from an earlier click.
        Tickcost = 0

        i = 0
        cnt = 0

        j = 0
        ' Clears rows 0 to 2000 in columns 0 to 11, so any column a pass leaves unset holds ""
        ' rather than a value from an earlier run. Column 10 is one example, on rows appended
        ' after the first pass.
        For j = 0 To 2000
            ShowTable(j, 0) = ""
            ShowTable(j, 1) = ""
            ShowTable(j, 2) = ""
            ShowTable(j, 3) = ""
            ShowTable(j, 4) = ""
            ShowTable(j, 5) = ""
            ShowTable(j, 6) = ""
            ShowTable(j, 7) = ""
            ShowTable(j, 8) = ""
            ShowTable(j, 9) = ""
            ShowTable(j, 10) = ""
            ShowTable(j, 11) = ""
        Next

        Tickval.Text = 0
        ' balance lives on the WinGiftStr source, so it gets its own connection, closed before
        ' PConn opens.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' ODBC binds ? markers by position, so the names given to AddWithValue don't matter but
        ' their order does. The month key is byy then bmm, so "2024" & "03" gives "202403"; a row
        ' whose date equals Workmon is excluded.
        SQL = "select * from balance where date=? and date<>?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", byy.Text & bmm.Text)
        WinConnCom.Parameters.AddWithValue("@workmon", Workmon)
        Winrs = WinConnCom.ExecuteReader
        If Winrs.Read = True Then
            Tickval.Text = Winrs("truepri")
        End If
        Winrs.Close()
        ' When no row was found or its truepri isn't positive, the newest month with a positive
        ' truepri other than Workmon is used. If there is none, Tickval stays 0 and every Tickcost
        ' below is 0.
        If Tickval.Text <= 0 Then
            SQL = "select * from balance where truepri>0 and date<>? order by date desc limit 1"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@workmon", Workmon)
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read = True Then
                Tickval.Text = Winrs("truepri")
            End If
            Winrs.Close()
        End If

        WinConn.Close()
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        ' UNPoint is money taken per credit over the range, counting only rows whose itemno is
        ' empty.
        SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>=? and vtime<=? and itemno=''"

        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@btime", bYYMMDD & " 00:00:00")
        ' The bounds span whole days, from 00:00:00 on the begin day to 24:00:00 on the end day.
        pConnCom.Parameters.AddWithValue("@etime", eYYMMDD & " 24:00:00")
        Pcrs = pConnCom.ExecuteReader()
        If Pcrs.Read = True Then
            ' With no rows, sum() gives null, and with zero credits there is nothing to divide by;
            ' in both cases UNPoint keeps its earlier text. Example: tmoney 500 over total 2000
            ' gives 0.25.
            If IsDBNull(Pcrs("total")) = False Then
                If Pcrs("total") <> 0 Then
                    UNPoint.Text = Math.Round(Pcrs("tmoney") / Pcrs("total"), 2)
                End If
            End If
        End If
        Pcrs.Close()

        ' For area C, the system table's coinvalue and creditvalue replace both unit values,
        ' overriding the ratio just computed.
        If userlogin.Area_Loca = "C" Then
            SQL = "select * from system"
            pConnCom = New OdbcCommand(SQL, PConn)
            Pcrs = pConnCom.ExecuteReader()
            If Pcrs.Read = True Then
                UNPrice.Text = Pcrs("coinvalue")
                UNPoint.Text = Pcrs("creditvalue")
            End If
            Pcrs.Close()
        End If

        '電子投幣取出
        If machdata.Text = "" Then
            ' With no machine pick, the four queries are rebuilt for the whole range. Otherwise
            ' SQL1-SQL4 keep the picked text, with only their dates swapped above.
            byDate = True
            ' With listok checked, results are grouped by machno and machser, so each serial gets
            ' its own row; with it clear, they are grouped by machno only.
            If listok.Checked = True Then
                SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"
                ' Only elecoins follows handcredit: when it is clear, rows marked ban='*' are left
                ' out of the coin totals.
                If Me.handcredit.Checked = False Then
                    SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno<>''  and vdate>=? and vdate<=?  and ban<>'*' group by machno,machser"
                End If

                SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"


                SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"


                SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"
            Else
                SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno<>''  and vdate>=? and vdate<=? group by machno"
                If Me.handcredit.Checked = False Then
                    SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno<>''  and vdate>=? and vdate<=? and ban<>'*' group by machno"
                End If

                SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno<>''  and vdate>=? and vdate<=? group by machno"


                SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno<>''  and vdate>=? and vdate<=? group by machno"


                SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno<>''  and vdate>=? and vdate<=? group by machno"
            End If
        End If
        ' The first pass makes one row per result, so it sets the key shape that every later pass
        ' must match exactly.
        pConnCom = New OdbcCommand(SQL1, PConn)
        If byDate Then
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        End If
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read = True
            ' DoEvents keeps the form responsive during long reads, which is also why the
            ' queryRunning guard is needed.
            Application.DoEvents()
            ' The totals live only in the text boxes, so each step reads back with Val what the
            ' previous step wrote.
            elecoin.Text = Val(elecoin.Text) + Pcrs("credit")
            bonusCoin.Text = Val(bonusCoin.Text) + Pcrs("bonus")
            total.Text = Val(elecoin.Text) + Val(bonusCoin.Text)
            ShowTable(i, 0) = Pcrs("machno")
            If listok.Checked = False Then
                ShowTable(i, 0) = Pcrs("machno")
            Else
                ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser")
                ' With machser or coinno filled in, the key gains the machcurr slot: machno 12,
                ' machser 3 and coinno 7 give "12-3-7". When machcurr has no row, the key stays
                ' "12-3".
                If machser.Text <> "" Or coinno.Text <> "" Then
                    Coin_NO = ""
                    SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                    pConnCom = New OdbcCommand(SQL, PConn)
                    pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                    pConnCom.Parameters.AddWithValue("@machno", Pcrs("machno"))
                    pConnCom.Parameters.AddWithValue("@machser", Pcrs("machser"))
                    rs = pConnCom.ExecuteReader
                    If rs.Read = True Then
                        Coin_NO = rs("coinno")
                        ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser") & "-" & rs("coinno")
                    End If
                    rs.Close()
                End If
            End If
            ShowTable(i, 1) = Pcrs("machine")
            ' Column 2 is the coin count plus its bonus: credit 100 and bonus 5 store "105".
            ShowTable(i, 2) = Trim(Str(Pcrs("credit") + Pcrs("bonus")))
            ShowTable(i, 3) = 0
            ShowTable(i, 4) = 0
            ShowTable(i, 5) = 0
            ShowTable(i, 6) = 0
            ShowTable(i, 7) = 0
            ShowTable(i, 8) = 0     '贏分
            ShowTable(i, 9) = 0     '保留
            ShowTable(i, 10) = 0    '合計
            i = i + 1
        End While
        Pcrs.Close()

        ' j freezes the row count, so the next pass searches only the rows made by earlier passes.
        j = i

        '真實投幣取出
        pConnCom = New OdbcCommand(SQL2, PConn)
        If byDate Then
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        End If
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read = True
            Application.DoEvents()
            realcoin.Text = Val(realcoin.Text) + Pcrs("credit")
            find = False
            ' For each realcoins result, earlier rows are scanned for the same key, and the first
            ' match gets its column 3 filled.
            For cnt = 0 To j - 1
                If listok.Checked = False Then
                    If ShowTable(cnt, 0) = Pcrs("machno") Then
                        ShowTable(cnt, 3) = Pcrs("credit")
                        find = True
                        Exit For
                    End If
                Else
                    Coin_NO = ""
                    ' The key for this result depends on machcurr, so the lookup is repeated for
                    ' each candidate row cnt, one query per earlier row until a match is found.
                    If machser.Text <> "" Or coinno.Text <> "" Then
                        SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                        pConnCom = New OdbcCommand(SQL, PConn)
                        pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                        pConnCom.Parameters.AddWithValue("@machno", Pcrs("machno"))
                        pConnCom.Parameters.AddWithValue("@machser", Pcrs("machser"))
                        rs = pConnCom.ExecuteReader
                        ' The key compared is the three-part form when machcurr has the slot and
                        ' the two-part form when it doesn't, the same rule the first pass used to
                        ' build its keys.
                        If rs.Read = True Then
                            Coin_NO = rs("coinno")
                            If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") & "-" & rs("coinno") Then
                                ShowTable(cnt, 3) = Pcrs("credit")
                                find = True
                                rs.Close()
                                Exit For
                            End If
                        Else
                            If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") Then
                                ShowTable(cnt, 3) = Pcrs("credit")
                                find = True
                                rs.Close()
                                Exit For
                            End If
                        End If
                        rs.Close()
                    Else
                        If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") Then
                            ShowTable(cnt, 3) = Pcrs("credit")
                            find = True
                            Exit For
                        End If
                    End If
                End If
            Next

            ' No earlier row had this key, so a new row is appended at i with only column 3
            ' holding a count.
            If find = False Then
                If listok.Checked = False Then
                    ShowTable(i, 0) = Pcrs("machno")
                Else
                    If machser.Text <> "" Or coinno.Text <> "" Then
                        ' The slot is looked up for this row, as there may have been no row
                        ' to search. It stays empty when machcurr has no match.
                        Coin_NO = SlotOf(Pcrs)
                        ' IIf adds the slot part only when SlotOf found one, so the key has the
                        ' shape the first pass would have given it.
                        ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser") & IIf(Coin_NO = "", "", "-" & Coin_NO)
                    Else
                        ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser")
                    End If
                End If
                ShowTable(i, 1) = Pcrs("machine")
                ShowTable(i, 2) = 0
                ShowTable(i, 3) = Pcrs("credit")
                ShowTable(i, 4) = 0
                ShowTable(i, 5) = 0
                ShowTable(i, 6) = 0
                ShowTable(i, 7) = 0   '贏分
                ShowTable(i, 8) = 0    '保留
                ShowTable(i, 9) = 0   '合計
                i = i + 1
            End If
        End While
        Pcrs.Close()
        ' The row count is frozen again, so eleticket results match only coin rows and earlier
        ' rows, never each other.
        j = i

        '電子出票取出
        pConnCom = New OdbcCommand(SQL3, PConn)
        If byDate Then
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        End If
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read = True
            Application.DoEvents()
            eleticket.Text = Val(eleticket.Text) + Pcrs("credit")
            find = False
            ' Same matching as the realcoins pass, but the count goes into column 4.
            For cnt = 0 To j - 1
                If listok.Checked = False Then
                    If ShowTable(cnt, 0) = Pcrs("machno") Then
                        ShowTable(cnt, 4) = Pcrs("credit")
                        find = True
                        Exit For
                    End If
                Else
                    Coin_NO = ""
                    If machser.Text <> "" Or coinno.Text <> "" Then
                        SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                        pConnCom = New OdbcCommand(SQL, PConn)
                        pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                        pConnCom.Parameters.AddWithValue("@machno", Pcrs("machno"))
                        pConnCom.Parameters.AddWithValue("@machser", Pcrs("machser"))
                        rs = pConnCom.ExecuteReader
                        If rs.Read = True Then
                            Coin_NO = rs("coinno")
                            If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") & "-" & rs("coinno") Then
                                ShowTable(cnt, 4) = Pcrs("credit")
                                find = True
                                rs.Close()
                                Exit For
                            End If
                        Else
                            If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") Then
                                ShowTable(cnt, 4) = Pcrs("credit")
                                find = True
                                rs.Close()
                                Exit For
                            End If
                        End If
                        rs.Close()
                    Else
                        If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") Then
                            ShowTable(cnt, 4) = Pcrs("credit")
                            find = True
                            Exit For
                        End If
                    End If
                End If
            Next

            ' Unmatched eleticket results become new rows with only column 4 holding a count.
            If find = False Then

                If listok.Checked = False Then
                    ShowTable(i, 0) = Pcrs("machno")
                Else
                    If machser.Text <> "" Or coinno.Text <> "" Then
                        Coin_NO = SlotOf(Pcrs)
                        ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser") & IIf(Coin_NO = "", "", "-" & Coin_NO)
                    Else
                        ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser")
                    End If
                End If

                ShowTable(i, 1) = Pcrs("machine")
                ShowTable(i, 2) = 0
                ShowTable(i, 3) = 0
                ShowTable(i, 4) = Pcrs("credit")
                ShowTable(i, 5) = 0
                ShowTable(i, 6) = 0
                ShowTable(i, 7) = 0
                ShowTable(i, 8) = 0   '贏分
                ShowTable(i, 9) = 0    '保留
                i = i + 1
            End If
        End While

        Pcrs.Close()
        j = i

        '真實出票取出
        pConnCom = New OdbcCommand(SQL4, PConn)
        If byDate Then
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        End If
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read = True
            Application.DoEvents()
            realticket.Text = Val(realticket.Text) + Pcrs("credit")
            find = False
            ' Same matching again, with realticket counts going into column 5.
            For cnt = 0 To j - 1
                If listok.Checked = False Then
                    If ShowTable(cnt, 0) = Pcrs("machno") Then
                        ShowTable(cnt, 5) = Pcrs("credit")
                        find = True
                        Exit For
                    End If
                Else
                    Coin_NO = ""
                    If machser.Text <> "" Or coinno.Text <> "" Then
                        SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                        pConnCom = New OdbcCommand(SQL, PConn)
                        pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
                        pConnCom.Parameters.AddWithValue("@machno", Pcrs("machno"))
                        pConnCom.Parameters.AddWithValue("@machser", Pcrs("machser"))
                        rs = pConnCom.ExecuteReader
                        If rs.Read = True Then
                            Coin_NO = rs("coinno")
                            If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") & "-" & rs("coinno") Then
                                ShowTable(cnt, 5) = Pcrs("credit")
                                find = True
                                rs.Close()
                                Exit For
                            End If
                        Else
                            If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") Then
                                ShowTable(cnt, 5) = Pcrs("credit")
                                find = True
                                rs.Close()
                                Exit For
                            End If
                        End If
                        rs.Close()
                    Else
                        If ShowTable(cnt, 0) = Pcrs("machno") & "-" & Pcrs("machser") Then
                            ShowTable(cnt, 5) = Pcrs("credit")
                            find = True
                            Exit For
                        End If
                    End If
                End If
            Next

            ' Unmatched realticket results become new rows with column 5 holding the count.
            If find = False Then

                If listok.Checked = False Then
                    ShowTable(i, 0) = Pcrs("machno")
                Else
                    If machser.Text <> "" Or coinno.Text <> "" Then
                        Coin_NO = SlotOf(Pcrs)
                        ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser") & IIf(Coin_NO = "", "", "-" & Coin_NO)
                    Else
                        ShowTable(i, 0) = Pcrs("machno") & "-" & Pcrs("machser")
                    End If
                End If

                ShowTable(i, 1) = Pcrs("machine")
                ShowTable(i, 2) = 0
                ShowTable(j, 3) = 0
                ShowTable(i, 4) = 0
                ShowTable(i, 5) = Pcrs("credit")
                ShowTable(i, 6) = 0
                ShowTable(i, 7) = 0
                ShowTable(i, 8) = 0
                ShowTable(i, 9) = 0    '贏分
                i = i + 1
            End If
        End While
        Pcrs.Close()
        ' PConn closes here, and SlotOf and the machcurr lookups need it open, so they belong only
        ' in the passes above.
        PConn.Close()

        j = i
        '視窗列表使用
        If listok.Checked = False And machdata.Text = "" Then
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()

            '機台爆分
            SQL = "select machno,machine,sum(addtick) credit from handcard where cardkind='B' and  (handkind='F6' or handkind='F5') and machno<>'' and date>=? and date<=? group by machno"
            ' handcard rows of cardkind B with handkind F5 or F6 are summed per machine into
            ' column 6 and into the bonus box.
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Winrs = WinConnCom.ExecuteReader
            While Winrs.Read = True
                Application.DoEvents()
                bonus.Text = Val(bonus.Text) + Winrs("credit")
                find = False
                For cnt = 0 To j - 1
                    If ShowTable(cnt, 0) = Winrs("machno") Then
                        ShowTable(cnt, 6) = Winrs("credit")
                        find = True
                        Exit For
                    End If
                Next
                If find = False Then
                    ShowTable(i, 0) = Winrs("machno")
                    ShowTable(i, 1) = Winrs("machine")
                    ShowTable(i, 2) = 0
                    ShowTable(i, 3) = 0
                    ShowTable(i, 4) = 0
                    ShowTable(i, 5) = 0
                    ShowTable(i, 6) = Winrs("credit")
                    ShowTable(i, 7) = 0
                    ShowTable(i, 8) = 0
                    ShowTable(i, 9) = 0    '贏分
                    i = i + 1
                End If
            End While
            Winrs.Close()
            j = i
            ' rfhandcard is added on top of handcard: a match adds to column 6 through Val instead
            ' of overwriting it, as the handcard pass does.
            SQL = "select machno,machine,sum(addtick) credit from rfhandcard where cardkind='B' and (handkind='F6' or handkind='F5') and  machno<>'' and date>=? and date<=? group by machno"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Winrs = WinConnCom.ExecuteReader
            While Winrs.Read = True
                Application.DoEvents()
                bonus.Text = Val(bonus.Text) + Winrs("credit")
                find = False
                For cnt = 0 To j - 1
                    If ShowTable(cnt, 0) = Winrs("machno") Then
                        ShowTable(cnt, 6) = Val(ShowTable(cnt, 6)) + Winrs("credit")
                        find = True
                        Exit For
                    End If
                Next
                If find = False Then
                    ShowTable(i, 0) = Winrs("machno")
                    ShowTable(i, 1) = Winrs("machine")
                    ShowTable(i, 2) = 0
                    ShowTable(i, 3) = 0
                    ShowTable(i, 4) = 0
                    ShowTable(i, 5) = 0
                    ShowTable(i, 6) = Winrs("credit")
                    ShowTable(i, 7) = 0
                    ShowTable(i, 8) = 0
                    ShowTable(i, 9) = 0    '贏分
                    i = i + 1
                End If
            End While
            Winrs.Close()
            j = i

            WinConn.Close()
        End If

        ' Tickets paid out overall are eleticket plus realticket plus the hand-card bonus; the
        ' bonus stays 0 when those passes are skipped.
        tickettotal.Text = Val(eleticket.Text) + Val(realticket.Text) + Val(bonus.Text)
        ss5 = 0
        ' A row's amount ss5 is column 2 times UNPoint plus column 3 times UNPrice, and its cost
        ' is columns 4 to 6 times Tickval. Example: 100 and 20 at 0.5 and 10 give ss5 250; tickets
        ' 30+10+0 at 2 give Tickcost 80, so rate is 80/250*100 = 32.
        For cnt = 0 To j - 1
            Application.DoEvents()
            Tickcost = Math.Round((Val(ShowTable(cnt, 4)) + Val(ShowTable(cnt, 5)) + Val(ShowTable(cnt, 6))) * Val(Tickval.Text), 2)
            ss5 = Val(ShowTable(cnt, 2)) * Val(UNPoint.Text) + Val(ShowTable(cnt, 3)) * Val(UNPrice.Text)
            Amount.Text = Val(Amount.Text) + ss5
            rate = 0
            ' rate stays 0 for rows with no amount, so there is no division by zero.
            If ss5 > 0 Then
                rate = Math.Round(Tickcost / ss5 * 100, 2)
            End If

            ' Grid columns 7 to 9 get ss5, Tickcost and rate. Columns 10 and 11 take ShowTable's 9
            ' and 10, and the qty pass below overwrites them when it runs.
            Grid1.Rows.Add(ShowTable(cnt, 0), ShowTable(cnt, 1), Val(ShowTable(cnt, 2)), Val(ShowTable(cnt, 3)), Val(ShowTable(cnt, 4)), Val(ShowTable(cnt, 5)), Val(ShowTable(cnt, 6)), ss5, Tickcost, rate, ShowTable(cnt, 9), ShowTable(cnt, 10))
        Next


        ' In the same plain view, machine's qty is fetched for each grid row, matched by machno
        ' and the login branch.
        If listok.Checked = False And machdata.Text = "" Then
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            '抓出該機台BARCODE
            For cnt = 0 To j - 1
                Application.DoEvents()
                SQL = "select * from machine where machno=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@machno", Grid1.Rows(cnt).Cells(0).Value)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read = True Then
                    Grid1.Rows(cnt).Cells(10).Value = Winrs("qty")
                    ' Column 11 is amount per qty, rounded to one place: ss5 250 over qty 4 gives
                    ' "62.5". With qty 0 or no machine row, the cell keeps its earlier value.
                    If Winrs("qty") > 0 Then
                        Grid1.Rows(cnt).Cells(11).Value = Format(Math.Round(Val(Grid1.Rows(cnt).Cells(7).Value) / Winrs("qty"), 1), "#.0")
                    End If
                End If
                Winrs.Close()
            Next
            WinConn.Close()
        End If

        ' The qty pass reads each row's key from its own grid cell, so sorting by key last doesn't
        ' disturb it.
        If Grid1.Rows.Count <> 0 Then
            Me.Grid1.Sort(Me.Grid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        End If

        MsgBox("查詢完成", MsgBoxStyle.OkOnly, "End")
        Finally
            ' The flag is cleared whatever happens. PConn is closed so that the open-state check
            ' at the top lets the next click through.
            queryRunning = False
            PConn.Close()
        End Try

    End Sub

    ' The coin slot that machcurr gives a result row's machine and serial; "" when it has none.
    Private Function SlotOf(ByVal row As OdbcDataReader) As String
        ' Reuses pConnCom and needs PConn open; here it is called while a result reader on PConn
        ' is still being read.
        pConnCom = New OdbcCommand("select coinno from machcurr where mach_no=? and machno=? and machser=?", PConn)
        pConnCom.Parameters.AddWithValue("@mach_no", row("mach_no"))
        pConnCom.Parameters.AddWithValue("@machno", row("machno"))
        pConnCom.Parameters.AddWithValue("@machser", row("machser"))
        ' Concatenating with "" turns the Nothing that ExecuteScalar returns when no row matches
        ' into ""; a found coinno comes back as its text.
        Return "" & pConnCom.ExecuteScalar()
    End Function
End Class
