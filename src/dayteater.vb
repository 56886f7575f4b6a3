' A Windows Forms screen that totals one branch's ticket activity for one month from the teater
' table. On load, and when Button1 is clicked, it builds a year-month prefix from yy and mm and
' opens an ODBC connection from userlogin.WinGift_Str. It reads the matching teater rows for
' userlogin.Branch_NO, adds each row's columns into the summary text boxes and appends one grid
' row per record. When the logged-in branch equals userlogin.WinBranch_No, it also sums F2 addtick
' values from HANDCARD and RFHANDCARD for each row's date. Both paths share Conn, ConnCom, rs and
' rs1, and close Conn when they finish.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Public Class dayteater

    Dim Conn As New OdbcConnection, ConnCom As OdbcCommand, rs As OdbcDataReader, rs1 As OdbcDataReader
    Dim pConn As New OdbcConnection, pConnCom As OdbcCommand
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    Dim Handqty As Long

    Dim Cn As New OdbcConnection, da As New OdbcDataAdapter, ds As New DataSet
    Dim SQL As String, LogTime, LogDay, eYesNO As String
    Dim RM As Resources.ResourceManager, CI As Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As Microsoft.VisualBasic.MsgBoxResult
    Dim RowList As Integer
    Dim YYMM As String

    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50


    Private Sub dayteater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every total box is reset to 0 because the loop below adds each row's value onto Val of
        ' the box's current text.
        Handqty = 0
        ticketout.Text = 0
        reissue.Text = 0
        bonusout.Text = 0
        paperout.Text = 0
        paperin.Text = 0
        losed.Text = 0
        handcard.Text = 0
        Me.detick.Text = 0
        newcard.Text = 0
        cometick.Text = 0

        ' Each time part is left-padded with "00" and cut to its last two characters, so 9, 5 and
        ' 3 become "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        ' YYMM is the four-digit year, a hyphen and the two-digit month (month 3 gives "03"). The
        ' query appends "%" to it so LIKE matches every day of that month.
        YYMM = yy.Text & "-" & mm.Text

        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' ODBC binds "?" markers by position, so the date parameter must be added before logbrano;
        ' the "@" names are not used for matching.
        SQL = "Select * from teater where date like ? and logbrano=? order by date"
        Me.Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", YYMM & "%")
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        While rs.Read
            ' DoEvents lets the form repaint and take input during a long read. A Button1 click at
            ' that point finds Conn open and does nothing.
            System.Windows.Forms.Application.DoEvents()
            Me.cometick.Text = Val(Me.cometick.Text) + rs("cometick")
            newcard.Text = Val(newcard.Text) + rs("newticket")
            detick.Text = Val(Me.detick.Text) + rs("detick")
            Me.ticketout.Text = Val(ticketout.Text) + rs("tickout")
            Me.reissue.Text = Val(reissue.Text) + rs("reissue")
            Me.bonusout.Text = Val(bonusout.Text) + rs("bonusout")
            ' Paper out is the sum of the tpaperout and bpaperout columns; paper in, below,
            ' likewise adds tpaperin and bpaperin.
            paperout.Text = Val(paperout.Text) + rs("tpaperout") + rs("bpaperout")
            paperin.Text = Val(paperin.Text) + rs("tpaperin") + rs("bpaperin")
            ' Shorttick is added only to the losed total and is not written to the grid row.
            Me.losed.Text = Val(losed.Text) + rs("shorttick")
            ' The row's own date is reformatted as year-month-day. It is used as the grid's first
            ' column and as the exact-match parameter for the hand card lookups.
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(rs("date")))), 2)

            ' Handqty is cleared for every row, so branches other than WinBranch_No show 0 in the
            ' hand card column.
            Handqty = 0
            If userlogin.Branch_NO = userlogin.WinBranch_No Then
                ' SUM returns one row even when nothing matches, with a NULL value; the IsDBNull
                ' check keeps Handqty at 0 in that case.
                SQL = "select sum(addtick) f2 from HANDCARD where date=? and handkind='F2'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@date", LogDay)
                rs1 = ConnCom.ExecuteReader
                If rs1.Read Then
                    If Not IsDBNull(rs1("f2")) Then
                        Handqty = rs1("f2")
                    End If
                End If
                rs1.Close()

                ' The RFHANDCARD sum is added onto the HANDCARD sum. For example, 5 from HANDCARD
                ' and NULL from RFHANDCARD gives Handqty 5.
                SQL = "select sum(addtick) f2 from RFHANDCARD where date=? and handkind='F2'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@date", LogDay)
                rs1 = ConnCom.ExecuteReader
                If rs1.Read Then
                    If Not IsDBNull(rs1("f2")) Then
                        Handqty = Handqty + rs1("f2")
                    End If

                End If
                rs1.Close()

                ' The hand card box keeps a running total across all days of the month.
                handcard.Text = Val(handcard.Text) + Handqty
            End If


            ' Grid columns in order: date, tickout, hand card quantity, bonusout, paper out,
            ' reissue, detick, paper in, newticket, cometick.
            Me.Grid1.Rows.Add(LogDay, rs("tickout"), Handqty, rs("bonusout"), rs("tpaperout") + rs("bpaperout"), rs("reissue"), rs("detick"), rs("tpaperin") + rs("bpaperin"), rs("newticket"), rs("cometick"))
        End While
        rs.Close()
        Conn.Close()

        ' The first cell is selected only when at least one row was loaded, because Rows(0) would
        ' not exist otherwise.
        If Me.Grid1.Rows.Count > 0 Then
            Me.Grid1.CurrentCell = Me.Grid1.Rows(0).Cells(0)
        End If
        Me.Grid1.Focus()

    End Sub


    ''' <summary>
    ''' The reload runs only while Conn is not open. This blocks a second pass from starting while
    ''' the load loop is still reading.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Conn.State = ConnectionState.Open Then
        Else
            ' Str(Val(...)) normalizes the year: leading zeros are dropped and non-numeric text
            ' becomes "0". The month keeps its last two characters, so "3" becomes "03" and "123"
            ' becomes "23".
            yy.Text = Trim(Str(Val(yy.Text)))
            mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
            YYMM = yy.Text & "-" & mm.Text

            Try
                Conn = New OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" & ex.Message)
                Me.Close()
                Exit Sub
            End Try

            ' Totals are cleared before the new month is summed, for the same reason as on load.
            Handqty = 0
            ticketout.Text = 0
            reissue.Text = 0
            bonusout.Text = 0
            paperout.Text = 0
            paperin.Text = 0
            losed.Text = 0
            handcard.Text = 0
            detick.Text = 0
            newcard.Text = 0
            cometick.Text = 0

            LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
            LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
            ' The connection strings are re-read from userlogin, and Conn is then closed and
            ' reopened with the refreshed VNGiftStr.
            VNGiftStr = userlogin.WinGift_Str
            MDBStr = userlogin.MDB_Str

            Conn.Close()
            Try
                Conn = New OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" & ex.Message)
                Me.Close()
                Exit Sub
            End Try
            ' This is the same query and accumulation as the load handler, now using the YYMM
            ' built from the edited yy and mm.
            SQL = "Select * from teater where date like ? and logbrano=? order by date"
            Me.Grid1.Rows.Clear()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@date", YYMM & "%")
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            While rs.Read
                System.Windows.Forms.Application.DoEvents()
                Me.cometick.Text = Val(Me.cometick.Text) + rs("cometick")
                newcard.Text = Val(newcard.Text) + rs("newticket")
                detick.Text = Val(Me.detick.Text) + rs("detick")
                Me.ticketout.Text = Val(ticketout.Text) + rs("tickout")
                Me.reissue.Text = Val(reissue.Text) + rs("reissue")
                Me.bonusout.Text = Val(bonusout.Text) + rs("bonusout")
                paperout.Text = Val(paperout.Text) + rs("tpaperout") + rs("bpaperout")
                paperin.Text = Val(paperin.Text) + rs("tpaperin") + rs("bpaperin")
                Me.losed.Text = Val(losed.Text) + rs("shorttick")
                LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(rs("date")))), 2)

                Handqty = 0
                If userlogin.Branch_NO = userlogin.WinBranch_No Then
                    SQL = "select sum(addtick) f2 from HANDCARD where date=? and handkind='F2'"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("@date", LogDay)
                    rs1 = ConnCom.ExecuteReader
                    If rs1.Read Then
                        If Not IsDBNull(rs1("f2")) Then
                            Handqty = rs1("f2")
                        End If
                    End If
                    rs1.Close()

                    SQL = "select sum(addtick) f2 from RFHANDCARD where date=? and handkind='F2'"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("@date", LogDay)
                    rs1 = ConnCom.ExecuteReader
                    If rs1.Read Then
                        If Not IsDBNull(rs1("f2")) Then
                            Handqty = Handqty + rs1("f2")
                        End If
                    End If
                    rs1.Close()

                    handcard.Text = Val(handcard.Text) + Handqty
                End If
                Me.Grid1.Rows.Add(LogDay, rs("tickout"), Handqty, rs("bonusout"), rs("tpaperout") + rs("bpaperout"), rs("reissue"), rs("detick"), rs("tpaperin") + rs("bpaperin"), rs("newticket"), rs("cometick"))
            End While
            rs.Close()
            Conn.Close()

            If Me.Grid1.Rows.Count > 0 Then
                Me.Grid1.CurrentCell = Me.Grid1.Rows(0).Cells(0)
            End If
            Me.Grid1.Focus()

        End If

    End Sub


    ''' <summary>
    ''' And binds tighter than Or, so a key is accepted when it is a digit (codes 48 to 57) or
    ''' backspace (code 8). Any other key has its KeyChar overwritten so it is not typed.
    ''' </summary>
    Private Sub yy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' This filter is the same as the year box's: only digits and backspace pass.
    ''' </summary>
    Private Sub mm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
