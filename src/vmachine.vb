''' <summary>
''' A form that lists rows of the vmachine table for the logged-in branch in Grid1, one row per
''' machine and gift with stock and adjustment counts. On load it reads the connection string from
''' userlogin and shows rows whose talking value is above '0'. The two buttons then prompt for a
''' gift-number or machine-number prefix and refill the grid with matching rows. Every query opens
''' the shared Conn from VNGiftStr, reads all rows and closes it again, so Load must run before
''' either button.
''' </summary>
Public Class vmachine
    Dim Conn As New Odbc.OdbcConnection
    Dim ConnCom As Odbc.OdbcCommand
    Dim rs As Odbc.OdbcDataReader
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim VipGiftStr, VipMemberStr As String
    Dim VNGiftStr, VNVipStr As String
    Dim MDBStr As String
    Dim Cn As New Odbc.OdbcConnection
    Dim da As New Odbc.OdbcDataAdapter
    Dim ds As New DataSet
    Dim SQL As String
    Dim LogTime, LogDay As String
    Dim eYesNO As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    Dim YYMM As String
    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50
    Private Sub vmachine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds HH:mm:ss; Str gives a leading space that Trim removes, and "00" is prefixed then
        ' the right two characters kept, so hour 9 gives "009" then "09".
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        ' Builds yyyy-MM-dd with the same padding, e.g. month 3 gives "03".
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Both button handlers reconnect with VNGiftStr, so it must be set here first.
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        ' On a failed open the form closes and loading stops, so the grid stays empty.
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' ODBC binds ? markers by position, not by parameter name; results are ordered by machine
        ' number, then gift number.
        SQL = "Select * from vmachine where talking>'0' and  logbrano=? " & " order by machno,giftno"
        Grid1.Rows.Clear()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ' Appending "" turns a Nothing branch number into an empty string.
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
        rs = ConnCom.ExecuteReader
        While rs.Read()
            ' The nine values fill the grid columns in this exact order.
            Grid1.Rows.Add(rs!machno, rs!machine, rs!giftno, rs!gift, rs!prestk, rs!adjin, rs!adjout, rs!beuse, rs!talking)
        End While
        rs.Close()
        ' Closing here returns Conn to Closed, which the button handlers require before they
        ' query.
        Conn.Close()
        ' Rows(0) would throw on an empty grid, so the first cell is selected only when rows
        ' exist.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' While Conn is open the click does nothing.
        If Conn.State = ConnectionState.Open Then
        Else
            Dim giftno As String
            ' A cancelled InputBox returns an empty string, so the pattern becomes "%" and every
            ' gift in the branch is listed.
            giftno = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"), GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"))
            Try
                Conn = New Odbc.OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" & ex.Message)
                Me.Close()
                Exit Sub
            End Try
            SQL = "Select * from vmachine where giftno like ? and  logbrano=? " & " order by machno,giftno"
            Grid1.Rows.Clear()
            ConnCom = New Odbc.OdbcCommand(SQL, Conn)
            ' Prefix match: entering "123" searches for "123%". This must be added before logbrano
            ' to match the ? order.
            ConnCom.Parameters.AddWithValue("giftno", giftno & "%")
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            rs = ConnCom.ExecuteReader
            While rs.Read()
                Grid1.Rows.Add(rs!machno, rs!machine, rs!giftno, rs!gift, rs!prestk, rs!adjin, rs!adjout, rs!beuse, rs!talking)
            End While
            rs.Close()
            Conn.Close()
            If Grid1.Rows.Count > 0 Then
                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            End If
            Grid1.Focus()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' While Conn is open the click does nothing.
        If Conn.State = ConnectionState.Open Then
        Else
            Dim machno As String
            ' A cancelled InputBox returns an empty string, so the pattern becomes "%" and every
            ' machine in the branch is listed.
            machno = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekmachno"), GLanguage.GLang(userlogin.Area_Loca, "msgseekmachno"))
            Try
                Conn = New Odbc.OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" & ex.Message)
                Me.Close()
                Exit Sub
            End Try
            SQL = "Select * from vmachine where machno like ? and  logbrano=? " & " order by machno,giftno"
            Grid1.Rows.Clear()
            ConnCom = New Odbc.OdbcCommand(SQL, Conn)
            ' Prefix match on machine number, added before logbrano to follow the order of the ?
            ' markers.
            ConnCom.Parameters.AddWithValue("machno", machno & "%")
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            rs = ConnCom.ExecuteReader
            While rs.Read()
                Grid1.Rows.Add(rs!machno, rs!machine, rs!giftno, rs!gift, rs!prestk, rs!adjin, rs!adjout, rs!beuse, rs!talking)
            End While
            rs.Close()
            Conn.Close()
            If Grid1.Rows.Count > 0 Then
                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            End If
            Grid1.Focus()
        End If
    End Sub
End Class
