' Shows one branch's stock ledger rows from the matstock table for a single gift item and year,
' and totals the received and used quantities. On load it fills the gift picker, defaults the year
' to the year of one month ago and the item code to FUNCARD, then lists that item. Button1 reruns
' the same query with the current year and code text. Picking a list entry splits it into code and
' name, which the next search reads.
Imports System.Data.Odbc
Imports System.Globalization
Public Class tmatreport
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim RowList As Integer
    Dim RM As Resources.ResourceManager
    Dim CI As CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult

    Private Sub tmatreport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Prefixing "00" and keeping the right two characters zero-pads each part, so 9:05:03
        ' becomes "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        ' The year comes from one month back, so in January the default year is the previous one.
        Dim sd As Date = DateAdd("m", -1, Today)
        yy.Text = Trim(Str(Year(sd)))
        Try
            Conn = New OdbcConnection(VNGiftStr)         '連上DSN
            Conn.Open()
        Catch myerror As Exception
            MsgBox("無法連線到資料庫:" & myerror.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "Select giftno,gift from matstock group by giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        gift.Items.Clear()
        While rs.Read()
            ' The code is space-padded and cut to 8 characters before "-" and the name, e.g. "AB"
            ' gives "AB      -Card"; the selection handler depends on this fixed width.
            gift.Items.Add(Microsoft.VisualBasic.Left(rs("giftno") & Microsoft.VisualBasic.Space(8), 8) & "-" & rs("gift"))
        End While
        rs.Close()

        giftno.Text = "FUNCARD"
        tqty.Text = 0
        used.Text = 0
        ' The ? markers are positional, so the parameters must be added in this order.
        ' left(date,4) only matches when the date text starts with the four-digit year.
        SQL = "Select * from matstock where logbrano=? and left(date,4)=? and giftno=? order by date"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@yy", yy.Text)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        rs = ConnCom.ExecuteReader
        While rs.Read()
            ' DoEvents keeps the form responsive during a long read, but it also lets other
            ' handlers, including Button1, run mid-loop.
            System.Windows.Forms.Application.DoEvents()
            tqty.Text = Val(tqty.Text) + rs("rqty")
            used.Text = Val(used.Text) + rs("beuse")
            ' The second-to-last column is stock minus talking, and the last is avepri times
            ' talking rounded to 2 places, e.g. avepri 1.5 and talking 4 give 6.
            Grid1.Rows.Add(rs("date"), rs("giftno"), rs("gift"), Math.Round(rs("avepri"), 5), rs("prestk"), Math.Round(rs("precost"), 2), rs("rqty"), rs("restcost"), rs("sale"), rs("salecost"), rs("returnqty"), rs("rtncost"), rs("beuse"), rs("stock"), rs("stock") - rs("talking"), rs("talking"), Math.Round(rs("avepri") * rs("talking"), 2))
        End While
        rs.Close()
        Conn.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' DoEvents in the read loop lets this button be clicked again mid-search; an open Conn
        ' means that search is still reading, so the second click returns.
        If Conn.State = ConnectionState.Open Then Exit Sub
        Try
            Conn = New OdbcConnection(VNGiftStr)         '連上DSN
            Conn.Open()
        Catch myerror As Exception
            MsgBox("無法連線到資料庫:" & myerror.Message)
            Me.Close()
            Exit Sub
        End Try

        Try
        ' Clearing the grid and zeroing the totals stops a new search from adding onto the
        ' previous one.
        Grid1.Rows.Clear()
        tqty.Text = 0
        used.Text = 0
        SQL = "Select * from matstock where logbrano=? and left(date,4)=? and giftno=? order by date"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@yy", yy.Text)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        rs = ConnCom.ExecuteReader
        While rs.Read()
            System.Windows.Forms.Application.DoEvents()
            tqty.Text = Val(tqty.Text) + rs("rqty")
            used.Text = Val(used.Text) + rs("beuse")
            Grid1.Rows.Add(rs("date"), rs("giftno"), rs("gift"), Math.Round(rs("avepri"), 5), rs("prestk"), Math.Round(rs("precost"), 2), rs("rqty"), rs("restcost"), rs("sale"), rs("salecost"), rs("returnqty"), rs("rtncost"), rs("beuse"), rs("stock"), rs("stock") - rs("talking"), rs("talking"), Math.Round(rs("avepri") * rs("talking"), 2))
        End While
        rs.Close()
        Finally
        ' Closing in Finally, even after a failed read, lets the open-state check at the top admit
        ' the next click.
        Conn.Close()
        End Try

    End Sub

    Private Sub seekgift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gift.SelectedIndexChanged
        ' Characters 1–8 hold the padded code and the name starts at 10, after the "-". For "AB
        ' -Card" this gives the code "AB      " with its spaces kept, and the name "Card".
        giftno.Text = Mid(gift.Text, 1, 8)
        gift.Text = Mid(gift.Text, 10, Len(gift.Text) - 9)
    End Sub

    Private Sub gift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gift.Click
        ' Clicking the list blanks the code until a selection fills it again.
        giftno.Text = ""
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
