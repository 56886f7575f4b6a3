' Clears idle gift items for the logged-in branch from an ODBC database reached through the
' connection string read at form load. Button1 asks for confirmation, removes FGIFT and VMACHINE
' rows whose quantity columns are all zero, then walks the branch's MGIFT rows and deletes each
' one whose own quantities plus the FGIFT and VMACHINE totals for the same giftno add up to zero.
' Labels and a progress bar show progress while Application.DoEvents keeps the form responsive, so
' Button2 can set PressStop to end the walk early.
Imports System
Imports System.IO.Ports
Imports System.Data.Odbc
Public Class cleangift

    ''' <summary>
    ''' The open state doubles as a busy flag: because DoEvents lets Button1 be clicked again
    ''' mid-run, Button1_Click does nothing while a previous run still holds Conn open.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs, rs1, rs2, rs3 As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    ''' <summary>
    ''' Set by Button2 and tested before each MGIFT row; reset to False at load and at the start of
    ''' every run.
    ''' </summary>
    Dim PressStop As Boolean

    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet
    Dim Workmon, Tickmon, SQL As String
    Dim LogTime, LogDay, eYesNO As String
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo

    Dim RowStyle As New DataGridViewCellStyle ' Declare a DataGridViewCellStyle
    Dim NewRow As Boolean 'flag to track New row pro
    Dim Result As MsgBoxResult ' action in MsgBox
    Dim RowList As Integer
    Dim YYMM As String
    Dim Newday, Oldday As Date

    Private Sub cleangift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'read MasterDB Name
        VNGiftStr = userlogin.WinGift_Str
        PressStop = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim gcount As Integer = 0
        PressStop = False

        If Conn.State = ConnectionState.Open Then
        Else
            ' No is the default button; answering No closes the form without touching any data.
            Result = MsgBox("是否清除閒置商品  ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "清除資料")
            If Result = MsgBoxResult.No Then
                Me.Close()
                Exit Sub
            End If

            Dim sprestk, suse, scome, sstock, stalk As Long
            Dim pprestk, puse, pcome, pstock, ptalk As Long

            ' Label1 counts MGIFT rows processed, Label3 counts rows deleted, and Label2 receives
            ' the total below.
            Label1.Text = 0
            Label3.Text = 0
            Conn = New OdbcConnection(VNGiftStr)
            Try
            Conn.Open()

            ' The count only sizes the progress bar; the rows themselves are read again by the
            ' later select.
            SQL = "select count(*) tqty from  mgift where logbrano=? order by giftno"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                If Not IsDBNull(rs("tqty")) Then gcount = rs("tqty")
            End If
            Label2.Text = gcount
            ' With 120 MGIFT rows the maximum is 121 and the last increment sets the value to 120,
            ' so it stays within range; with no rows the maximum is still 1.
            Bar1.Maximum = gcount + 1
            Bar1.Value = 0
            rs.Close()
            'delete when prestk0,beuse0,stock0,talking0 adjin0,adjout0,comeback0
            SQL = "delete from FGIFT where logbrano=? and prestk='0' and beuse='0' and stock='0' and talking='0' and adjin='0' and adjout='0' and comeback='0'"
            ' This runs before the MGIFT walk, so the sums below only see FGIFT and VMACHINE rows
            ' that still hold some nonzero quantity.
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            ConnCom.ExecuteNonQuery()
            SQL = "delete from VMACHINE where logbrano=? and prestk='0' and beuse='0' and stock='0' and talking='0' and adjin='0' and adjout='0' and comeback='0'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            ConnCom.ExecuteNonQuery()

            SQL = "select * from  mgift where logbrano=? order by giftno"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            ' DoEvents lets a pending Button2 click run between rows; And evaluates both operands,
            ' so Read is called before PressStop ends the loop.
            While rs.Read And Not PressStop
                Application.DoEvents()
                SQL = "select  * from fgift where logbrano=? and giftno=?  order by logbrano,giftno"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                rs1 = ConnCom.ExecuteReader
                ' The plain select only checks whether any FGIFT row exists; when one does, the
                ' reader is closed before ConnCom is reused for the SUM query.
                If rs1.Read Then
                    rs1.Close()
                    SQL = "select  sum(prestk) 'tprestk',sum(beuse) 'tuse',sum(comeback) 'tcome',sum(stock) 'tstock',sum(talking)  'ttalk' from fgift where logbrano=? and giftno=?  order by logbrano,giftno"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                    ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                    rs1 = ConnCom.ExecuteReader
                    If rs1.Read Then
                        sprestk = rs1("tprestk")
                        suse = rs1("tuse")
                        scome = rs1("tcome")
                        sstock = rs1("tstock")
                        stalk = rs1("ttalk")
                    End If
                Else
                    ' The totals are declared outside the loop, so without these zeros a gift with
                    ' no FGIFT rows would inherit the previous gift's totals.
                    sprestk = 0
                    suse = 0
                    scome = 0
                    sstock = 0
                    stalk = 0
                End If
                rs1.Close()

                SQL = "select  * from vmachine where logbrano=? and giftno=?  order by logbrano,giftno"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                rs3 = ConnCom.ExecuteReader
                If rs3.Read Then
                    rs3.Close()
                    SQL = "select  sum(prestk) 'tprestk',sum(beuse) 'tuse',sum(comeback) 'tcome',sum(stock) 'tstock',sum(talking)  'ttalk' from vmachine where logbrano=? and giftno=?  order by logbrano,giftno"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                    ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                    rs3 = ConnCom.ExecuteReader
                    If rs3.Read Then
                        pprestk = rs3("tprestk")
                        puse = rs3("tuse")
                        pcome = rs3("tcome")
                        pstock = rs3("tstock")
                        ptalk = rs3("ttalk")
                    End If
                Else
                    ' Same reset for VMACHINE totals so one gift's values never carry into the
                    ' next.
                    pprestk = 0
                    puse = 0
                    pcome = 0
                    pstock = 0
                    ptalk = 0
                End If
                rs3.Close()
                ' Each quantity is combined across MGIFT, FGIFT and VMACHINE before comparing, so
                ' offsetting values pass: MGIFT prestk 0, FGIFT total 3 and VMACHINE total -3 give
                ' 0. Beuse only counts the FGIFT and VMACHINE totals, while rqty, returnqty and
                ' sale come from MGIFT alone.
                If rs("prestk") + sprestk + pprestk = 0 And rs("rqty") = 0 And rs("returnqty") = 0 And rs("sale") = 0 And rs("stock") + sstock + pstock = 0 And rs("talking") + stalk + ptalk = 0 And suse + puse = 0 Then
                    ' no quantity & no tranx record 
                    SQL = "delete from  mgift where logbrano=? and giftno=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                    ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
                    ConnCom.ExecuteNonQuery()
                    ' Val turns the label text back into a number so the deletion count can grow
                    ' by one.
                    Label3.Text = Val(Label3.Text) + 1
                End If
                ' Advances once per MGIFT row whether or not it was deleted.
                Bar1.Value = Bar1.Value + 1
                Label1.Text = Bar1.Value
            End While
            rs.Close()
            Finally
                ' Closes any reader left open by an exception or an early stop, then closes Conn,
                ' which lets Button1 start a new run.
                If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
                If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
                If rs3 IsNot Nothing AndAlso Not rs3.IsClosed Then rs3.Close()
                Conn.Close()
            End Try
            ' Shown after a normal finish or a stop; an exception leaves the procedure through
            ' Finally before this line.
            MsgBox("完成清除", vbOKOnly, "End")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only raises the flag; the loop in Button1_Click sees it before reading its next row.
        PressStop = True
    End Sub
End Class
