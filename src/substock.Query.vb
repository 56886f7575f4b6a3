' Loads one month's stock rows for the logged-in branch into Grid1 when Button1 is clicked, and
' writes running cost totals to the summary text boxes. Year and month inputs are normalized into
' the shared YYMM key. An ODBC connection is opened from VNGiftStr into the shared Conn field,
' rows are read in giftno order, and the reader and connection are closed in a Finally block.
' Button3 is disabled for the load and re-enabled only when it completes without an exception.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports EZwebClass
Imports QRCoder
Imports SrCardReader
Partial Public Class substock
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' DoEvents in the read loop lets a second click arrive mid-load, and the still-open
        ' connection makes that click return at once.
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Button3.Enabled = False
        ' Val drops trailing non-numeric text and Str's leading sign space is trimmed, e.g. "
        ' 113x" becomes "113".
        yy.Text = Trim(Str(Val(yy.Text)))
        ' Pads to two digits, e.g. "3" becomes "03", so YYMM for year 113 is "11303".
        mm.Text = Microsoft.VisualBasic.Right("00" + Trim(mm.Text), 2)
        YYMM = yy.Text + mm.Text
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            ' On connection failure the form closes instead of showing an empty grid.
            MsgBox("無法連線到資料庫:" + ex.Message)
            Me.Close()
            Exit Sub
        End Try
        Grid1.Rows.Clear()
        Dim aprecost As Double, arestcost As Double, artncost As Double, asalecost As Double
        Dim acomeback As Double, afbeuse As Double, ambeuse As Double, astock As Double, atalking As Double
        Dim wprecost As Double, wrestcost As Double, wrtncost As Double, wsalecost As Double
        Dim wcomeback As Double, wfbeuse As Double, wmbeuse As Double, wstock As Double, wtalking As Double
        aprecost = 0 : arestcost = 0 : artncost = 0 : asalecost = 0
        acomeback = 0 : afbeuse = 0 : ambeuse = 0 : astock = 0 : atalking = 0
        wprecost = 0 : wrestcost = 0 : wrtncost = 0 : wsalecost = 0
        wcomeback = 0 : wfbeuse = 0 : wmbeuse = 0 : wstock = 0 : wtalking = 0
        ' When checked, only rows where stock differs from talking are listed.
        If CheckBox1.Checked = True Then
            SQL = "Select * from stock where date=? and logbrano=? and stock<>talking order by giftno"
        Else
            SQL = "Select * from stock where date=? and logbrano=? order by giftno"
        End If
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ' ODBC binds "?" placeholders by position, so these must be added in the order date, then
        ' logbrano.
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        Try
        rs = ConnCom.ExecuteReader
        While (rs.Read)
            System.Windows.Forms.Application.DoEvents()
            ' Each row is rounded to Dig_Qty decimals before summing, so totals match the grid.
            ' With Dig_Qty 0, rows of 2.5 and 1.5 give 3+2=5, not 4.
            wprecost = wprecost + Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wrestcost = wrestcost + Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wrtncost = wrtncost + Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wsalecost = wsalecost + Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            ' Quantity columns are valued at the row's avepri before rounding.
            wcomeback = wcomeback + Math.Round(rs("avepri") * rs("comeback"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wfbeuse = wfbeuse + Math.Round(rs("avepri") * rs("fbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wmbeuse = wmbeuse + Math.Round(rs("avepri") * rs("mbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wstock = wstock + Math.Round(rs("avepri") * rs("stock"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wtalking = wtalking + Math.Round(rs("avepri") * rs("talking"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)

            ' Summary boxes are refreshed on every row, showing running totals while DoEvents
            ' keeps the form painting.
            tprecost.Text = wprecost
            trestcost.Text = wrestcost
            trtncost.Text = wrtncost
            tsalecost.Text = wsalecost
            ' Net usage is fbeuse plus mbeuse minus comeback, e.g. 100+50-30 = 120.
            tbeuse.Text = wfbeuse + wmbeuse - wcomeback
            tlost.Text = wstock - wtalking
            ttalking.Text = wtalking
            ' Values must follow Grid1's column order. avepri is shown to 4 decimals, while cost
            ' columns use Dig_Qty.
            Grid1.Rows.Add(rs("yesno"), rs("giftno"), rs("gift"), rs("ecomp"), rs("unpri"), Math.Round(rs("avepri"), 4, MidpointRounding.AwayFromZero), rs("untick"), rs("prestk"), Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("rqty"), Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("returnqty"), Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("sale"), Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("fbeuse"), rs("comeback"), rs("mbeuse"), rs("stock"), Math.Round(rs("stock") * rs("avepri"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("stock") - rs("talking"), rs("talking"), Math.Round(rs("talking") * rs("avepri"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero))
            ' Rows flagged "N" also accumulate into the separate a-prefixed totals.
            If rs("yesno") = "N" Then
                aprecost = aprecost + Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                arestcost = arestcost + Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                artncost = artncost + Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                asalecost = asalecost + Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                acomeback = acomeback + Math.Round(rs("avepri") * rs("comeback"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                afbeuse = afbeuse + Math.Round(rs("avepri") * rs("fbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                ambeuse = ambeuse + Math.Round(rs("avepri") * rs("mbeuse"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                astock = astock + Math.Round(rs("avepri") * rs("stock"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                atalking = atalking + Math.Round(rs("avepri") * rs("talking"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            End If
        End While
        Finally
            ' The reader is closed before the connection, even when reading throws.
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
        ' The first cell is selected only when the grid has rows, since Rows(0) would fail on an
        ' empty grid.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button3.Enabled = True
    End Sub

End Class
