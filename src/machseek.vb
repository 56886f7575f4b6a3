' Reports activity for a chosen machine, serial or coin slot over a date range, and can narrow it
' to one member. Picks in the three cascading combo boxes (machdata, then machser, then coinno)
' rebuild All_Mach, a SQL fragment of ? placeholders, together with All_MachArgs, which holds the
' values for those placeholders in the same order. Button1 splices All_Mach into queries on four
' transaction tables and binds the values through AddRangeParams. It then sums the quantities into
' the total text boxes and lists each row in Grid1, sorted descending on its date-time text.
' Button2 copies Grid1 into a new Excel workbook through late-bound COM. All database work reuses
' the PConn field, which each handler opens and closes itself.
Imports System.Data.Odbc
Imports System.Data.OleDb
Public Class machseek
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
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID, LogTime, LogDay As String
    Dim Mach_no, Mach_ser, Coin_NO As String
    Dim OpertorKind, SQL As String
    Dim rs, rs1, rs2 As Odbc.OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim PCOINStr As String
    ''' <summary>
    ''' Shared connection for every handler; each handler replaces it with a new one, opens it and
    ''' closes it, and Button1 treats an open state as a query already running.
    ''' </summary>
    Dim PConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader
    Dim VIPCARDStr As String
    Dim VIPConn As New Odbc.OdbcConnection
    Dim VIPConnCom As Odbc.OdbcCommand
    Dim VIPrs As Odbc.OdbcDataReader
    Dim MDBStr As String
    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader
    Dim MISConn As New Odbc.OdbcConnection
    Dim MISConnCom As Odbc.OdbcCommand
    Dim MIsStr As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim IsueLogDay As String
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    ''' <summary>
    ''' Begin and end dates as year-month-day text, rebuilt from the six date boxes on load and
    ''' again at the start of each query, and bound after the machine values in AddRangeParams.
    ''' </summary>
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    ''' <summary>
    ''' Either empty, meaning no query may run, or a filter such as "(mach_no=? or mach_no=? ) and"
    ''' that is placed right after "where"; All_MachArgs must always hold one value per ? in it.
    ''' </summary>
    Dim All_Mach As String
    Dim Mach_N As String
    Dim Mach_X As String
    ''' <summary>
    ''' Values for the placeholders in All_Mach, in the order they appear; every place that rewrites
    ''' All_Mach clears or refills this list at the same time.
    ''' </summary>
    Dim All_MachArgs As New System.Collections.Generic.List(Of Object)

    ''' <summary>
    ''' ODBC binds parameters by position, so the "?" name is ignored and the order of the values
    ''' alone must match the order of the placeholders in the SQL.
    ''' </summary>
    Private Sub AddParams(ByVal cmd As Odbc.OdbcCommand, ByVal ParamArray values() As Object)
        For Each v As Object In values
            cmd.Parameters.AddWithValue("?", v)
        Next
    End Sub

    ''' <summary>
    ''' Binds in the order the report queries write their placeholders: first the machine filter
    ''' values, then the begin and end dates, then the card number only when one is given, matching
    ''' the optional " and card_no=?" at the end.
    ''' </summary>
    Private Sub AddRangeParams(ByVal cmd As Odbc.OdbcCommand, ByVal cardNo As String)
        AddParams(cmd, All_MachArgs.ToArray())
        AddParams(cmd, Me.bYYMMDD, Me.eYYMMDD)
        If cardNo <> "" Then
            AddParams(cmd, cardNo)
        End If
    End Sub

    ''' <summary>
    ''' Defaults both date ranges to today, picks the UI culture from the login area code, copies
    ''' the connection strings from userlogin and fills the machine list.
    ''' </summary>
    Private Sub machseek_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Str puts a leading space before positive numbers, so Trim removes it and Right("00" &
        ' ..., 2) pads to two digits, e.g. hour 7 becomes "07".
        Me.LogTime = _
            Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Hour(Microsoft.VisualBasic.TimeOfDay))), 2) _
            & ":" & Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Minute(Microsoft.VisualBasic.TimeOfDay))), 2) _
            & ":" & Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Second(Microsoft.VisualBasic.TimeOfDay))), 2)
        Me.LogDay = Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Year(Microsoft.VisualBasic.DateAndTime.Today))) _
            & "-" & Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today))), 2) _
            & "-" & Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today))), 2)
        eyy.Text = Trim(Str(Year(Microsoft.VisualBasic.DateAndTime.Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today))), 2)
        byy.Text = Trim(Str(Year(Microsoft.VisualBasic.DateAndTime.Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today))), 2)
        ' Today's date as the first range, so a query with untouched boxes covers just the current
        ' day.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        RM = New System.Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly())
        ' Unknown area codes fall back to zh-TW, the same as "T".
        Select Case userlogin.Area_Loca
            Case "T"
                Dim CI2FT As New System.Globalization.CultureInfo("zh-TW") ' 使用區域化和文化特性代碼 "zh-TW" 建立 CultureInfo
                Me.CI = CI2FT
            Case "C"
                Dim CI2FC As New System.Globalization.CultureInfo("zh-CN")
                Me.CI = CI2FC
            Case "V"
                Dim CI2FT As New System.Globalization.CultureInfo("vi")
                Me.CI = CI2FT
            Case "E"
                Dim CI2FT As New System.Globalization.CultureInfo("en-US")
                Me.CI = CI2FT
            Case Else
                Dim CI2FT As New System.Globalization.CultureInfo("zh-TW")
                Me.CI = CI2FT
        End Select

        ' Only resources looked up after this point follow the chosen culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = CI
        '抓出所有名稱
        Mach_no = ""
        Mach_ser = ""
        Coin_NO = ""
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()

        SQL = "select machno,machine from machcurr group by machno"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        ' The blank first item lets the user clear the machine choice; each other item reads
        ' "machno-machine", and later handlers take the text before the first dash.
        machdata.Items.Add("")
        Do While Pcrs.Read
            machdata.Items.Add(Pcrs("machno") & "-" & Pcrs("machine"))
        Loop
        Pcrs.Close()

        PConn.Close()
    End Sub
    ''' <summary>
    ''' Choosing a machine resets the serial and coin slot lists and rebuilds the filter over every
    ''' coin slot of that machine.
    ''' </summary>
    Private Sub machdata_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles machdata.SelectedIndexChanged
        coinno.Items.Clear()
        coinno.Text = ""
        machser.Items.Clear()
        machser.Text = ""
        machser.Items.Add("")
        ' The blank item yields an empty first character, so the filter is cleared and Button1
        ' will stop before querying.
        If Mid(machdata.Text, 1, 1) = "" Then
            All_Mach = ""
            All_MachArgs.Clear()
            Mach_N = ""
        Else
            Mach_X = machdata.Text
            ' IndexOf is zero-based, so it equals the number of characters before the dash;
            ' "12-Crane" gives Mid(..., 1, 2) = "12".
            Mach_N = Mid(machdata.Text, 1, Mach_X.IndexOf("-"))
            Mach_no = Mach_N
            All_Mach = "("
            All_MachArgs.Clear()
            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()
            ' Slots with an empty mach_no are left out, so they never add a placeholder.
            SQL = "select machser,machno,mach_no from machcurr where machno=? and mach_no<>'' order  by machser"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Mach_no)
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                ' Each slot adds one placeholder and one value, keeping the text and the list in
                ' step.
                All_Mach = All_Mach & "mach_no=? or "
                All_MachArgs.Add(Pcrs("mach_no"))
            Loop
            Pcrs.Close()
            ' Fills the serial list with "machser-machno" items for the same machine.
            SQL = "select machser,machno,mach_no from machcurr where machno=? group  by machser"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Mach_no)
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                machser.Items.Add(Pcrs("machser") & "-" & Pcrs("machno"))
            Loop
            Pcrs.Close()
            PConn.Close()
            ' "(" alone has length 1 and one slot gives "(mach_no=? or " of length 14, so more
            ' than 12 means at least one slot was found.
            If Len(All_Mach) > 12 Then
                ' Drops the trailing "or " (three characters) and closes the group, e.g.
                ' "(mach_no=? or mach_no=? or " becomes "(mach_no=? or mach_no=? ) and"; with no
                ' slots the filter is emptied.
                All_Mach = Mid(All_Mach, 1, Len(All_Mach) - 3) & ") and"
            Else
                All_Mach = ""
                All_MachArgs.Clear()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Runs the report: normalises the date boxes, resolves an optional member to a card, then
    ''' reads the four tables in turn, adding one grid row per record and summing each kind into its
    ''' text box.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles button1.Click
        ' An open shared connection means a query is still in progress, for instance re-entered
        ' through Application.DoEvents below, so a second click is ignored.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Any error jumps to err1.
        ' There the connection is closed and the error is shown in a message box.
        On Error GoTo err1
        ' Val turns the year text into a number, so an empty box becomes "0"; month and day are
        ' only padded, e.g. "3" becomes "03" and "123" becomes "23".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(emm.Text), 2)

        edd.Text = Microsoft.VisualBasic.Right("00" _
            & Microsoft.VisualBasic.Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        Dim j, i As Long
        Dim McoinNO, MemberNoStr, card_noStr As String

        i = 0
        elecoin.Text = 0
        bonusCoin.Text = 0
        total.Text = 0
        realcoin.Text = 0
        card_noStr = ""
        eleticket.Text = 0
        realticket.Text = 0
        tickettotal.Text = 0
        ' Upper-casing here matches what member_no_KeyPress does while typing, so the memberno
        ' lookup compares like with like.
        member_no.Text = Trim(UCase(member_no.Text))
        Grid1.Rows.Clear()
        ' Without a machine, serial or slot filter no query runs; the totals and the grid have
        ' already been cleared.
        If All_Mach = "" Then
            Exit Sub
        End If
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        ' A member number is turned into its card_no, which card_noStr then adds as a final
        ' placeholder to the electronic coin and ticket queries.
        If member_no.Text <> "" Then
            SQL = "select * from cardno where memberno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("?", member_no.Text)
            Pcrs = pConnCom.ExecuteReader
            ' An unknown member stops the whole report after closing the reader and the
            ' connection, so the grid stays empty.
            If Pcrs.Read Then
                card_no.Text = Pcrs("card_no")
                card_noStr = " and card_no=?"
            Else
                card_noStr = ""
                Pcrs.Close()
                PConn.Close()
                MsgBox("查無此卡號", 0, "Error")
                Exit Sub
            End If
            Pcrs.Close()
        Else
            card_noStr = ""
        End If
        '抓取額幣
        SQL = "select * from subelecoins where " & All_Mach & " mach_no<>''  and vdate>=? and vdate<=?" & card_noStr & "  order by vdate desc,vtime desc"
        ' The SQL is All_Mach + date range + optional card filter, and AddRangeParams binds in
        ' exactly that order.
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        AddRangeParams(pConnCom, If(card_noStr <> "", card_no.Text, ""))
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            Application.DoEvents()
            ' The text boxes serve as running totals: each record's qty and lastbonus are added to
            ' the number Val reads back from the box.
            elecoin.Text = Val(elecoin.Text) + Pcrs("qty")
            bonusCoin.Text = Val(bonusCoin.Text) + Pcrs("lastbonus")
            total.Text = Val(elecoin.Text) + Val(bonusCoin.Text)
            ' The raw mach_no and card_no are shown unless the lookups below find a friendlier
            ' label.
            McoinNO = Pcrs("mach_no")
            MemberNoStr = Pcrs("card_no")
            ' These lookups run on the same connection while the outer reader Pcrs is still open.
            SQL = "select * from cardno where card_no=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Pcrs("card_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                MemberNoStr = rs("memberno")
            End If
            rs.Close()
            ' Turns the mach_no into "machser-coinno" for the grid when machcurr has it.
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                McoinNO = rs("machser") & "-" & rs("coinno")
            End If
            rs.Close()
            ' The row shows coin plus bonus, e.g. qty 10 with lastbonus 2 gives 12 in the third
            ' cell.
            j = Pcrs("qty") + Pcrs("lastbonus")
            ' Cells are date-time, machine label, then four quantity cells in which only the one
            ' for this table's kind is non-zero, then member number and subcard_no.
            Grid1.Rows.Add(Pcrs("vdate") & " " & Pcrs("vtime"), McoinNO, CInt(j), 0, 0, 0, MemberNoStr, Pcrs("subcard_no"))
        Loop
        Pcrs.Close()
        ' Physical coins carry no card, so this table is only read when no member filter is set.
        If member_no.Text = "" Then
            '抓取實幣
            SQL = "select * from subrealcoins where " & All_Mach & " mach_no<>''  and vdate>=? and vdate<=? order by vdate desc,vtime desc"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddRangeParams(pConnCom, "")
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                Application.DoEvents()
                realcoin.Text = Val(realcoin.Text) + Pcrs("qty")
                McoinNO = Pcrs("mach_no")
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                AddParams(pConnCom, Pcrs("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    McoinNO = rs("machser") & "-" & rs("coinno")
                End If
                rs.Close()
                ' Physical coin quantities go in the fifth cell, with empty member cells.
                Grid1.Rows.Add(Pcrs("vdate") & " " & Pcrs("vtime"), McoinNO, 0, 0, Pcrs("qty"), 0, "", "")
            Loop
            Pcrs.Close()
        End If
        '抓取電子票
        SQL = "select * from subeleticket where " & All_Mach & " mach_no<>'' and vdate>=? and vdate<=?" & card_noStr & "  order by vdate desc,vtime desc"
        ' Same shape as the electronic coin query, including the optional card filter.
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        AddRangeParams(pConnCom, If(card_noStr <> "", card_no.Text, ""))
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            Application.DoEvents()
            eleticket.Text = Val(eleticket.Text) + Pcrs("qty")
            McoinNO = Pcrs("mach_no")
            MemberNoStr = Pcrs("card_no")
            SQL = "select * from cardno where card_no=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Pcrs("card_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                MemberNoStr = rs("memberno")
            End If
            rs.Close()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                McoinNO = rs("machser") & "-" & rs("coinno")
            End If
            rs.Close()
            ' Electronic ticket quantities go in the fourth cell.
            Grid1.Rows.Add(Pcrs("vdate") & " " & Pcrs("vtime"), McoinNO, 0, Pcrs("qty"), 0, 0, MemberNoStr, Pcrs("subcard_no"))
        Loop
        Pcrs.Close()
        ' Physical tickets, like physical coins, are skipped when a member is given.
        If member_no.Text = "" Then
            '抓取實體票
            SQL = "select * from subrealticket where " & All_Mach & " mach_no<>''and vdate>=? and vdate<=? order by vdate desc,vtime desc"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddRangeParams(pConnCom, "")
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                Application.DoEvents()
                realticket.Text = Val(realticket.Text) + Pcrs("qty")
                McoinNO = Pcrs("mach_no")
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                AddParams(pConnCom, Pcrs("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    McoinNO = rs("machser") & "-" & rs("coinno")
                End If
                rs.Close()
                ' Physical ticket quantities go in the sixth cell.
                Grid1.Rows.Add(Pcrs("vdate") & " " & Pcrs("vtime"), McoinNO, 0, 0, 0, Pcrs("qty"), "", "")
            Loop
            Pcrs.Close()
        End If
        ' Only the ticket total is computed here; the coin total was kept up to date inside the
        ' electronic coin loop and does not include physical coins.
        tickettotal.Text = Val(realticket.Text) + Val(eleticket.Text)
        If Grid1.Rows.Count <> 0 Then
            ' Rows from all four tables are merged into one list by sorting descending on the
            ' date-time text in the first cell.
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        PConn.Close()
        MsgBox("查詢完成", 0, "查詢完成")
        Exit Sub
' Closing here clears the busy state, so the next click on Button1 runs again.
err1:
        If PConn.State = ConnectionState.Open Then
            PConn.Close()
        End If
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub

    ''' <summary>
    ''' Choosing a serial rebuilds the filter over its coin slots and fills the coin slot list.
    ''' </summary>
    Private Sub machser_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles machser.SelectedIndexChanged
        coinno.Items.Clear()
        coinno.Text = ""
        coinno.Items.Add("")
        ' The blank serial clears the filter, so Button1 runs no query until a machine, serial or
        ' slot is chosen again.
        If Mid(machser.Text, 1, 1) = "" Then
            All_Mach = ""
            All_MachArgs.Clear()
            Mach_N = ""
        Else
            Mach_X = machser.Text
            ' Mach_no still holds the machine chosen earlier, and the two together identify the
            ' serial.
            Mach_N = Mid(machser.Text, 1, Mach_X.IndexOf("-"))
            Mach_ser = Mach_N
            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()
            ' SerialFilter reads on PConn, so it must run after Open and before Close.
            SerialFilter()
            SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? group by coinno"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Mach_no, Mach_ser)
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                ' Items read "coinno-machser-mach_no"; the slot handler parses only the part
                ' before the first dash.
                coinno.Items.Add(Pcrs("coinno") & "-" & Pcrs("machser") & "-" & Pcrs("mach_no"))
            Loop
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub

    ' The filter on every coin slot of the chosen serial (Mach_no, Mach_ser), read on the open PConn.
    Private Sub SerialFilter()
        ' Starts the same placeholder group that machdata_SelectedIndexChanged builds, but for one
        ' serial.
        All_Mach = "("
        All_MachArgs.Clear()
        SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? order by machser"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        AddParams(pConnCom, Mach_no, Mach_ser)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            All_Mach = All_Mach & "mach_no=? or "
            All_MachArgs.Add(Pcrs("mach_no"))
        Loop
        Pcrs.Close()
        ' Same length test as for a whole machine: above 12 means at least one slot was read.
        If Len(All_Mach) > 12 Then
            All_Mach = Mid(All_Mach, 1, Len(All_Mach) - 3) & ") and"
        Else
            ' With no slots found, the filter falls back to matching the machno and machser
            ' columns directly, with their two values in that order.
            All_Mach = "machno=? and machser=? and"
            All_MachArgs.Clear()
            All_MachArgs.Add(Mach_no)
            All_MachArgs.Add(Mach_ser)
        End If
    End Sub

    ''' <summary>
    ''' Choosing a coin slot narrows the filter to that single slot's mach_no.
    ''' </summary>
    Private Sub mach_no_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles coinno.SelectedIndexChanged
        ' Coin_NO is the text before the first dash, e.g. "3-A1-M0031" gives "3".
        If Trim(coinno.Text) <> "" Then
            Mach_X = coinno.Text
            Mach_N = Mid(coinno.Text, 1, Mach_X.IndexOf("-"))
            Coin_NO = Mach_N
            All_Mach = "("
            All_MachArgs.Clear()
            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()
            SQL = "select * from machcurr where machno=? and machser=? and coinno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            AddParams(pConnCom, Mach_no, Mach_ser, Coin_NO)
            Pcrs = pConnCom.ExecuteReader
            ' At most one row is used; its mach_no becomes the only placeholder value, giving
            ' "(mach_no=?) and".
            If Pcrs.Read Then

                All_Mach = All_Mach & "mach_no=?) and"
                All_MachArgs.Add(Pcrs("mach_no"))
            End If
            Pcrs.Close()
            PConn.Close()
        ElseIf Trim(machser.Text) <> "" Then
            ' The blank coin slot item goes back to every coin slot of the chosen serial.
            PConn = New Odbc.OdbcConnection(PCOINStr)
            ' The blank slot item, with a serial chosen, reopens the connection just for
            ' SerialFilter.
            PConn.Open()
            SerialFilter()
            PConn.Close()
        End If

    End Sub

    ''' <summary>
    ''' Clicking the box empties it, so the next query is for all members unless a number is typed
    ''' again.
    ''' </summary>
    Private Sub member_no_Click(sender As Object, e As System.EventArgs) Handles member_no.Click
        member_no.Text = ""
    End Sub
    ''' <summary>
    ''' bdd, eyy, emm and edd share this key filter; byy, bmm and member_no do not.
    ''' </summary>
    Private Sub bdd_KeyPress(ByVal sender As System.Object, _
                            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles bdd.KeyPress

        '如果是數字、Backspace、小數點時則允許輸入，其他都不允許。
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) _
        Or (Asc(e.KeyChar) = 8) Or (Asc(e.KeyChar) = 46) Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub eyy_KeyPress(ByVal sender As System.Object, _
                            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles eyy.KeyPress

        '如果是數字、Backspace、小數點時則允許輸入，其他都不允許。
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) _
        Or (Asc(e.KeyChar) = 8) Or (Asc(e.KeyChar) = 46) Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub emm_KeyPress(ByVal sender As System.Object, _
                           ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles emm.KeyPress

        '如果是數字、Backspace、小數點時則允許輸入，其他都不允許。
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) _
        Or (Asc(e.KeyChar) = 8) Or (Asc(e.KeyChar) = 46) Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub edd_KeyPress(ByVal sender As System.Object, _
                           ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edd.KeyPress

        '如果是數字、Backspace、小數點時則允許輸入，其他都不允許。
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) _
        Or (Asc(e.KeyChar) = 8) Or (Asc(e.KeyChar) = 46) Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub member_no_KeyPress(sender As Object, e As KeyPressEventArgs) Handles member_no.KeyPress


        ' Lower-case a to z are shifted by 32 to upper case, e.g. 'a' (97) becomes 'A' (65); all
        ' other keys pass unchanged.
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If


    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Exports Grid1 to a new visible Excel workbook through late-bound COM, so Excel must be
    ''' installed and any COM error goes to Err1.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error GoTo Err1
        Dim i, j, k As Integer
        Dim o, xlBook, Rs As Object
        o = CreateObject("excel.application")
        o.Visible = True  '讓使用者可看見

        o.workbooks.Add()
        o.ActiveWorkbook.Saved = True  '設定文件不要被改過才問是否要儲存檔案
        o.Sheets(1).Select()
        o.Columns("A").Select()
        o.selection.columnwidth = 10
        ' Columns A to D share one alignment value and E to G another.
        o.selection.HorizontalAlignment = -4131
        ' "@" formats the column as text, so Excel keeps values such as padded dates as typed.
        o.selection.NumberFormatLocal = "@"
        o.Columns("B").Select()
        o.selection.columnwidth = 20
        o.selection.HorizontalAlignment = -4131
        o.selection.NumberFormatLocal = "@"
        o.Columns("C").Select()
        o.selection.columnwidth = 10
        o.selection.HorizontalAlignment = -4131
        o.selection.NumberFormatLocal = "@"
        o.Columns("D").Select()
        o.selection.HorizontalAlignment = -4131
        o.selection.columnwidth = 30
        o.selection.NumberFormatLocal = "@"
        o.Columns("E").Select()
        o.selection.HorizontalAlignment = -4152
        o.selection.columnwidth = 10
        o.selection.NumberFormatLocal = "@"
        o.Columns("F").Select()
        o.selection.HorizontalAlignment = -4152
        o.selection.columnwidth = 10
        o.selection.NumberFormatLocal = "@"
        o.Columns("G").Select()
        o.selection.HorizontalAlignment = -4152
        o.selection.columnwidth = 10
        o.selection.NumberFormatLocal = "@"

        '產生欄位名稱
        For i = 0 To Grid1.ColumnCount - 1
            ' Row 1 holds the grid headers; Excel cells are 1-based, hence i + 1.
            o.Cells(1, i + 1).Value = Grid1.Columns(i).HeaderText
        Next
        '產生Grid資料
        For j = 0 To Grid1.Rows.Count - 1
            For k = 0 To Grid1.ColumnCount - 1
                ' Data starts in row 2 because row 1 holds the headers.
                o.Cells(j + 2, k + 1).Value = Grid1.Rows(j).Cells(k).Value
            Next
        Next
        Exit Sub
' Only the error is shown; an Excel instance already started stays open.
Err1:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub

    Private Sub byy_TextChanged(sender As Object, e As EventArgs) Handles byy.TextChanged

    End Sub
End Class
