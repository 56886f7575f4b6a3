' Builds a monthly list of weeks for the user's branch, loads that branch's machine records for
' the chosen year and month from two SQL Server databases, then computes each machine's amount for
' a chosen week from an ODBC coin database. The load handler and the month buttons fill Grid1 with
' week ranges and Grid2 with machine rows through downmach. Clicking a week in Grid1 copies its
' range into begdate and enddate, which Button1_Click needs before it writes amounts into column
' 13 of Grid2. Label1 is shared: it first shows the branch number, then a row count, then a credit
' total.
Imports System.Data.OleDb
Imports System.Data
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Data.Odbc
Imports System.Globalization
Imports System.Resources
Imports System.Data.SqlClient
Public Class newmach
    Dim bDataOut(4) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    Dim Eater_NO(4) As Integer
    Dim Ban As String
    Dim senddata As String
    Dim Brano As String
    ''' <summary>
    ''' Offset that decides which weekday each listed week starts on: 1 gives Monday and 2 gives
    ''' Tuesday, through the formula used when building Grid1.
    ''' </summary>
    Dim Week_date As Integer
    Dim MDBConn As New OleDbConnection()
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader
    Dim MDBStr As String
    Dim SQL As String
    Dim FL_NO As String
    Dim LogTime As String
    Dim LogDay As String
    Dim Checksum As Long
    Dim myerror As Exception
    Dim PressSTOP As Integer
    Dim TransferMON As Integer
    Dim Kindno As Integer
    Dim WinGiftConn As New OdbcConnection
    Dim WinGiftConnCom As OdbcCommand
    Dim WinGiftStr As String
    Dim Winrs As OdbcDataReader
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim PConn As New OdbcConnection
    Dim PConnCom As OdbcCommand
    Dim Pcoinstr As String
    Dim PCrs As OdbcDataReader
    Dim KindCoin As String
    Dim Kind As String
    Dim KNo As Integer
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim SQL2Conn As New SqlConnection
    Dim SQL2ConnCom As SqlCommand
    Dim INtranet2Str As String
    Dim rs As SqlDataReader
    ''' <summary>
    ''' Besides running queries, its open state serves as a busy flag: downmach and Button1_Click
    ''' exit at once while it is open, so a click handled during Application.DoEvents cannot start a
    ''' second load.
    ''' </summary>
    Dim SQLConn As New SqlConnection
    Dim SQLConnCom As SqlCommand
    Dim INtranetStr As String
    Dim rs1 As SqlDataReader
    ''' <summary>
    ''' One style object shared by every highlighted cell, so changing it later recolours all of
    ''' them at once.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim vbFP As Font
    Dim vbHead As Font
    Private Property tnmenu As Object
    Private Sub newmach_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s, M As Date
        Dim I As Integer
        ' English users get 2, so their weeks start one day later than for other languages.
        Week_date = 1
        If userlogin.Lang_X = "E" Then
            Week_date = 2
        End If
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)

        INtranet2Str = userlogin.MIS2_Str
        INtranetStr = userlogin.MIS_Str
        WinGiftStr = userlogin.WinGift_Str
        Pcoinstr = userlogin.PCOIN_Str
        FL_NO = "A"
        Brano = ""
        SQL = "select * from system"

        ' The branch number comes from the login; if it is empty the form closes further down.
        Brano = userlogin.Branch_NO
        Label1.Text = Brano

        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        ' Normalises yy and mm to a valid first-of-month, so every later step can rebuild the date
        ' as yy-mm-01.
        If IsDate(yy.Text & "-" & mm.Text & "-01") Then
            M = CDate((yy.Text & "-" & mm.Text & "-01"))
            yy.Text = Trim(Str(Year(M)))
            mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(M))), 2)

            Dim K As Integer
            ' Moves from the 1st to the week start. Weekday counts Sunday as 1, so the start's
            ' weekday is Week_date+1. Example: with Week_date 1 and the 1st on a Wednesday (4), K
            ' = 1+1-4 = -2, which is the Monday before. With the 1st on a Sunday (1), K = 1, which
            ' is Monday the 2nd.
            K = Week_date + 1 - Weekday(CDate(yy.Text & "-" & mm.Text & "-01"), FirstDayOfWeek.Sunday)

            Grid1.Rows.Clear()
            s = DateAdd("d", K, CDate(yy.Text & "-" & mm.Text & "-01"))
            ' Compares zero-padded yyyymm strings, so text order matches date order. Weeks are
            ' added while their start stays within the month, so the last row can end in the next
            ' month and the first can begin in the previous one.
            Do While Trim(Str(Year(s))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(s))), 2) <= yy.Text & mm.Text
                ' Each row holds a start date and the date six days later, both as yyyy-MM-dd.
                Grid1.Rows.Add(Trim(Str(Year(s))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(s))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(s))), 2), Trim(Str(Year(DateAdd("d", 6, s)))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(DateAdd("d", 6, s)))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(DateAdd("d", 6, s)))), 2))
                s = DateAdd("d", 7, s)
            Loop
        End If

        If Brano = "" Then
            Me.Close()
        End If
        If userlogin.Lang_X = "C" Then
            I = 0
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            For Each Ctrl As Object In Me.Controls
                If TypeOf Me.Controls.Item(I) Is Label Then
                    Me.Controls.Item(I).Text = StrConv(Me.Controls.Item(I).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls.Item(I) Is Button Then
                    Me.Controls.Item(I).Text = StrConv(Me.Controls.Item(I).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls.Item(I) Is GroupBox Then
                    exChangSimpLe(Me.Controls.Item(I))
                End If
                If TypeOf Me.Controls.Item(I) Is Panel Then
                    exChangSimpLe(Me.Controls.Item(I))
                End If
                If TypeOf Me.Controls.Item(I) Is MenuStrip Then
                    exChangSimpLe(Me.Controls.Item(I))
                End If
                I = I + 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills Grid2 with one row per bd1 record of the branch and year that has a matching bb1/bd2
    ''' record. Label1 counts the rows added, and the connections are closed in Finally even if a
    ''' query throws.
    ''' </summary>
    Private Sub downmach()
        Dim kk As Integer
        Dim MonVal As String
        Dim iname As String
        kk = 0
        MonVal = ""
        If SQLConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Label1.Text = 0
        Grid2.Rows.Clear()
        Try
        SQLConn = New SqlConnection(INtranetStr)
        SQLConn.Open()
        SQL2Conn = New SqlConnection(INtranet2Str)
        SQL2Conn.Open()
        SQL = "select * from bd1  where pl1no=@pl1no and bb1yyyy=@bb1yyyy and bb1id<>'' and bd2wflag='Y' order by fe1no,bb1no,bb1id2"
        SQL2ConnCom = New SqlCommand(SQL, SQL2Conn)
        SQL2ConnCom.Parameters.AddWithValue("@pl1no", Brano)
        SQL2ConnCom.Parameters.AddWithValue("@bb1yyyy", yy.Text)
        rs = SQL2ConnCom.ExecuteReader
        Do While rs.Read
            Application.DoEvents()

            ' bd1 has one column per month (bd1m1 to bd1m12); the one matching mm becomes the
            ' month value in column 14.
            Select Case Val(mm.Text)
                Case 1
                    MonVal = rs("bd1m1")
                Case 2
                    MonVal = rs("bd1m2")
                Case 3
                    MonVal = rs("bd1m3")
                Case 4
                    MonVal = rs("bd1m4")
                Case 5
                    MonVal = rs("bd1m5")
                Case 6
                    MonVal = rs("bd1m6")
                Case 7
                    MonVal = rs("bd1m7")
                Case 8
                    MonVal = rs("bd1m8")
                Case 9
                    MonVal = rs("bd1m9")
                Case 10
                    MonVal = rs("bd1m10")
                Case 11
                    MonVal = rs("bd1m11")
                Case 12
                    MonVal = rs("bd1m12")
            End Select

            DColor.ForeColor = Color.White
            DColor.BackColor = Color.Red

            SQL = "select bb1.bb1eng engname,bb1.bb1name name,bd2.bd2hnum hnum,bd2.bd2lnum lnum,bd2.su1name1 suname,bd2.bb1fcost cost,bd2.bd2number bd2numberx ,bd2.bd2pi bd2pix,bd2.be1qty2 be1qty2x,bd2.bd2stop bd2stopx,bd2.bd2edate bd2edatex from bb1,bd2  where bb1.bb1no=bd2.bb1no and bb1.bb1no=@bb1no"
            iname = ""
            SQLConnCom = New SqlCommand(SQL, SQLConn)
            SQLConnCom.Parameters.AddWithValue("@bb1no", rs("bb1no"))
            rs1 = SQLConnCom.ExecuteReader
            ' A bd1 record with no bb1/bd2 match is skipped, so it is neither shown nor counted.
            If rs1.Read Then
                If userlogin.Lang_X = "E" Then
                    iname = rs1("engname")
                Else
                    iname = rs1("name")
                End If
                ' Column 13 starts at 0 and is later overwritten with the computed amount by
                ' Button1_Click.
                Grid2.Rows.Add(rs("pl1no"), rs("bb1no"), rs("bb1id2"), iname, rs("bb1id"), rs("fe1no"), rs("be1price"), rs1("hnum"), rs1("lnum"), rs1("suname"), rs1("cost"), rs1("bd2numberx"), rs1("bd2pix"), 0, MonVal, rs1("be1qty2x"))
                Grid2.CurrentCell = Grid2.Rows(Grid2.Rows.Count - 1).Cells(1)
                ' Items whose bd2stop flag is "Y" get a red name cell in column 3.
                If rs1("bd2stopx") = "Y" Then
                    Grid2(3, Grid2.CurrentCell.RowIndex).Style = DColor
                End If
                Label1.Text = Val(Label1.Text) + 1
            End If
            rs1.Close()

        Loop
        rs.Close()
        Finally
        SQL2Conn.Close()
        SQLConn.Close()
        End Try
        ' Amounts can only be computed after at least one load has run.
        Button1.Enabled = True
        Grid2.Columns(1).Frozen = True
        Grid2.Columns(3).Frozen = True
    End Sub
    Private Sub Hodaylist_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        ' Formats the last selected day as yyyy-MM-dd into LogDay.
        LogDay = Trim(Str(Year(e.End))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(e.End))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(e.End))), 2)
    End Sub

    Private Sub Hodaylist_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim s, M As Date
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)

        If IsDate(yy.Text & "-" & mm.Text & "-01") Then
            ' Next month: adds one month to the normalised first day, rebuilds the weeks with the
            ' same offset formula as the load handler, then reloads Grid2.
            M = DateAdd("m", 1, CDate(yy.Text & "-" & mm.Text & "-01"))
            yy.Text = Trim(Str(Year(M)))
            mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(M))), 2)

            Dim K As Integer
            K = Week_date + 1 - Weekday(CDate(yy.Text & "-" & mm.Text & "-01"), FirstDayOfWeek.Sunday)

            Grid1.Rows.Clear()
            s = DateAdd("d", K, CDate(yy.Text & "-" & mm.Text & "-01"))
            Do While Trim(Str(Year(s))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(s))), 2) <= yy.Text & mm.Text
                Grid1.Rows.Add(Trim(Str(Year(s))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(s))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(s))), 2), Trim(Str(Year(DateAdd("d", 6, s)))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(DateAdd("d", 6, s)))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(DateAdd("d", 6, s)))), 2))
                s = DateAdd("d", 7, s)
            Loop
            downmach()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim s, M As Date
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        If IsDate(yy.Text & "-" & mm.Text & "-01") Then
            ' Previous month: like Button3_Click but steps back one month, so January goes to
            ' December of the year before.
            M = DateAdd("m", -1, CDate(yy.Text & "-" & mm.Text & "-01"))
            yy.Text = Trim(Str(Year(M)))
            mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(M))), 2)

            Dim K As Integer
            K = Week_date + 1 - Weekday(CDate(yy.Text & "-" & mm.Text & "-01"), FirstDayOfWeek.Sunday)

            Grid1.Rows.Clear()
            s = DateAdd("d", K, CDate(yy.Text & "-" & mm.Text & "-01"))
            Do While Trim(Str(Year(s))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(s))), 2) <= yy.Text & mm.Text
                Grid1.Rows.Add(Trim(Str(Year(s))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(s))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(s))), 2), Trim(Str(Year(DateAdd("d", 6, s)))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(DateAdd("d", 6, s)))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(DateAdd("d", 6, s)))), 2))
                s = DateAdd("d", 7, s)
            Loop
            downmach()
        End If
    End Sub

    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        ' Copies the clicked week's start and end dates into the fields Button1_Click checks and
        ' queries with.
        begdate.Text = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value
        enddate.Text = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim idate As Date
        Dim R As Integer
        Dim Iqty As Double
        Dim Amount As Double
        Dim tmpDouble As Double
        tmpDouble = 0
        Amount = 0
        ' A string comparison of the padded yyyymm, which works because both sides have the same
        ' six-digit form.
        If yy.Text + mm.Text < "201704" Then
            MsgBox("日期格式有誤", 0, "結束")
            Exit Sub
        End If
        If begdate.Text = "" Or enddate.Text = "" Then
            MsgBox("日期有誤", 0, "結束")
            Exit Sub
        End If
        Label1.Text = 0
        If SQLConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        'CONNECT ODBC
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Grid2.Rows.Count = 0 Then
            Exit Sub
        End If
        Grid1.Enabled = False
        ' From here any error jumps to bye, which shows the message, closes PConn and re-enables
        ' Grid1.
        On Error GoTo bye
        '換算匯率
        PConn = New OdbcConnection(Pcoinstr)
        PConn.Open()

        SQL = "select * from system"
        PConnCom = New OdbcCommand(SQL, PConn)
        PCrs = PConnCom.ExecuteReader
        ' The rate defaults to creditvalue from the first row of system. It is replaced below when
        ' the period's totals can be used.
        If PCrs.Read() Then
            tmpDouble = PCrs("creditvalue")
        End If
        PCrs.Close()
        ' ODBC binds ? placeholders by position, so the order of parameters matters and their
        ' names are ignored.
        SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>=? and vtime<=?"
        PConnCom = New OdbcCommand(SQL, PConn)
        PConnCom.Parameters.AddWithValue("@vtime1", begdate.Text & " 00:00:00")
        PConnCom.Parameters.AddWithValue("@vtime2", enddate.Text & " 24:00:00")
        PCrs = PConnCom.ExecuteReader
        If PCrs.Read() Then
            If Not IsDBNull(PCrs("total")) Then
                If PCrs("total") <> 0 Then
                    ' The rate is money per credit for the period, rounded to 2 decimals. Example:
                    ' tmoney 1500 and total 600 give 2.5. A null or zero total keeps the default
                    ' rate, which avoids a division by zero.
                    tmpDouble = Math.Round(PCrs("tmoney") / PCrs("total"), 2, MidpointRounding.AwayFromZero)
                End If
            End If
        End If
        PCrs.Close()
        For R = 0 To Grid2.Rows.Count - 1
            Application.DoEvents()
            Amount = 0
            ' Sums credits plus last bonus for this row's machine number (column 1) and serial
            ' (column 2) within the selected week.
            SQL = "select vdate,machno,machser,sum(qty+lastbonus) credit from elecoins where  vdate>=? and vdate<=? and machno=? and machser=? group by machno,machser"
            PConnCom = New OdbcCommand(SQL, PConn)
            PConnCom.Parameters.AddWithValue("@vdate1", begdate.Text)
            PConnCom.Parameters.AddWithValue("@vdate2", enddate.Text)
            PConnCom.Parameters.AddWithValue("@machno", Convert.ToString(Grid2.Rows(R).Cells(1).Value))
            PConnCom.Parameters.AddWithValue("@machser", Convert.ToString(Grid2.Rows(R).Cells(2).Value))
            PCrs = PConnCom.ExecuteReader
            If PCrs.Read() Then
                If Not IsDBNull(PCrs("credit")) Then
                    ' Label1 collects the total credits over all rows. The amount is credits times
                    ' the rate, rounded to 1 decimal: 37 credits at 2.5 gives 92.5.
                    Label1.Text = Val(Label1.Text) + PCrs("credit")
                    Amount = Math.Round((PCrs("credit") * tmpDouble), 1, MidpointRounding.AwayFromZero)
                End If
            End If
            PCrs.Close()
            ' Rows with no matching coin records, or a null sum, get 0.
            Grid2.Rows(R).Cells(13).Value = Amount
        Next
        PConn.Close()
        MsgBox(GLanguage.GLang(userlogin.Lang_X, "msgdone"), 0, GLanguage.GLang(userlogin.Lang_X, "msgend"))
        Grid1.Enabled = True
        Exit Sub
bye:
        MsgBox(Err.Description, 0, "Error Code: " & Err.Number)
        PConn.Close()
        Grid1.Enabled = True
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The button stays disabled after one use; Button2 and Button3 still reload the grid.
        Button5.Enabled = False
        downmach()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
