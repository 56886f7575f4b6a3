' Windows form that lists electronic and physical ticket payouts for a chosen machine over a date
' range. On load it fills the date boxes with today and fills machdata with machine groups from
' machcurr. Choosing a group, then a series, then a coin number narrows All_Mach, an SQL filter
' fragment of OR'ed mach_no conditions ending in " and". button1_Click_1 splices that fragment
' into queries on subeleticket and subrealticket, fills Grid1 and sums quantities into eleticket,
' realticket and total. Each handler opens and closes PConn itself, using the PCOINStr connection
' string taken at load.
Imports System.Globalization
Imports System.Threading
Imports System.Data.Odbc
Imports System.Data.OleDb

Public Class machticket
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    '--- SR Card Reader ---
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    Dim vbQUITE As Boolean 'boolean 
    Dim Result As MsgBoxResult 'msgbox()函數返回值
    Dim UserID As String        'USER ID
    Dim LogTime, LogDay As String
    ''' <summary>
    ''' Mach_no, Mach_ser and Coin_NO hold the keys picked in the three combo boxes. Later handlers
    ''' reuse earlier ones as query parameters, so the series handler depends on Mach_no already
    ''' being set by a machine selection.
    ''' </summary>
    Dim Mach_no, Mach_ser, Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim PCOINStr As String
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
    '------ MIS ODBC --------
    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String
    '---------------------语言------
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo
    Dim IsueLogDay As String


    Dim Foreign, Cgift, Cmsg As Integer
    Dim bYYMMDD As String, eYYMMDD As String
    ''' <summary>
    ''' All_Mach is the filter prefix shared by the selection handlers and the query button; an
    ''' empty value means nothing is selected. Mach_X holds the full combo text and Mach_N its part
    ''' before the first hyphen.
    ''' </summary>
    Dim All_Mach, Mach_N, Mach_X As String

    Private Sub machticket_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '显示登入者的登入时间
        LogTime = Strings.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Strings.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Strings.Right("00" + Trim(Str(Second(TimeOfDay))), 2)

        ' Builds year-month-day text, padding month and day to two digits: month 3 gives
        ' Right("00" + "3", 2) = "03".
        LogDay = Trim(Str(Year(Today()))) + "-" + Microsoft.VisualBasic.Strings.Right("00" + Trim(Str(Month(Today()))), 2) + "-" + Microsoft.VisualBasic.Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today()))), 2)
        eyy.Text = Trim(Str(Year(Today())))
        emm.Text = Strings.Right("00" + Trim(Str(Month(Today()))), 2)
        edd.Text = Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today()))), 2)
        byy.Text = Trim(Str(Year(Today())))
        bmm.Text = Strings.Right("00" + Trim(Str(Month(Today()))), 2)
        bdd.Text = Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today()))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        '----------------------定义语言----------------------
        RM = New System.Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly())
        ' The UI culture follows userlogin.Area_Loca, and any unrecognised code falls back to
        ' zh-TW, so RM resource lookups resolve in that language.
        Select Case userlogin.Area_Loca
            Case "T"
                CI = New CultureInfo("zh-TW")
            Case "C"
                CI = New CultureInfo("zh-CN")
            Case "V"
                CI = New CultureInfo("vi")
            Case "E"
                CI = New CultureInfo("en-US")
            Case Else
                CI = New CultureInfo("zh-TW")
        End Select
        Thread.CurrentThread.CurrentUICulture = CI
        '----------------------------------------------------

        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        'connect Pcoin database
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        ' Grouping by machno gives one entry per machine number in the form "machno-machine". The
        ' leading blank item lets the user clear the selection.
        SQL = "select machno,machine from machcurr group by machno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        machdata.Items.Add("")
        While Pcrs.Read

            machdata.Items.Add(Pcrs("machno") & "-" & Pcrs("machine"))
        End While
        Pcrs.Close()
        PConn.Close()
    End Sub

    ''' <summary>
    ''' Clears the dependent series and coin lists so they never show entries from a previous
    ''' machine.
    ''' </summary>
    Private Sub machdata_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles machdata.SelectedIndexChanged
        coinno.Items.Clear()
        coinno.Text = ""
        machser.Items.Clear()
        machser.Text = ""
        machser.Items.Add("")
        ' A blank pick empties All_Mach, which makes the query button stop after clearing the
        ' results.
        If Mid(machdata.Text, 1, 1) = "" Then
            All_Mach = "" : Mach_N = ""
        Else
            Mach_X = machdata.Text
            ' IndexOf gives the zero-based position of the first hyphen, which equals the key's
            ' length: "A1-Slot" has its hyphen at 2, so Mid(…, 1, 2) = "A1". Items added by this
            ' form always contain a hyphen.
            Mach_N = Mid(machdata.Text, 1, Mach_X.IndexOf("-"))
            Mach_no = Mach_N
            All_Mach = "("
            'connect Pcoin database
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()

            ' Appends one "mach_no='x' or " term for each non-blank mach_no in the group, so the
            ' filter covers every unit of that machine.
            SQL = "select machser,machno,mach_no from machcurr where machno=? and mach_no<>'' order  by machser"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("machno", Mach_no)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                All_Mach = All_Mach & "mach_no='" & Pcrs("mach_no") & "' or "
            End While
            Pcrs.Close()

            ' Fills the series list with "machser-machno" items, one per series because of the
            ' grouping.
            SQL = "select machser,machno,mach_no from machcurr where machno=? group  by machser"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("machno", Mach_no)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                machser.Items.Add(Pcrs("machser") & "-" & Pcrs("machno"))
            End While
            Pcrs.Close()
            PConn.Close()

            ' "(" alone has length 1 and one term adds at least 15 characters, so a length over 12
            ' means at least one term was added. Cutting the last three characters removes "or "
            ' and leaves "(mach_no='A' or mach_no='B' ) and".
            If Len(All_Mach) > 12 Then
                All_Mach = Mid(All_Mach, 1, Len(All_Mach) - 3) & ") and"
            Else
                All_Mach = ""
            End If

        End If

    End Sub
    ''' <summary>
    ''' Same pattern as the machine handler, but scoped to the chosen machno and machser.
    ''' </summary>
    Private Sub machser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles machser.SelectedIndexChanged
        coinno.Items.Clear()
        coinno.Text = ""
        coinno.Items.Add("")
        If Mid(machser.Text, 1, 1) = "" Then
            All_Mach = "" : Mach_N = ""
        Else
            Mach_X = machser.Text
            Mach_N = Mid(machser.Text, 1, Mach_X.IndexOf("-"))
            Mach_ser = Mach_N
            All_Mach = "("
            'connect Pcoin database
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()

            SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? order by machser"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("machno", Mach_no)
            pConnCom.Parameters.AddWithValue("machser", Mach_ser)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                All_Mach = All_Mach & "mach_no='" & Pcrs("mach_no") & "' or "
            End While
            Pcrs.Close()

            SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? group by coinno"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("machno", Mach_no)
            pConnCom.Parameters.AddWithValue("machser", Mach_ser)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                coinno.Items.Add(Pcrs("coinno") & "-" & Pcrs("machser") & "-" & Pcrs("mach_no"))
            End While
            Pcrs.Close()

            PConn.Close()

            ' If no mach_no rows were found, the filter falls back to the machno and machser
            ' values instead. Single quotes are doubled so they stay valid SQL literals.
            If Len(All_Mach) > 12 Then
                All_Mach = Mid(All_Mach, 1, Len(All_Mach) - 3) & ") and"
            Else
                All_Mach = "machno='" & Replace(Mach_no, "'", "''") & "' and machser='" & Replace(Mach_ser, "'", "''") & "' and"
            End If
        End If

    End Sub
    ''' <summary>
    ''' Narrows the filter to the single mach_no of the chosen coin row. A blank coin pick leaves
    ''' the filter from the series selection unchanged.
    ''' </summary>
    Private Sub mach_no_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coinno.SelectedIndexChanged

        If Not Trim(coinno.Text) = "" Then
            Mach_X = coinno.Text
            Mach_N = Mid(coinno.Text, 1, Mach_X.IndexOf("-"))

            Coin_NO = Mach_N
            All_Mach = "("
            'connect Pcoin database
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()

            SQL = "select * from machcurr where machno=? and machser=? and coinno=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("machno", Mach_no)
            pConnCom.Parameters.AddWithValue("machser", Mach_ser)
            pConnCom.Parameters.AddWithValue("coinno", Coin_NO)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                All_Mach = All_Mach & "mach_no='" & Pcrs("mach_no") & "') and"
            End If
            Pcrs.Close()

            PConn.Close()

        End If
    End Sub
    Private Sub button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        ' Application.DoEvents in the read loops lets the button be clicked again while a query
        ' runs. An open PConn means a query is still in progress, so the second click returns.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        ' Normalises the typed dates before building the parameters: month "3" becomes "03", and
        ' the year passes through Val, so non-numeric text becomes "0".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Strings.Right("00" + Trim(bmm.Text), 2)
        bdd.Text = Strings.Right("00" + Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Strings.Right("00" + Trim(emm.Text), 2)
        edd.Text = Strings.Right("00" + Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        eleticket.Text = 0
        realticket.Text = 0
        total.Text = 0
        Grid1.Rows.Clear()
        ' The totals and grid are cleared first, so with no selection the form shows an empty
        ' result.
        If All_Mach = "" Then
            Exit Sub
        End If

        ' Disables the selectors so All_Mach cannot change while the rows are being read. The
        ' Finally block re-enables them.
        machdata.Enabled = False : machser.Enabled = False : coinno.Enabled = False
        Try
        'connect Pcoin database
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        '-------------------------
        '電子出票
        '-------------------------
        SQL = "select * from subeleticket where " & All_Mach & " mach_no<>'' and vdate>=? and vdate<=? order by vdate desc,vtime desc"
        ' The filter's trailing " and" joins onto mach_no<>''. The ? placeholders are positional,
        ' so the begin-date parameter must be added before the end date.
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            ' Each electronic ticket row adds its qty to the running electronic total kept in the
            ' text box.
            eleticket.Text = Val(eleticket.Text) + Pcrs("qty")

            ' Each value starts as the raw key and is replaced when a lookup finds a row. The card
            ' shows as memberno from cardno, and the machine shows as "machser-coinno" from
            ' machcurr.
            Dim str1 As String = Pcrs("mach_no"), str0 As String = Pcrs("card_no")
            'member no
            SQL = "select * from cardno where card_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("card_no", Pcrs("card_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                str0 = rs("memberno")
            End If
            rs.Close()

            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("mach_no", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                str1 = rs("machser") & "-" & rs("coinno")
            End If
            rs.Close()

            ' Electronic quantities go in the fifth grid column with 0 in the fourth. Physical
            ' rows below swap them, so each column holds one ticket type.
            Grid1.Rows.Add(Pcrs("vdate"), Pcrs("vtime"), str1, 0, Pcrs("qty"), str0, Pcrs("subcard_no"))

        End While
        Pcrs.Close()
        '--------------------
        '實體出票
        '--------------------
        SQL = "select * from subrealticket where " & All_Mach & " mach_no<>''and vdate>=? and vdate<=? order by vdate desc,vtime desc"
        ' Same date and machine filter as the electronic query, applied to the physical ticket
        ' table.
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            realticket.Text = Val(realticket.Text) + Pcrs("qty")
            Dim str1 As String = Pcrs("mach_no")
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("mach_no", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                str1 = rs("machser") & "-" & rs("coinno")
            End If
            rs.Close()
            ' Physical tickets have no card, so the member and sub-card columns stay blank.
            Grid1.Rows.Add(Pcrs("vdate"), Pcrs("vtime"), str1, Pcrs("qty"), 0, "", "")

        End While
        Pcrs.Close()

        Finally
            ' Closing here, even when a query throws, resets the open-state check that blocks
            ' repeated clicks.
            PConn.Close()
            machdata.Enabled = True : machser.Enabled = True : coinno.Enabled = True
        End Try
        ' The grand total is the sum of the two running totals after both passes have finished.
        total.Text = Val(realticket.Text) + Val(eleticket.Text)
        MsgBox("查詢完成", , "End")

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
