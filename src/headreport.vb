' Builds a per-machine coin and ticket report for a date range entered on the form. Load fills the
' date boxes with today, picks the UI culture from the login area code, copies connection strings
' from userlogin and reads the branch's working month into Workmon. button1 reads a token cost and
' unit values, fills ShowTable with one row per machine from elecoins, merges the realcoins,
' eleticket and realticket sums into those rows by mach_no, then copies the rows into Grid1.
' Button2 copies Grid1's headers and cells into a new Excel workbook. button1 uses Workmon, so it
' relies on Load having run first.
Imports System.Data.OleDb
Imports System.Data.Odbc
Public Class headreport
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim Tickcost As Double
    Dim rate As Double
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    Dim SQL1 As String
    Dim SQL2 As String
    Dim SQL3 As String
    Dim SQL4 As String
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID As String
    Dim LogTime As String
    Dim LogDay As String
    Dim Mach_no As String
    Dim Mach_ser As String
    Dim Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim PCOINStr As String
    Dim PConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader
    Dim VIPCARDStr As String
    Dim VIPConn As New Odbc.OdbcConnection
    Dim VIPConnCom As Odbc.OdbcCommand
    Dim VIPrs As Odbc.OdbcDataReader
    Dim MDBStr As String
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    Dim MISConn As New Odbc.OdbcConnection
    Dim MISConnCom As Odbc.OdbcCommand
    Dim MIsStr As String
    ''' <summary>
    ''' Four-digit year followed by a two-digit month, so month 3 becomes "03". Load sets it, and
    ''' button1 uses it to leave the working month out of its balance lookups.
    ''' </summary>
    Dim Workmon As String
    Dim RM As Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim IsueLogDay As String
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim All_Mach As String
    Dim Mach_N, Mach_X As String
    ''' <summary>
    ''' Each row holds one machine. Column 0 is mach_no, 1 is machno-machser, 2 is the machine name,
    ''' 3 is credit, 4 is bonus, 5 is credit plus bonus, 6 is real coins, 7 is electronic tickets
    ''' and 8 is real tickets. button1 fills rows 0 to NB-1.
    ''' </summary>
    Dim ShowTable(20000, 9) As String

    Private Sub headreport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each part is padded to two digits with "00" and Strings.Right, so hour 9 gives "09" and
        ' the result reads hh:mm:ss.
        LogTime = Strings.Right(("00" & Trim(Str(Hour(TimeOfDay)))), 2) + ":" + Strings.Right(("00" & Trim(Str(Minute(TimeOfDay)))), 2) + ":" + Strings.Right(("00" & Trim(Str(Second(TimeOfDay)))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right(("00" & Trim(Str(Month(Today)))), 2) + "-" + Strings.Right(("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today)))), 2)
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Strings.Right(("00" & Trim(Str(Month(Today)))), 2)
        edd.Text = Strings.Right(("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today)))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Strings.Right(("00" & Trim(Str(Month(Today)))), 2)
        bdd.Text = Strings.Right(("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today)))), 2)
        ' Both range ends start as today in year-month-day form with dashes.
        bYYMMDD = byy.Text + "-" + bmm.Text + "-" + bdd.Text
        eYYMMDD = eyy.Text + "-" + emm.Text + "-" + edd.Text
        RM = New Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly())
        ' Any area code other than T, C, V or E falls back to zh-TW, the same culture as "T".
        Select Case userlogin.Area_Loca
            Case "T"
                CI = New System.Globalization.CultureInfo("zh-TW")
            Case "C"
                CI = New System.Globalization.CultureInfo("zh-CN")
            Case "V"
                CI = New System.Globalization.CultureInfo("vi")
            Case "E"
                CI = New System.Globalization.CultureInfo("en-US")
            Case Else
                CI = New System.Globalization.CultureInfo("zh-TW")
        End Select
        ' Setting the thread's UI culture decides which culture resource lookups on this thread
        ' use.
        System.Threading.Thread.CurrentThread.CurrentUICulture = CI
        Mach_no = ""
        Mach_ser = ""
        Coin_NO = ""
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        ' Today's month is only a default. It is replaced below when logstore has a row for the
        ' branch.
        Workmon = Trim(Str(Year(Today))) + Strings.Right("00" & Trim(Str(Month(Today))), 2)
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        WinConnCom = New Odbc.OdbcCommand("Select * from logstore where brano=?", WinConn)
        ' Concatenating "" turns a Nothing branch number into an empty string, so the parameter
        ' always has a string value.
        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO & "")
        Winrs = WinConnCom.ExecuteReader
        ' Only the first matching row is used. Its workmon value is read as a date, and its year
        ' and month are joined in the same form as the default above.
        If Winrs.Read Then Workmon = Trim(Str(Year(Winrs.Item("workmon")))) + Strings.Right("00" & Trim(Str(Month(Winrs.Item("workmon")))), 2)
        Winrs.Close()
        WinConn.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole report from the date boxes. Every total box and the grid are reset first,
    ''' because the loops below add onto the values already in the boxes.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Dim find As Boolean
        Dim NB As Integer
        Dim NC As Integer
        Dim NI As Integer
        Dim curMachNo As String
        Dim curMachSer As String
        Dim curMachName As String
        ' The loops below call Application.DoEvents, so the button can be clicked again while a
        ' report is still being built. An open PConn marks a build in progress, and the new click
        ' returns without doing anything.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Val turns the text into a number, so a non-numeric or empty year becomes 0. Day and
        ' month are left-padded, so "3" becomes "03" and an empty box becomes "00".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Strings.Right(("00" & Trim(bmm.Text)), 2)
        bdd.Text = Strings.Right(("00" & Trim(bdd.Text)), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Strings.Right(("00" & Trim(emm.Text)), 2)
        edd.Text = Strings.Right(("00" & Trim(edd.Text)), 2)
        bYYMMDD = byy.Text + "-" + bmm.Text + "-" + bdd.Text
        eYYMMDD = eyy.Text + "-" + emm.Text + "-" + edd.Text
        For NI = 0 To 2000
            ShowTable(NI, 0) = ""
            ShowTable(NI, 1) = ""
            ShowTable(NI, 2) = ""
            ShowTable(NI, 3) = ""
            ShowTable(NI, 4) = ""
            ShowTable(NI, 5) = ""
            ShowTable(NI, 6) = ""
            ShowTable(NI, 7) = ""
            ShowTable(NI, 8) = ""
        Next
        bonus.Text = 0
        Amount.Text = 0
        elecoin.Text = 0
        bonusCoin.Text = 0
        total.Text = 0
        realcoin.Text = 0
        eleticket.Text = 0
        realticket.Text = 0
        tickettotal.Text = 0
        Grid1.Rows.Clear()
        Tickcost = 0
        NB = 0
        NC = 0
        ' Label1 counts the machine rows read from elecoins.
        Label1.Text = 0
        For NI = 0 To 2000
            ShowTable(NI, 0) = ""
            ShowTable(NI, 1) = ""
            ShowTable(NI, 2) = ""
            ShowTable(NI, 3) = ""
            ShowTable(NI, 4) = ""
            ShowTable(NI, 5) = ""
            ShowTable(NI, 6) = ""
            ShowTable(NI, 7) = ""
            ShowTable(NI, 8) = ""
        Next
        Tickval.Text = 0
        '--[查詢該月的門市代幣成本]------------------------
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' The balance key is the start year joined directly to the two-digit start month, with no
        ' dash. The second condition drops the match when that key equals Workmon, so the working
        ' month's truepri is never used here.
        SQL = "select * from balance where date=? and date<>?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", byy.Text + bmm.Text)
        WinConnCom.Parameters.AddWithValue("?", If(Workmon, ""))
        Winrs = WinConnCom.ExecuteReader
        If Winrs.Read Then
            Tickval.Text = Winrs.Item("truepri")
        End If
        Winrs.Close()
        ' VB converts the text to a number for this comparison. If no row was found, Tickval is
        ' still 0, and the latest month with a positive truepri other than the working month is
        ' used instead.
        If Tickval.Text <= 0 Then
            SQL = "select * from balance where truepri>0 and date<>? order by date desc limit 1"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", If(Workmon, ""))
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read Then
                Tickval.Text = Winrs.Item("truepri")
            End If
            Winrs.Close()
        End If
        WinConn.Close()
        Grid1.Rows.Clear()
        PConn = New Odbc.OdbcConnection(PCOINStr)
        ' Finally closes PConn even when a query throws, which also releases the re-entry check at
        ' the top.
        Try
        PConn.Open()
        SQL = "select * from system"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        ' The first row of system supplies the default unit price and point values.
        If Pcrs.Read Then
            UNPrice.Text = Pcrs.Item("coinvalue")
            UNPoint.Text = Pcrs.Item("creditvalue")
        End If
        Pcrs.Close()
        ' Only rows with an empty itemno count. UNPoint becomes money per credit-plus-bonus,
        ' rounded to 2 places, so tmoney 500 and total 400 give 1.25. When total is null or zero,
        ' the system creditvalue is kept.
        SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>=? and vtime<=? and itemno='' "
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD + " 00:00:00")
        pConnCom.Parameters.AddWithValue("?", eYYMMDD + " 24:00:00")
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            If Not IsDBNull(Pcrs.Item("total")) Then
                If Pcrs.Item("total") <> 0 Then
                    UNPoint.Text = Math.Round(Pcrs.Item("tmoney") / Pcrs.Item("total"), 2)
                End If
            End If
        End If
        Pcrs.Close()
        ' Each mach_no group becomes one ShowTable row at index NB. Only machines that appear here
        ' get a row in the report.
        SQL = "select sum(qty) credit,sum(lastbonus) bonus,mach_no,machno,machine,machser from elecoins where vdate>=? and vdate<=? group by mach_no"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            Label1.Text = Val(Label1.Text) + 1
            elecoin.Text = Val(elecoin.Text) + Pcrs.Item("credit")
            bonusCoin.Text = Val(bonusCoin.Text) + Pcrs.Item("bonus")
            total.Text = Val(elecoin.Text) + Val(bonusCoin.Text)
            curMachNo = Pcrs.Item("machno")
            curMachSer = Pcrs.Item("machser")
            curMachName = Pcrs.Item("machine")
            ' An empty machno in elecoins is filled from machcurr by mach_no. If machcurr has no
            ' match, the empty values are kept, and column 1 becomes just "-" plus the serial.
            If curMachNo = "" Then
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("?", Pcrs.Item("mach_no"))
                rs = pConnCom.ExecuteReader
                If rs.Read Then
                    curMachNo = rs.Item("machno")
                    curMachSer = rs.Item("machser")
                    curMachName = rs.Item("machine")
                End If
                rs.Close()
            End If
            ShowTable(NB, 0) = Pcrs.Item("mach_no")
            ShowTable(NB, 1) = curMachNo + "-" + curMachSer
            ShowTable(NB, 2) = curMachName
            ShowTable(NB, 3) = Pcrs.Item("credit")
            ShowTable(NB, 4) = Pcrs.Item("bonus")
            ' The grouped credit and bonus sums are added as numbers before being stored as text.
            ShowTable(NB, 5) = Pcrs.Item("credit") + Pcrs.Item("bonus")
            ShowTable(NB, 6) = 0
            ShowTable(NB, 7) = 0
            ShowTable(NB, 8) = 0
            ' NB ends as the number of machine rows. Later loops only search and display rows
            ' below it.
            NB += 1
        End While
        Pcrs.Close()
        NC = NB
        SQL = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where vdate>=? and vdate<=? group by mach_no"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        ' Every realcoins group adds to the realcoin total. Its credit lands in column 6 only if a
        ' row with the same mach_no was found, so a machine missing from elecoins counts in the
        ' total but not in the grid.
        While Pcrs.Read
            Application.DoEvents()
            realcoin.Text = Val(realcoin.Text) + Pcrs.Item("credit")
            find = False
            ' This is a linear search where the first matching row wins. Rows without a match keep
            ' the 0 set when the row was created.
            For NC = 0 To NB - 1
                If ShowTable(NC, 0) = Pcrs.Item("mach_no") Then
                    ShowTable(NC, 6) = Pcrs.Item("credit")
                    find = True
                    Exit For
                End If
            Next
        End While
        Pcrs.Close()
        NC = NB
        SQL = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where vdate>=? and vdate<=? group by mach_no"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        ' This follows the same merge as realcoins, but into column 7 and the eleticket total.
        While Pcrs.Read
            Application.DoEvents()
            eleticket.Text = Val(eleticket.Text) + Pcrs.Item("credit")
            find = False
            For NC = 0 To NB - 1
                If ShowTable(NC, 0) = Pcrs.Item("mach_no") Then
                    ShowTable(NC, 7) = Pcrs.Item("credit")
                    find = True
                    Exit For
                End If
            Next
        End While
        Pcrs.Close()
        NC = NB
        SQL = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where vdate>=? and vdate<=? group by mach_no"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("?", bYYMMDD)
        pConnCom.Parameters.AddWithValue("?", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        ' This follows the same merge again, into column 8 and the realticket total.
        While Pcrs.Read
            Application.DoEvents()
            realticket.Text = Val(realticket.Text) + Pcrs.Item("credit")
            find = False
            For NC = 0 To NB - 1
                If ShowTable(NC, 0) = Pcrs.Item("mach_no") Then
                    ShowTable(NC, 8) = Pcrs.Item("credit")
                    find = True
                    Exit For
                End If
            Next
        End While
        Pcrs.Close()
        Finally
        PConn.Close()
        End Try
        ' Val turns the stored text back into numbers for the numeric columns, and an empty cell
        ' becomes 0.
        For NC = 0 To NB - 1
            Application.DoEvents()
            Grid1.Rows.Add(ShowTable(NC, 0), ShowTable(NC, 1), ShowTable(NC, 2), Val(ShowTable(NC, 3)), Val(ShowTable(NC, 4)), Val(ShowTable(NC, 5)), Val(ShowTable(NC, 6)), Val(ShowTable(NC, 7)), Val(ShowTable(NC, 8)))
        Next
        ' The ticket total is built only from the two ticket boxes, after every merge has
        ' finished.
        tickettotal.Text = Val(eleticket.Text) + Val(realticket.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Any error jumps to MyError, which shows Err.Description with Err.Number in a message
        ' box. An Excel window that was already opened stays open.
        On Error GoTo MyError
        Dim RowId, ColumnId As Integer
        Dim excelApp As Object
        ' Excel is created late-bound through COM, so the calls below are resolved at run time and
        ' need Excel installed.
        excelApp = CreateObject("excel.application")
        excelApp.Visible = True
        excelApp.workbooks.Add()
        ' Marking the new workbook as saved stops Excel from asking to save it when it is closed.
        excelApp.ActiveWorkbook.Saved = True
        excelApp.Sheets(1).Select()
        ' Only the first seven columns, A to G, are formatted, since Chr(65) is "A". Column B gets
        ' width 25 and the others 10. Columns A and B get one alignment value and the rest get
        ' another. The "@" format makes Excel keep the written values as text.
        For ColumnId = 0 To 6
            excelApp.Columns(Chr(65 + ColumnId)).Select()
            excelApp.selection.columnwidth = If(ColumnId = 1, 25, 10)
            excelApp.selection.HorizontalAlignment = If(ColumnId < 2, -4131, -4152)
            excelApp.selection.NumberFormatLocal = "@"
        Next
        ' Excel cells are 1-based. Headers go in row 1, and each grid row RowId goes to Excel row
        ' RowId+2.
        For ColumnId = 0 To Grid1.ColumnCount - 1
            excelApp.Cells(1, ColumnId + 1).Value = Me.Grid1.Columns.Item(ColumnId).HeaderText
        Next
        For RowId = 0 To Grid1.Rows.Count - 1
            For ColumnId = 0 To Grid1.ColumnCount - 1
                excelApp.Cells(RowId + 2, ColumnId + 1).Value = Me.Grid1.Rows(RowId).Cells(ColumnId).Value
            Next
        Next
        Exit Sub
MyError:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub
End Class
