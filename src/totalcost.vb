' Builds a per-branch cost summary in Grid1 when the form loads. It adds five fixed category rows
' and a totals row, then fills each category from one aggregate query over the gift database. All
' queries run in turn on one connection, with each reader closed before the next command runs.
' Local running sums collect into the totals row. Column 1 holds sum of restcost, column 2 sum of
' rtncost, column 3 sum of unpri*beuse and column 4 sum of unpri*talking.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Public Class totalcost
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr, VipMemberStr As String
    Dim VNGiftStr, VNVipStr As String
    Dim MDBStr, SQL As String
    Dim LogTime, LogDay As String
    Dim RowList As Integer
    Dim GrideEditOK As Boolean
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle()
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50


    Private Sub totalcost_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim trest As Double = 0
        Dim tcome, tall As Double
        Dim tbeuse As Double = 0
        tall = 0
        tcome = 0
        ' Each part is padded by prefixing "00" and keeping the right two characters, so hour 7
        ' becomes "007" and then "07", giving HH:mm:ss.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' Same padding builds a yyyy-MM-dd date; the year is not padded.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        ' The row order is fixed; the queries below write by index 0 to 5, and index 5 is the
        ' totals row, so inserting a row here shifts every target.
        Grid1.Rows.Add("後台倉庫", 0, 0, 0, 0)
        Grid1.Rows.Add("贈品櫃台", 0, 0, 0, 0)
        Grid1.Rows.Add("機台庫存", 0, 0, 0, 0)
        Grid1.Rows.Add("活動促銷", 0, 0, 0, 0)
        Grid1.Rows.Add("其他耗材", 0, 0, 0, 0)
        Grid1.Rows.Add("總合計", 0, 0, 0, 0)
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()

        ' An aggregate without GROUP BY returns exactly one row; when no record matches the branch
        ' the sums come back NULL.
        SQL = "Select sum(restcost) trest,sum(rtncost) tcome,sum(unpri*talking) ttalking from mgift where logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ' Concatenating with "" turns a Nothing branch number into an empty string, so the
        ' parameter always has a string value.
        ConnCom.Parameters.AddWithValue("logbrano", "" & userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            ' Only ttalking is tested for NULL; when it is NULL the row keeps its initial zeros
            ' and nothing is added to the totals.
            If Not IsDBNull(rs("ttalking")) Then
                Grid1.Rows(0).Cells(1).Value = Math.Round(rs("trest"), 0)
                Grid1.Rows(0).Cells(2).Value = Math.Round(rs("tcome"), 0)
                Grid1.Rows(0).Cells(4).Value = Math.Round(rs("ttalking"), 0)
                ' Values are rounded before they are summed, so the totals row adds rounded
                ' figures: 10.4 and 10.4 give 20, not 21. Math.Round uses banker's rounding, so
                ' 2.5 gives 2.
                tall += Math.Round(rs("ttalking"), 0)
                trest += Math.Round(rs("trest"), 0)
                tcome += Math.Round(rs("tcome"), 0)
            End If
        End If
        rs.Close()
        ' Counter stock fills only columns 3 and 4; columns 1 and 2 stay 0.
        SQL = "Select sum(unpri*talking) ttalking,sum(unpri*beuse) tbeuse from fgift where logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", "" & userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("ttalking")) Then
                Grid1.Rows(1).Cells(3).Value = Math.Round(rs("tbeuse"), 0)
                Grid1.Rows(1).Cells(4).Value = Math.Round(rs("ttalking"), 0)
                tbeuse += Math.Round(rs("tbeuse"), 0)
                tall += Math.Round(rs("ttalking"), 0)
            End If
        End If
        rs.Close()
        ' Machine records whose kindno is not 'F' feed the machine stock row.
        SQL = "Select sum(unpri*talking) ttalking,sum(unpri*beuse) tbeuse from vmachine where logbrano=? and kindno<>'F' order by machno,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", "" & userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("ttalking")) Then
                Grid1.Rows(2).Cells(3).Value = Math.Round(rs("tbeuse"), 0)
                Grid1.Rows(2).Cells(4).Value = Math.Round(rs("ttalking"), 0)
                tbeuse += Math.Round(rs("tbeuse"), 0)
                tall += Math.Round(rs("ttalking"), 0)
            End If
        End If
        rs.Close()
        ' Records with kindno 'F' go to the promotion row instead, so the two queries split
        ' vmachine without overlap.
        SQL = "Select sum(unpri*talking) ttalking,sum(unpri*beuse) tbeuse from vmachine where logbrano=? and kindno='F' order by machno,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", "" & userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("ttalking")) Then
                Grid1.Rows(3).Cells(3).Value = Math.Round(rs("tbeuse"), 0)
                Grid1.Rows(3).Cells(4).Value = Math.Round(rs("ttalking"), 0)
                tbeuse += Math.Round(rs("tbeuse"), 0)
                tall += Math.Round(rs("ttalking"), 0)
            End If
        End If
        rs.Close()
        ' Consumables is the only category besides the warehouse that fills all four columns.
        SQL = "Select sum(restcost) trest,sum(rtncost) tcome,sum(unpri*talking) ttalking,sum(unpri*beuse) tbeuse from tmat where logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", "" & userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("ttalking")) Then
                Grid1.Rows(4).Cells(1).Value = Math.Round(rs("trest"), 0)
                Grid1.Rows(4).Cells(2).Value = Math.Round(rs("tcome"), 0)
                Grid1.Rows(4).Cells(3).Value = Math.Round(rs("tbeuse"), 0)
                Grid1.Rows(4).Cells(4).Value = Math.Round(rs("ttalking"), 0)
                tbeuse += Math.Round(rs("tbeuse"), 0)
                tall += Math.Round(rs("ttalking"), 0)
                trest += Math.Round(rs("trest"), 0)
                tcome += Math.Round(rs("tcome"), 0)
            End If
        End If
        rs.Close()
        ' The totals for columns 1 and 2 come only from mgift and tmat, because only those queries
        ' add to trest and tcome.
        Grid1.Rows(5).Cells(1).Value = trest
        Grid1.Rows(5).Cells(2).Value = tcome
        Grid1.Rows(5).Cells(3).Value = tbeuse
        Grid1.Rows(5).Cells(4).Value = tall
        ' The connection is closed only after the last reader, because each reader holds it while
        ' open.
        Conn.Close()
    End Sub
End Class
