' Builds a per-machine report of ticket quantities over a date range and can export it to Excel.
' The range comes from year/month/day text boxes. The load handler fills those boxes with today,
' sets the UI culture from the login area code, and copies connection strings from the login form;
' the query button depends on all of this. The query sums two tables, eleticket and realticket,
' through one ODBC connection. It merges both results by machine key in the shared ShowTable
' array, then fills, totals and sorts Grid1. The export button copies Grid1, headers and all rows,
' into a new Excel workbook.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Security.Permissions
Imports System.data.oledb
Imports System.Threading
Imports System.Globalization
Imports System.Resources
Public Class totalticket

    'For SR RF Reader define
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
    'For SR RF Reader define

    Dim codeB As String
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult

    Dim UserID, LogTime, LogDay As String
    Dim Mach_no, Mach_ser, Coin_NO As String, OpertorKind As String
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
    Dim MDBConn As New oledbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader

    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo
    Dim IsueLogDay As String
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim All_Mach As String

    ''' <summary>
    ''' Scratch table for merging rows. Columns 0 to 4 hold machine number, serial (blank unless
    ''' listok is checked), machine, eleticket quantity and realticket quantity. The query handler
    ''' clears only rows 0 to 2000 before reuse.
    ''' </summary>
    Dim ShowTable(20000, 6) As String
    Private Sub totalticket_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each part is zero-padded by prefixing "00" and keeping the last two characters. For
        ' example, hour 9 becomes Str " 9", trimmed to "9", then "009", then "09".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' Both dates are yyyy-mm-dd strings, later bound to the vdate range placeholders.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        RM = New System.Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly())
        ' Area codes T, C, V and E select a culture; any other code falls back to zh-TW. The
        ' culture is applied to the current thread's UI culture.
        Select Case My.Forms.userlogin.Area_Loca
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

        Mach_no = ""
        Mach_ser = ""
        Coin_NO = ""
        ' PCOINStr is the only connection string these handlers open; the others are only stored.
        VIPCARDStr = My.Forms.userlogin.VIPCard_Str
        WinGiftStr = My.Forms.userlogin.WinGift_Str
        PCOINStr = My.Forms.userlogin.PCOIN_Str
        MDBStr = My.Forms.userlogin.MDB_Str

    End Sub

    Private Sub button1_Click(sender As Object, e As EventArgs) Handles button1.Click
        ' An open PConn means a query is still reading, which is possible because DoEvents lets
        ' clicks through. A repeated click is therefore ignored rather than reopening the
        ' connection.
        If PConn.State = ConnectionState.Open Then
        Else
            ' Normalises user input. Val drops trailing junk ("2024x" becomes 2024), and Right
            ' pads "3" to "03". A three-digit entry such as "123" keeps only "23".
            byy.Text = Trim(Str(Val(byy.Text)))
            bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
            bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
            eyy.Text = Trim(Str(Val(eyy.Text)))
            emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
            edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)

            bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
            eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
            Dim credit As Int32
            Dim kk As Integer
            eleticket.Text = 0
            realticket.Text = 0
            total.Text = 0
            kk = 0
            Dim totalk As Integer
            totalk = 0
            Dim I As Integer
            For I = 0 To 2000
                ShowTable(I, 0) = ""
                ShowTable(I, 1) = ""
                ShowTable(I, 2) = ""
                ShowTable(I, 3) = ""
                ShowTable(I, 4) = ""
                ShowTable(I, 5) = ""
            Next
            Grid1.Rows.Clear()
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()
            ' Finally closes the reader and connection even if a query throws, so the open-state
            ' guard above does not block every later click.
            Try
            ' When checked, rows are per machine number and serial. When unchecked, rows are per
            ' machine number only and the serial is stored blank.
            If listok.Checked = True Then
                SQL = "select machno,machser,machine,sum(qty) credit from eleticket where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"

            Else
                SQL = "select machno,machser,machine,sum(qty) credit from eleticket where  machno<>''  and vdate>=? and vdate<=? group by machno"

            End If

            pConnCom = New OdbcCommand(SQL, PConn)
            ' ODBC binds ? placeholders by position, not name, so the begin date must be added
            ' before the end date.
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                Application.DoEvents()
                ' The label text doubles as the running sum; Val converts it back to a number on
                ' each row.
                eleticket.Text = Val(eleticket.Text) + Pcrs("credit")

                totalk = totalk + 1
                ShowTable(kk, 0) = Pcrs("machno")
                If listok.Checked = False Then
                    ShowTable(kk, 1) = ""
                Else
                    ShowTable(kk, 1) = Pcrs("machser")
                End If
                ShowTable(kk, 2) = Pcrs("machine")
                ShowTable(kk, 3) = Trim(Str(Pcrs("credit")))
                ' The realticket quantity starts at zero and is filled when the second query
                ' matches this key.
                ShowTable(kk, 4) = 0
                kk = kk + 1
            End While
            Pcrs.Close()
            If listok.Checked = True Then
                SQL = "select machno,machser,machine,sum(qty) credit from realticket where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"

            Else
                SQL = "select machno,machser,machine,sum(qty) credit from realticket where  machno<>''  and vdate>=? and vdate<=? group by machno"

            End If
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Pcrs = pConnCom.ExecuteReader

            ' realticket groups are merged into the eleticket rows. Example: eleticket gives A and
            ' B (kk=2, totalk=2), and realticket gives B and C. B is found at index 1 and sets
            ' column 4, while C is appended at index 2, making totalk 3.
            While Pcrs.Read
                Application.DoEvents()
                realticket.Text = Val(realticket.Text) + Pcrs("credit")

                Dim find As Boolean
                find = False
                ' Only the first kk rows, the ones from eleticket, are searched. GROUP BY makes
                ' each realticket key unique, so appended rows never need matching.
                For F As Integer = 0 To kk - 1
                    If listok.Checked = False Then
                        If ShowTable(F, 0) = Pcrs("machno") Then
                            ShowTable(F, 4) = Pcrs("credit")
                            find = True
                            Exit For
                        End If
                    Else
                        ' VB's And evaluates both comparisons; serial must match as well as
                        ' machine number.
                        If ShowTable(F, 0) = Pcrs("machno") And ShowTable(F, 1) = Pcrs("machser") Then
                            ShowTable(F, 4) = Pcrs("credit")
                            find = True
                            Exit For
                        End If
                    End If
                Next
                If find = False Then
                    ' totalk points past all eleticket rows and any earlier unmatched realticket
                    ' rows, so new keys never overwrite existing ones.
                    ShowTable(totalk, 0) = Pcrs("machno")
                    If listok.Checked = False Then
                        ShowTable(totalk, 1) = ""
                    Else
                        ShowTable(totalk, 1) = Pcrs("machser")
                    End If
                    ShowTable(totalk, 2) = Pcrs("machine")
                    ' A machine with only physical tickets shows 0 electronic tickets.
                    ShowTable(totalk, 3) = 0
                    ShowTable(totalk, 4) = Pcrs("credit")
                    totalk = totalk + 1
                End If
            End While
            Finally
                If Pcrs IsNot Nothing AndAlso Not Pcrs.IsClosed Then Pcrs.Close()
                PConn.Close()
            End Try

            ' Column 5 is the combined quantity. Column 6 is a "machno-machser" key, for example
            ' "M01-" when serials are not listed. Rows with a blank machine number are skipped.
            For I = 0 To totalk - 1
                If Not ShowTable(I, 0) = "" Then
                    Grid1.Rows.Add(ShowTable(I, 0), ShowTable(I, 1), ShowTable(I, 2), ShowTable(I, 3), ShowTable(I, 4), Val(ShowTable(I, 3)) + Val(ShowTable(I, 4)), ShowTable(I, 0) & "-" & ShowTable(I, 1))
                    ' The grand total adds both quantities for every row that was added to the
                    ' grid.
                    total.Text = Val(total.Text) + Val(ShowTable(I, 3)) + Val(ShowTable(I, 4))
                End If
            Next


            If Not Grid1.Rows.Count = 0 Then
                ' Sorting is textual on the key column, so "10-" comes before "9-".
                Grid1.Sort(Grid1.Columns(6), System.ComponentModel.ListSortDirection.Ascending)
            End If

            MsgBox("查詢完成", , "End")
        End If
    End Sub


    ''' <summary>
    ''' Reports realticket only, always grouped by machine and serial. It does not touch ShowTable
    ''' or the grid rows after clearing them. The total is recomputed on each row from whatever
    ''' eleticket currently shows.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        If PConn.State = ConnectionState.Open Then
        Else
            Grid1.Columns(3).HeaderText = "彩票出票數"
            byy.Text = Trim(Str(Val(byy.Text)))
            bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
            bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
            eyy.Text = Trim(Str(Val(eyy.Text)))
            emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
            edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)

            bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
            eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
            Dim credit As Int32
            Dim kk As Integer
            realticket.Text = 0
            Grid1.Rows.Clear()
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()
            SQL = "select machno,machser,machine,sum(qty) credit from realticket where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                Application.DoEvents()
                realticket.Text = Val(realticket.Text) + Pcrs("credit")
                ' This runs inside the loop, so total reflects the last row read.
                total.Text = Val(eleticket.Text) + Val(realticket.Text)
            End While
            Pcrs.Close()
            PConn.Close()
            MsgBox("查詢完成", , "End")
        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Drives Excel through late-bound COM automation, so it needs no compile-time reference. Any
    ''' failure, including Excel being absent, jumps to L0 and is shown in a message box.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim xls, xlssheet As Object
        On Error GoTo L0
        xls = CreateObject("excel.application")
        xls.Visible = True
        xls.workbooks.Add
        ' Marking the new workbook as saved stops Excel from prompting about it if the user closes
        ' without changes.
        xls.ActiveWorkbook.Saved = True
        Dim M, n, j, k As Integer
        With xls.Sheets(1)
            .Select()
            .Columns("A").Select()
            xls.selection.columnwidth = 10
            xls.selection.HorizontalAlignment = -4131
            ' Text format "@" keeps values such as machine numbers from being reinterpreted as
            ' numbers or dates.
            xls.selection.NumberFormatLocal = "@"
            .Columns("B").Select()
            xls.selection.columnwidth = 20
            xls.selection.HorizontalAlignment = -4131
            xls.selection.NumberFormatLocal = "@"
            .Columns("C").Select()
            xls.selection.columnwidth = 10
            xls.selection.HorizontalAlignment = -4131
            xls.selection.NumberFormatLocal = "@"
            .Columns("D").Select()
            xls.selection.HorizontalAlignment = -4152
            xls.selection.columnwidth = 30
            xls.selection.NumberFormatLocal = "@"
            .Columns("E").Select()
            xls.selection.HorizontalAlignment = -4152
            xls.selection.columnwidth = 10
            xls.selection.NumberFormatLocal = "@"
            .Columns("F").Select()
            xls.selection.HorizontalAlignment = -4152
            xls.selection.columnwidth = 10
            xls.selection.NumberFormatLocal = "@"
            .Columns("G").Select()
            xls.selection.HorizontalAlignment = -4152
            xls.selection.columnwidth = 10
            xls.selection.NumberFormatLocal = "@"
            ' Row 1 holds the headers, so grid row n goes to sheet row n+2, and grid column j goes
            ' to sheet column j+1.
            For M = 0 To Grid1.ColumnCount - 1
                .Cells(1, M + 1).Value = Grid1.Columns(M).HeaderText
            Next
            For n = 0 To Grid1.Rows.Count - 1
                For j = 0 To Grid1.ColumnCount - 1
                    .Cells(n + 2, j + 1).Value = Grid1.Rows(n).Cells(j).Value
                Next j
            Next n
        End With
        ' Returns before the error label so that a successful export does not show the error box.
        Exit Sub
L0:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub
End Class
