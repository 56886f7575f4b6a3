' Moves each pending gift quantity for a chosen two-letter supplier code from the branch's master
' gift table into the logged-in booth's stock. Letters typed into compno are uppercased, and once
' the code is two characters long it is looked up to fill ecomp; Button1 will not run while ecomp
' is empty. For each master row with a pending quantity, the click handler adds that quantity to
' the booth's fgift and daylist rows (creating them if absent) and writes an issue record. It then
' deducts the quantity from mgift and resets it to zero. The single Conn field is open only while
' one operation runs, and both handlers test its state to avoid overlapping work.
Imports System
Imports System.Globalization
Imports System.Data.Odbc
Imports System.Security.Cryptography


Public Class allissue
    ''' <summary>
    ''' Shared by the click handler and the supplier lookup, which each open and close it, so an
    ''' open State marks an operation in progress.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr As String, VipMemberStr As String, VNGiftStr As String, VNVipStr As String
    Dim MDBStr As String
    Dim SQL As String, LogTime As String, LogDay As String
    Dim RowList As Integer, Untick As Double, Unpri As Double
    ''' <summary>
    ''' Booth stock read from fgift before this transfer, or 0 when the booth has no fgift row yet;
    ''' it seeds prestk and stock of a newly created daylist row.
    ''' </summary>
    Dim Fstock As Integer
    Dim Booth As String
    Dim RM As Resources.ResourceManager '宣告語系檔
    Dim CI As CultureInfo       '宣告語系資訊
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Private Sub allissue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Booth = userlogin.Booth_No
        ' Zero-pads each part to two digits: at 9:05:07, "00" plus "9" gives "009" and Right keeps
        ' "09", giving "09:05:07". Trim removes the leading space that Str puts before positive
        ' numbers.
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        ' Built once when the form loads, like LogTime, so every issue record written later
        ' carries the load time rather than the click time.
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Refuses to start while Conn is open, so a second click cannot overlap a running transfer
        ' or a supplier lookup.
        If Conn.State = ConnectionState.Open Then Exit Sub
        ' ecomp stays empty unless CHsupp found the two-letter code in supp, so this blocks
        ' unknown or incomplete codes.
        If ecomp.Text = "" Then
            MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
        Result = MsgBox(GLang(userlogin.Area_Loca, "correctyesno"), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, GLang(userlogin.Area_Loca, "correctyesno"))
        If Result = MsgBoxResult.No Then Exit Sub
        GroupBox1.Enabled = False
        Button1.Enabled = False
        Grid1.Rows.Clear()
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try

        Try
        ' Sets compno on every gift of this branch whose giftno starts with the chosen code, so
        ' the selection below also finds rows whose compno was not yet filled in.
        SQL = "update mgift set compno=left(giftno, 2) where left(giftno,2)=? and logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        ' talking is compared against the string '0', so only rows with a pending quantity are
        ' picked up.
        SQL = "Select * from mgift where logbrano=? and talking>'0' and compno=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            Untick = rs("untick")
            Unpri = rs("unpri")
            SQL = "select * from fgift where booth =? and giftno=? and logbrano=?"

            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@booth", Booth)
            ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs1 = ConnCom.ExecuteReader
            If rs1.Read Then
                Fstock = rs1("fstock")
                ' The booth already holds this gift, so the pending quantity is added to its
                ' adjin, stock and talking.
                SQL = "update fgift set adjin=adjin+?,stock=stock+?,talking=talking+? where booth =? and giftno=? and logbrano=?;"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@adjin", rs("talking"))
                ConnCom.Parameters.AddWithValue("@stock", rs("talking"))
                ConnCom.Parameters.AddWithValue("@talking", rs("talking"))
                ConnCom.Parameters.AddWithValue("@booth", Booth)
                ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            Else
                ' No fgift row exists, so Fstock is reset to 0 for the daylist step, and a new row
                ' is created whose totals all equal the pending quantity.
                Fstock = 0
                SQL = "insert into fgift(logbrano,booth,giftno,gift,unpri,untick,adjin,stock,talking) values (?,?,?,'" & tTransfer(rs("gift")) & "',?,?,?,?,?)"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                ConnCom.Parameters.AddWithValue("@booth", Booth)
                ConnCom.Parameters.AddWithValue("@giftno", rs("giftno") & " ")
                ConnCom.Parameters.AddWithValue("@unpri", Unpri)
                ConnCom.Parameters.AddWithValue("@untick", Untick)
                ConnCom.Parameters.AddWithValue("@adjin", rs("talking"))
                ConnCom.Parameters.AddWithValue("@stock", rs("talking"))
                ConnCom.Parameters.AddWithValue("@talking", rs("talking"))
            End If
            ' The lookup reader is closed before the prepared write runs on the same connection.
            rs1.Close()
            ConnCom.ExecuteNonQuery()

            SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@booth", Booth)
            ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs1 = ConnCom.ExecuteReader
            If rs1.Read Then
                SQL = "update daylist set adjin=adjin+?,stock=stock+?,talking=talking+? where booth =? and giftno=? and logbrano=?;"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@adjin", rs("talking"))
                ConnCom.Parameters.AddWithValue("@stock", rs("talking"))
                ConnCom.Parameters.AddWithValue("@talking", rs("talking"))
                ConnCom.Parameters.AddWithValue("@booth", Booth)
                ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            Else
                ' The new daylist row carries the prior booth stock: with talking 5 and Fstock 3,
                ' prestk is 3, adjin is 5, and stock and talking are 8.
                SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,adjin,stock,talking) values (?,?,?,'" & tTransfer(rs("gift")) & "',?,?,?,?,?,?);"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                ConnCom.Parameters.AddWithValue("@booth", Booth)
                ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                ConnCom.Parameters.AddWithValue("@untick", Untick)
                ConnCom.Parameters.AddWithValue("@unpri", Unpri)
                ConnCom.Parameters.AddWithValue("@prestk", Fstock)
                ConnCom.Parameters.AddWithValue("@adjin", rs("talking"))
                ConnCom.Parameters.AddWithValue("@stock", rs("talking") + Fstock)
                ConnCom.Parameters.AddWithValue("@talking", rs("talking") + Fstock)
            End If
            rs1.Close()
            ConnCom.ExecuteNonQuery()

            ' Records the movement with kind 'A', the pending quantity as qty, and the user name
            ' followed by "*" as id.
            SQL = "insert into issue (logbrano,booth,date,giftno,gift,qty,vtime,id,kindno) values(?,?,?,?,'" & tTransfer(rs("gift")) & "',?,?,'" & tTransfer(userlogin.Branch_User) & "*" & "','A')"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            ConnCom.Parameters.AddWithValue("@booth", Booth)
            ConnCom.Parameters.AddWithValue("@date", LogDay)
            ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
            ConnCom.Parameters.AddWithValue("@qty", rs("talking"))
            ConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
            ConnCom.ExecuteNonQuery()

            ' Resetting talking to '0' takes this row out of the talking>'0' selection, so a later
            ' run does not move the same quantity again.
            SQL = "update mgift set stock=stock-?,talking='0',adjout=adjout+? where giftno=? and logbrano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@stock", rs("talking"))
            ConnCom.Parameters.AddWithValue("@adjout", rs("talking"))
            ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            ConnCom.ExecuteNonQuery()

            ' Inserted at index 0, so the last gift processed appears at the top of the grid.
            Grid1.Rows.Insert(0, rs("giftno"), rs("gift"), rs("talking"), rs("talking"))
        Loop
        rs.Close()
        Conn.Close()
        MsgBox(GLang(userlogin.Area_Loca, "msgdone"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgend"))
        Finally
            If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            Conn.Close()
            GroupBox1.Enabled = True
            Button1.Enabled = True
        End Try
    End Sub

    Private Sub compno_TextChanged(sender As Object, e As EventArgs) Handles compno.TextChanged
        ' While an operation holds Conn open, the lookup is skipped and ecomp keeps its value.
        If Conn.State = ConnectionState.Open Then
        Else
            CHsupp()
        End If

    End Sub
    Private Sub CHsupp()
        ' Any length other than two clears ecomp, which also keeps Button1 from running.
        If Len(compno.Text) <> 2 Then
            ecomp.Text = ""
            Exit Sub
        End If
        If Conn.State = ConnectionState.Open Then Exit Sub
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "select * from supp where compno=? order by compno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        rs = ConnCom.ExecuteReader
        ' Only the first matching supplier's name is used; no match clears ecomp.
        If rs.Read Then
            ecomp.Text = rs("ecomp")
        Else
            ecomp.Text = ""
        End If
        rs.Close()
        Conn.Close()
    End Sub

    Private Sub compno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles compno.KeyPress
        ' Lowercase ASCII letters (97 to 122) are shifted down by 32 to uppercase, so 'a' (97)
        ' becomes 'A' (65); other keys pass through unchanged.
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

End Class
