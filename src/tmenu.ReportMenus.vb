' Holds click handlers for the main menu form tmenu. Most of them only open another window with
' Show, and one checks a user permission slot first. The postal-code handler is different: it
' rebuilds the CITYCODE and AREACODE tables on the PCOINStr connection from the same-named tables
' on the VIPCARDStr connection, using class-level connection, command, reader and SQL fields, and
' then reports completion.
Imports System.Data.Odbc

Partial Public Class tmenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks the user to confirm, then copies city and area code rows into the target database. The
    ''' target tables are dropped and rebuilt on every run, so running it twice gives the same rows,
    ''' not duplicates, and target rows missing from the source are lost.
    ''' </summary>
    Private Sub Data12ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Data12ToolStripMenuItem.Click
        '郵遞區號
        Result = MsgBox("是否下載郵遞區號?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "下載郵遞區號")
        If Result = MsgBoxResult.No Then Exit Sub

        ' This connection opens before the Try, so if Open throws here the Finally does not run,
        ' and nothing else has been opened yet.
        VIPConn = New OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        Try

        ' If this Open throws, the Finally still runs and closes both connections.
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        '縣市別
        SQL = "drop table if exists CITYCODE ;"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()

        SQL = "create table if not exists  CITYCODE  (citycode char(2) default '',cityname char(20) default '') ENGINE=MyISAM DEFAULT CHARSET=utf8;"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()

        ' The index is built on the empty table before the copy, so it is updated row by row as
        ' the inserts run.
        SQL = "create index citycode on CITYCODE (citycode);"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()

        '鄉鎮市區
        SQL = "drop table if exists AREACODE ;"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()

        ' The defined column order is (citycode, cityarea, areacode). The insert below names its
        ' columns in a different order, so this order does not affect the copy.
        SQL = "create table if not exists AREACODE  (citycode char(2) default '',cityarea char(20) default '',areacode char(5) default '') ENGINE=MyISAM DEFAULT CHARSET=utf8;"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()

        SQL = "create index areacode on AREACODE (areacode);"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()

        ' Source columns are read by name, so extra source columns are ignored. A missing named
        ' column makes the reader throw when that row is read.
        SQL = "select *  from CITYCODE order by citycode"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        rs1 = VIPConnCom.ExecuteReader()

        Do While rs1.Read = True
            ' ODBC binds ? markers by position, not by parameter name, so the AddWithValue calls
            ' must stay in the same order as the column list. Each row gets its own command.
            ' MyISAM has no transactions, so a failure partway through leaves the rows already
            ' copied.
            SQL = "insert into CITYCODE (citycode,cityname) values (?,?)"
            pConnCom = New OdbcCommand(SQL, PConn)
            ' Codes are copied as text, and a NULL code becomes an empty string because
            ' DBNull.ToString returns "". Names go through tTransfer instead.
            pConnCom.Parameters.AddWithValue("citycode", rs1("citycode").ToString())
            pConnCom.Parameters.AddWithValue("cityname", tTransfer(rs1("cityname")))
            pConnCom.ExecuteNonQuery()
        Loop
        ' The first reader is closed here so that rs1 can be reused for the area query on the same
        ' VIPConn.
        rs1.Close()

        SQL = "select *  from AREACODE order by citycode,areacode"
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        rs1 = VIPConnCom.ExecuteReader()

        Do While rs1.Read = True
            ' The order citycode, areacode, cityarea matches the three parameters added below. For
            ' example, a source row with citycode 01 and areacode 100 is stored with its cityarea
            ' passed through tTransfer.
            SQL = "insert into AREACODE (citycode,areacode,cityarea) values (?,?,?)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("citycode", rs1("citycode").ToString())
            pConnCom.Parameters.AddWithValue("areacode", rs1("areacode").ToString())
            pConnCom.Parameters.AddWithValue("cityarea", tTransfer(rs1("cityarea")))
            pConnCom.ExecuteNonQuery()

        Loop
        Finally
            ' This also closes the second reader, which the Try never closes itself. The reader is
            ' closed before its connection. After the Finally runs, any exception still
            ' propagates.
            If rs1 IsNot Nothing Then rs1.Close()
            PConn.Close()
            VIPConn.Close()
        End Try

        ' This line runs only when the whole Try finished without an exception.
        MsgBox("下載完成.", ,"END")

    End Sub

    ''' <summary>
    ''' Show opens the window modelessly, so the menu stays usable while it is open. The other
    ''' Show-only handlers below work the same way.
    ''' </summary>
    Private Sub report07ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles report07ToolStripMenuItem.Click
        '每台機台報表
        tmatreport.Show()
    End Sub

    Private Sub Keyin07ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Keyin07ToolStripMenuItem.Click
        '新機套入
        newmach.Show()
        ' Exit Sub directly before End Sub changes nothing. The same holds in the handlers further
        ' down.
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clicking this item runs no code.
    ''' </summary>
    Private Sub TransferToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TransferToolStripMenuItem.Click
    End Sub

    Private Sub Front12ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles Front12ToolStripMenuItem1.Click
        ' A value of 0 in User_level slot 10 blocks the member window, and any other value lets it
        ' open. The refusal message appends the value of slot 18.
        If userlogin.User_level(10) = 0 Then
            MsgBox("未開此權限" & userlogin.User_level(18), MsgBoxStyle.OkOnly, "取消交易")
            Exit Sub
        End If
        '會員登錄
        memberlist.Show()
        Exit Sub

    End Sub

    Private Sub System03ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles System03ToolStripMenuItem.Click
        setpromo.Show()
    End Sub

    Private Sub Report021ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report021ToolStripMenuItem.Click
        bill.Show()
    End Sub

    Private Sub Report022ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report022ToolStripMenuItem.Click
        restlist.Show()
    End Sub

    Private Sub Report024ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report024ToolStripMenuItem.Click
        salelist.Show()
    End Sub

    Private Sub Report031ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report031ToolStripMenuItem.Click
        substock.Show()
    End Sub

    ''' <summary>
    ''' Opens the petty-cash window. No permission check is made here, unlike the member handler
    ''' above.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem15.Click
        '零用金
        rfloat.Show()
    End Sub

    Private Sub Data11ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Data11ToolStripMenuItem.Click
        newstore.Show()
    End Sub

    Private Sub Data13ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Data13ToolStripMenuItem.Click
        spend.Show()
    End Sub

    Private Sub Data07ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Data07ToolStripMenuItem.Click
        updatereport.Show()
    End Sub

    Private Sub Report01ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report01ToolStripMenuItem.Click
        paybox.Show()
    End Sub

    Private Sub Report052ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report052ToolStripMenuItem.Click
        astatistic.Show()
    End Sub

    Private Sub Report053ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report053ToolStripMenuItem.Click
        bstatistic.Show()
    End Sub

    Private Sub Report033ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report033ToolStripMenuItem.Click
        lottery.Show()
    End Sub

    Private Sub Report057ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report057ToolStripMenuItem.Click
        fstatistic.Show()
    End Sub

    Private Sub Report032ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report032ToolStripMenuItem.Click
        stock.Show()
    End Sub

    Private Sub Report055ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report055ToolStripMenuItem.Click
        dstatistic.Show()
    End Sub

    Private Sub Report056ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report056ToolStripMenuItem.Click
        estatistic.Show()
    End Sub

    Private Sub Report054ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report054ToolStripMenuItem.Click
        cstatistic.Show()
    End Sub

    Private Sub Report058ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report058ToolStripMenuItem.Click
        gstatistic.Show()
    End Sub

    ''' <summary>
    ''' Opens the token report. There are no other steps before or after Show.
    ''' </summary>
    Private Sub Report051ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report051ToolStripMenuItem.Click
        '代幣報表
        coinval.Show()

    End Sub

    Private Sub Inquire17ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Inquire17ToolStripMenuItem.Click
        hubcoinrate.Show()
    End Sub

    ''' <summary>
    ''' Clicking this item runs no code, so only its sub-items do anything.
    ''' </summary>
    Private Sub Front12ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Front12ToolStripMenuItem.Click
        'web購買
    End Sub

    Private Sub Front123ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Front123ToolStripMenuItem.Click
        'urlsmall
        urlsmall.Show()

    End Sub

    Private Sub Front121ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Front121ToolStripMenuItem.Click
        '暫存
        tempcard.Show()
    End Sub

    Private Sub Front122ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Front122ToolStripMenuItem.Click
        'trade issue back
        smallcard.Show()
    End Sub

    Private Sub Report023ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Report023ToolStripMenuItem.Click
        '交易
        payment.Show()
    End Sub

    Private Sub Inquire18ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Inquire18ToolStripMenuItem.Click
        issuelist.Show()
    End Sub

    Private Sub System12ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles System12ToolStripMenuItem1.Click
        cleangift.Show()
    End Sub

    Private Sub Take05ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles Take05ToolStripMenuItem1.Click
        idlegift.Show()
    End Sub

    Private Sub Front124ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Front124ToolStripMenuItem.Click
        'seek small
        seeksmall.Show()
    End Sub

    ''' <summary>
    ''' Opens the machine-wash window. The Exit Sub below changes nothing.
    ''' </summary>
    Private Sub Take06ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Take06ToolStripMenuItem.Click
        '洗台
        gifttotal.Show()
        Exit Sub

    End Sub

    Private Sub Inquire19ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Inquire19ToolStripMenuItem.Click
        tokensave.Show()
    End Sub

    ''' <summary>
    ''' Opens the machine-number settings window without any permission check.
    ''' </summary>
    Private Sub Data05ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Data05ToolStripMenuItem.Click
        '機號設定
        seekmach.Show()
        Exit Sub
    End Sub

    Private Sub Front072ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Front072ToolStripMenuItem.Click
        '開Bonus
        bonusonline.Show()
    End Sub

    Private Sub Day054ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Day054ToolStripMenuItem.Click
        disexglist.Show()
    End Sub

    Private Sub Day055ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Day055ToolStripMenuItem.Click
        ' Opens the daily exchange list. Like the other Show-only handlers, it passes no data to
        ' the window.
        exgdaylist.Show()
    End Sub
End Class
