Imports System.Data.Odbc

' The data the program stands on: the login's schema upgrade, comports in alderix.mdb (the Jet
' stand-in), and a SQL Server job (the stand-in's MariaDB database intranet).
Public Class DataTests

    ' Runs one statement on the MariaDB database that stands in for SQL Server's intranet.
    Private Shared Sub Intranet(sql As String, ParamArray values() As Object)
        ' Each call opens and disposes its own connection, so every statement commits on its own
        ' and no transaction is shared between calls; an error from the driver goes up and fails
        ' the test.
        Using conn As New OdbcConnection("Driver={MariaDB Unicode};Server=127.0.0.1;Database=intranet;Uid=mis;Pwd=mis")
            conn.Open()
            Using cmd As New OdbcCommand(sql, conn)
                For Each v In values
                    ' ODBC parameters are positional: each "?" in sql takes the next entry of
                    ' values in order, and the name passed here is ignored, so the count and order
                    ' of values must match the placeholders.
                    cmd.Parameters.AddWithValue("?", v)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Test> Public Sub LoginUpgradesTheFreshSchema()
        ' Session.Menu runs the login that performs the upgrade, and every check below reads its
        ' result, so it has to come first.
        Session.Menu()
        ' The count reaches 6 only if every one of the six named columns exists on cardno.
        Assert.That(Scalar("PCOIN", "select count(*) from information_schema.columns where table_schema='pcoin' and table_name='cardno' and column_name in ('used','uptime','expdate','leveldate','levelamount','prebrano')"), [Is].EqualTo(6))
        Assert.That(Scalar("PCOIN", "select count(*) from information_schema.tables where table_schema='pcoin' and table_name in ('outelecoins','outsubelecoins','eateronline','bonusonline')"), [Is].EqualTo(4))
        ' information_schema.statistics holds one row per indexed column, so an index over several
        ' columns counts more than once; at least 2 means both names are present.
        Assert.That(Scalar("PCOIN", "select count(*) from information_schema.statistics where table_schema='pcoin' and table_name='handcredit' and index_name in ('memberno','member_no')"), [Is].GreaterThanOrEqualTo(2))
        ' The columns added to the seeded row take the defaults the upgrade gives them.
        Assert.That(Scalar("PCOIN", "select concat(cloudy,'/',elecoinonly,'/',lcoinout,'/',ch_level,'/',update_money) from system"), [Is].EqualTo("1/0/300/6000/12000"))
        ' Does.Contain instead of equality, because the reported default can come back formatted
        ' (quoted or with decimals) rather than as the bare number.
        Assert.That(Scalar("WINGIFT", "select column_default from information_schema.columns where table_schema='wingift' and table_name='system' and column_name='exrate'"), Does.Contain("100"))
        ' lower() keeps the comparison independent of the case the server reports column_type in.
        Assert.That(Scalar("WINGIFT", "select lower(column_type) from information_schema.columns where table_schema='wingift' and table_name='money' and column_name='money'"), [Is].EqualTo("double(12,2)"))
        Assert.That(Scalar("WINGIFT", "select lower(column_type) from information_schema.columns where table_schema='wingift' and table_name='tmat' and column_name='unpri'"), [Is].EqualTo("double(13,6)"))
        ' alderix.mdb (shipped without it) gets comports.pos_ready at the login's start.
        Dim mdb = Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(IO.Path.Combine(Application.StartupPath, "alderix.mdb")))
        ' The .mdb is searched as raw ASCII bytes, so this passes only if the column definition
        ' text is stored unencoded in the file.
        Assert.That(mdb, Does.Contain("pos_ready int default '0'"))
    End Sub

    <Test> Public Sub SetsystemSavesComportsInTheMdb()
        Session.Menu()
        Dim f = Session.Open("System01ToolStripMenuItem", "setsystem")
        ' Read through the Jet stand-in: the same row the login read.
        Assert.That(Ctl(f, "booth").Text, [Is].EqualTo(Ctl(AppForm("userlogin"), "booth").Text))
        Assert.That(Ctl(f, "readera").Text, [Is].EqualTo("NULL"))
        Assert.That(Ctl(f, "ticketprinter").Text, [Is].EqualTo("PDF"))
        Dim oldBooth = Ctl(f, "booth").Text, oldEatera = Ctl(f, "eatera").Text
        ' Builds a mark from "9" and the time as six digits, e.g. 14:03:07 gives "9140307", so the
        ' value differs from one written at another time of day.
        Dim mark = "9" & Format(Now, "HHmmss")
        Ctl(f, "booth").Text = mark
        Ctl(f, "eatera").Text = "3"
        Dialogs.Start()
        ' Button1 saves; Dialogs.Start and Stop bracket the click so any message box the save
        ' raises is handled by the Dialogs helper.
        Click(f, "Button1")
        Dialogs.Stop()
        ' A successful save closes the screen.
        Assert.That(IsOpen("setsystem"), [Is].False)
        Dim mdb = IO.File.ReadAllBytes(IO.Path.Combine(Application.StartupPath, "alderix.mdb"))
        ' Finding the mark in the file bytes shows the save reached alderix.mdb and not only the
        ' form.
        Assert.That(Text.Encoding.ASCII.GetString(mdb), Does.Contain(mark))

        ' Reopening the screen reads the saved booth and eatera back from the file.
        f = Session.Open("System01ToolStripMenuItem", "setsystem")
        Assert.That(Ctl(f, "booth").Text, [Is].EqualTo(mark))
        Assert.That(Ctl(f, "eatera").Text, [Is].EqualTo("3"))
        ' Restores the original booth and eatera so later tests see the row unchanged; this second
        ' save is not bracketed by Dialogs.Start.
        Ctl(f, "booth").Text = oldBooth
        Ctl(f, "eatera").Text = oldEatera
        Click(f, "Button1")
    End Sub

    <Test> Public Sub NewsuppDownloadsSuppliersAndImportsThemIntoSupp()
        ' Supplier codes are "S" plus the time, e.g. S140307, with suffixes 1 and 2 for the two
        ' rows that should be imported.
        Dim code = "S" & Format(Now, "HHmmss")
        Intranet("insert into su1 (compno,comp,ecomp,jointer,num,tel1,fax,compadd,su1addr,exp) values (?,?,?,?,?,?,?,?,?,?)",
                 code & "1", "Alpha Toys Ltd", "Alpha", "Chen", "12345678", "02-1111", "02-2222", "Taipei 1", "Taipei 2", "note1")
        ' An empty comp exercises the fallback to ecomp in the grid and in supp.
        Intranet("insert into su1 (compno,comp,ecomp) values (?,'',?)", code & "2", "Beta")
        ' An empty compno makes this row one that must be skipped.
        Intranet("insert into su1 (compno,comp,ecomp) values ('',?,?)", "Ghost " & code, "Ghost")
        ' A row already in supp that must be gone after the import, showing the import replaces
        ' the table's contents.
        Exec("WINGIFT", "insert into supp (compno,comp) values (?,?)", "OLD" & code, "stale")

        Dim f = Session.Open("Data09ToolStripMenuItem", "newsupp")
        ' DialogResult.Yes answers the download confirmation with Yes.
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button7")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.EqualTo("下載廠商: 是否要下載廠商?"))
        Dim grid = CType(Ctl(f, "Grid1"), DataGridView)
        ' Maps the code column to the name column; ToDictionary throws if two rows share a code,
        ' so a duplicate code fails here.
        Dim rows = grid.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells(1).Value))
        Assert.That(rows(code & "1"), [Is].EqualTo("Alpha Toys Ltd"))
        Assert.That(rows(code & "2"), [Is].EqualTo("Beta"), "a blank full name shows the short name")
        Assert.That(rows.Values, Has.None.Contains("Ghost"), "a supplier without a code is left out")
        ' datalist must show the number of rows in the grid.
        Assert.That(Ctl(f, "datalist").Text, [Is].EqualTo(CStr(grid.Rows.Count)))

        ' Button1 imports the grid into supp.
        Click(f, "Button1")
        Assert.That(Scalar("WINGIFT", "select count(*) from supp where compno=?", "OLD" & code), [Is].EqualTo(0))
        ' supp must hold exactly the rows in the grid, no more and no fewer.
        Assert.That(Scalar("WINGIFT", "select count(*) from supp"), [Is].EqualTo(grid.Rows.Count))
        ' The order shows how su1 columns land in supp: num goes to licno, tel1 to stel, fax to
        ' sfax, compadd to sadd, su1addr to sladd and exp to note.
        Assert.That(Scalar("WINGIFT", "select concat_ws('|',comp,ecomp,licno,jointer,stel,sfax,sadd,sladd,note) from supp where compno=?", code & "1"),
                    [Is].EqualTo("Alpha Toys Ltd|Alpha|12345678|Chen|02-1111|02-2222|Taipei 1|Taipei 2|note1"))
        Assert.That(Scalar("WINGIFT", "select comp from supp where compno=?", code & "2"), [Is].EqualTo("Beta"))
        f.Close()
    End Sub
End Class
