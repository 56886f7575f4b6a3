' Lists the exglist rows whose vtime falls in a chosen date range and whose ban is 'D', shows them
' in GRID1 with a row count and a computed total, and prints or previews the listing. Load copies
' session settings from userlogin and fills the date boxes with today. Button1 normalizes the
' dates, reads the rows over ODBC and adds up the count in Label5 and the total in Label7. Button2
' copies the grid into the shared PTdata buffer and resets the paging counters, and
' sPrintDoc_PrintPage then draws that buffer one page per call. Button2 stays disabled while a
' query runs.
Imports System.Data.OleDb
Imports System.Data.Odbc
Public Class disexglist
    Dim VoiceLang As String
    Dim HttpClient
    Dim PostData, Txt_Str, JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim Coinout_loss As Integer
    Dim ReaderReady As Boolean = False
    Dim PressSTOP As Integer = 0
    Public xKindno As String
    Public bDataOut(10) As Byte
    Public ATMData(5) As Byte
    Public Token_port As Integer
    Public Stop_Paper As Boolean
    Public End_t As Boolean
    Public Paper_port As Integer
    Dim Note As String
    Dim B_Note(8) As String
    Dim Data_Note As String = ""
    Dim Data_Dig As Integer = 0
    Dim rnd = New Random
    Dim Booth As String
    Dim Start_cardIn As Boolean
    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String

    Dim AreaStr As String


    Dim vbQUITE As Boolean
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim Result As MsgBoxResult
    Dim bYYMMDD As String
    Dim eYYMMDD As String

    Dim FunConn As New OdbcConnection
    Dim FunConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader

    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand

    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader


    Dim LogTime As String
    Dim LogDay As String
    Dim hubqty As Integer
    Dim Checksum As Long
    Dim myerror As Exception
    Dim Unpri As Double
    Dim Unpoint As Double
    Dim Unrate As Double


    Private Sub disexglist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        URL = userlogin.Branch_Url
        Dim i As Integer
        Start_cardIn = True
        vbQUITE = False

        ' Builds a yyyy-MM-dd string. Right("00" & ..., 2) left-pads single digits, so month 3
        ' becomes "03".
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Second(TimeOfDay))), 2)
        xKindno = "A"
        Booth = userlogin.Booth_No
        AreaStr = userlogin.Area_Loca
        Unpri = userlogin.UN_Price
        Unpoint = userlogin.UN_Point
        Unrate = userlogin.UN_Rate
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        GRID1.EnableHeadersVisualStyles = False
        For i = 0 To GRID1.Columns.Count - 1
            GRID1.Columns(i).HeaderCell.Style.ForeColor = Color.Brown
        Next i
        ' Twenty-two blank rows give the grid a filled look before any query runs. Button1 clears
        ' them.
        GRID1.Rows.Clear()
        For i = 1 To 22
            GRID1.Rows.Add("")
        Next


        ' Both ends of the range start at today, split into year, month and day boxes that Button1
        ' reads back.
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 24:00:00"
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Normalizes what the user typed. Val turns a non-numeric year into 0. Right("00" & x, 2)
        ' pads "3" to "03" but keeps only the last two characters, so "123" becomes "23".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        ' Printing is blocked and both counters restart from zero until the new result set has
        ' been fully read.
        Button2.Enabled = 0
        Label5.Text = 0
        Label7.Text = 0
        ' While a query is reading, WinConn is open. A click made during DoEvents therefore falls
        ' into this empty branch and does nothing. Button2 also stays disabled in that case.
        If WinConn.State = ConnectionState.Open Then
        Else
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            GRID1.Rows.Clear()

            ' ODBC parameters are positional. The two "?" markers take the begin and end strings
            ' in the order they are added, and the "@" names play no part in the match.
            SQL = "select * from exglist where vtime between ? and ? and ban='D' order by vtime"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@bvtime", bYYMMDD)
            WinConnCom.Parameters.AddWithValue("@evtime", eYYMMDD)
            Winrs = WinConnCom.ExecuteReader

            While Winrs.Read
                ' Pumps UI messages during a long read so the form keeps repainting. This is also
                ' what allows the re-entrant click handled above.
                System.Windows.Forms.Application.DoEvents()
                ' The seventh cell is qty times Math.Round(untick * exrate / 100). Math.Round uses
                ' banker's rounding: untick 15 and exrate 50 give 7.5, which rounds to 8, so qty 3
                ' shows 24. Untick 5 and exrate 50 give 2.5, which rounds to 2.
                GRID1.Rows.Add(Winrs("vtime"), Winrs("giftno"), Winrs("gift"), Winrs("untick"), Winrs("qty"), Winrs("exrate"), Winrs("qty") * Math.Round((Winrs("untick") * Winrs("exrate") / 100)), Winrs("memberno"), Winrs("member_no"), Winrs("cardno"))

                Label5.Text = Val(Label5.Text) + 1
                ' The total is rebuilt from the label's own text through Val on each row, using
                ' the same rounded product as the grid cell, so Label7 matches the column sum.
                Label7.Text = Val(Label7.Text) + (Winrs("qty") * Math.Round((Winrs("untick") * Winrs("exrate") / 100)))
            End While
            Finally
                ' Runs even if the query or a row conversion throws. The reader and connection are
                ' closed, so the next click finds WinConn closed and can query again.
                If Winrs IsNot Nothing Then Winrs.Close()
                WinConn.Close()
            End Try
            ' Reached only when the read loop finishes without an exception. On an error Button2
            ' stays disabled.
            MsgBox("結束", MsgBoxStyle.OkOnly, "End")
            Button2.Enabled = 1
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Resets the paging state that sPrintDoc_PrintPage advances. Lines is set to 45 here,
        ' replacing the field default of 50, so each printed page holds 45 data rows.
        TotalLines = 0
        Page = 0
        Count = 0
        Lines = 45
        ' Copies every grid cell into PTdata as strings. The print handler later draws columns 0
        ' to 6 and 9, so columns 7 and 8 are copied but never printed.
        For i = 0 To GRID1.Rows.Count - 1
            PTdata(TotalLines, 0) = GRID1.Rows(i).Cells(0).Value
            PTdata(TotalLines, 1) = GRID1.Rows(i).Cells(1).Value
            PTdata(TotalLines, 2) = GRID1.Rows(i).Cells(2).Value
            PTdata(TotalLines, 3) = GRID1.Rows(i).Cells(3).Value
            PTdata(TotalLines, 4) = GRID1.Rows(i).Cells(4).Value
            PTdata(TotalLines, 5) = GRID1.Rows(i).Cells(5).Value
            PTdata(TotalLines, 6) = GRID1.Rows(i).Cells(6).Value
            PTdata(TotalLines, 7) = GRID1.Rows(i).Cells(7).Value
            PTdata(TotalLines, 8) = GRID1.Rows(i).Cells(8).Value
            PTdata(TotalLines, 9) = GRID1.Rows(i).Cells(9).Value
            TotalLines += 1

        Next
        ' Yes opens the preview dialog. No shows the printer dialog and prints only if the user
        ' confirms it.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Shared print buffer filled by Button2_Click_1 and read by sPrintDoc_PrintPage. TotalLines is
    ''' the number of filled rows, Page is the zero-based page being drawn, and Count is the first
    ''' buffer row of that page.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50
    Dim RowList As Integer
    ''' <summary>
    ''' Called once per page by the print system. It draws a title and column header block, up to
    ''' Lines rows from PTdata, and then either requests another page or draws the totals and
    ''' signature footer. Each text line sits at y = 20 * RowList.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage

        ' Created on every page and disposed in the Finally block, including on the early exit for
        ' an empty grid.
        Dim sPrintFont3 As Font = New Font("新細明體", 10)
        Dim SPrintFont2 As Font = New Font("新細明體", 14)
        Dim sPrintFont4 As Font = New Font("新細明體", 10)
        Dim g As Graphics = e.Graphics
        Dim X As Integer
        Try

        ' With no grid rows nothing is drawn, and HasMorePages keeps its default of False, so
        ' printing ends.
        If GRID1.Rows.Count = 0 Then
            Exit Sub
        End If

        ' Page 2 with 45 lines starts at buffer row 90.
        Count = Page * Lines
        RowList = 0
        For X = Count To Count + Lines - 1
            ' The header is drawn only before the first data row. It takes RowList 1 to 5, so the
            ' first data row lands at RowList 6, which is y = 120.
            If RowList = 0 Then
                RowList = RowList + 1
                g.DrawString("(" & Text & ")", SPrintFont2, Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 2
                g.DrawString("======================================================================================================", sPrintFont3, Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1
                g.DrawString(GLanguage.GWord(Column1.HeaderText, 1, 10), sPrintFont4, Brushes.Black, 10, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column2.HeaderText, 1, 20), sPrintFont4, Brushes.Black, 130, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column3.HeaderText, 1, 10), sPrintFont4, Brushes.Black, 200, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column4.HeaderText, 1, 10), sPrintFont4, Brushes.Black, 400, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column5.HeaderText, 1, 10), sPrintFont4, Brushes.Black, 480, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column6.HeaderText, 1, 10), sPrintFont4, Brushes.Black, 560, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column7.HeaderText, 1, 10), sPrintFont4, Brushes.Black, 620, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column10.HeaderText, 1, 10), sPrintFont4, Brushes.Black, 700, 20 * RowList)
                RowList = RowList + 1
                g.DrawString("===============", sPrintFont3, Brushes.Black, 10, 20 * RowList)
                g.DrawString("========", sPrintFont3, Brushes.Black, 130, 20 * RowList)
                g.DrawString("=========================", sPrintFont3, Brushes.Black, 200, 20 * RowList)
                g.DrawString("========", sPrintFont3, Brushes.Black, 400, 20 * RowList)
                g.DrawString("=======", sPrintFont3, Brushes.Black, 480, 20 * RowList)
                g.DrawString("======", sPrintFont3, Brushes.Black, 560, 20 * RowList)
                g.DrawString("=========", sPrintFont3, Brushes.Black, 620, 20 * RowList)
                g.DrawString("===========", sPrintFont3, Brushes.Black, 700, 20 * RowList)
                RowList = RowList + 1
            End If
            ' Uses the same x positions as the header, so each value sits under its column title.
            g.DrawString(PTdata(X, 0), sPrintFont3, Brushes.Black, 10, 20 * RowList)
            g.DrawString(PTdata(X, 1), sPrintFont3, Brushes.Black, 130, 20 * RowList)
            g.DrawString(PTdata(X, 2), sPrintFont3, Brushes.Black, 200, 20 * RowList)
            g.DrawString(PTdata(X, 3), sPrintFont3, Brushes.Black, 400, 20 * RowList)
            g.DrawString(PTdata(X, 4), sPrintFont3, Brushes.Black, 480, 20 * RowList)
            g.DrawString(PTdata(X, 5), sPrintFont3, Brushes.Black, 560, 20 * RowList)
            g.DrawString(PTdata(X, 6), sPrintFont3, Brushes.Black, 620, 20 * RowList)
            g.DrawString(PTdata(X, 9), sPrintFont3, Brushes.Black, 700, 20 * RowList)
            RowList = RowList + 1
            ' Stops at the last filled row, so a short final page does not draw empty buffer rows.
            If X + 1 >= TotalLines Then Exit For
        Next

        ' With 100 rows and 45 lines per page: page 0 prints rows 0 to 44 and sees 45 < 100, and
        ' page 1 prints rows 45 to 89 and sees 90 < 100. Page 2 prints rows 90 to 99, stops at X =
        ' 99, and 135 is not below 100, so the footer is drawn.
        If Count + Lines < TotalLines Then
            g.DrawString("======================================================================================================", sPrintFont3, Brushes.Black, 10, 20 * RowList)
            RowList = RowList + 1
            e.HasMorePages = True
            Page = Page + 1
        Else
            g.DrawString("======================================================================================================", sPrintFont3, Brushes.Black, 10, 20 * RowList)
            RowList = RowList + 1
            ' The totals come from the on-screen labels filled by the last query, not from PTdata.
            g.DrawString("總筆數: " & Label5.Text, sPrintFont3, Brushes.Black, 200, 20 * RowList)
            g.DrawString("總彩票數: " & Label7.Text, sPrintFont3, Brushes.Black, 400, 20 * RowList)
            RowList = RowList + 2
            g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgmaster") & "                                           " & GLanguage.GLang(userlogin.Area_Loca, "msgacount") & "                                               " & GLanguage.GLang(userlogin.Area_Loca, "msgmaker"), sPrintFont3, Brushes.Black, 120, 20 * RowList)
            e.HasMorePages = False
            ' Resetting Page lets the same document be rendered again from its first page, for
            ' example when printing after a preview.
            Page = 0
        End If
        Finally
            sPrintFont3.Dispose()
            SPrintFont2.Dispose()
            sPrintFont4.Dispose()
        End Try
    End Sub
End Class
