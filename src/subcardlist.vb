' Lists every card whose kind is 'S', newest issue date first, in Grid1, and lets the user void
' the selected card. On load, each card's master card is looked up by master_no to show the
' master's member number. Label7 counts the loaded rows and Label2 counts the voided ones. Voided
' rows have their member and card cells shown white on red through the shared DColor style.
' Button1 and the loader both rely on the grid's column order set when rows are added.
Imports System.Math
Imports System.Drawing.Printing
Imports System.Data.Odbc


Public Class subcardlist
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    Dim Workmon As String
    Dim Tickmon As String
    Dim yy, mm, dd As String
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim RowList As Integer
    Dim Untick As Double
    Dim Unpri As Double
    Dim Fstock As Integer
    Dim RM As System.Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim DColor As New DataGridViewCellStyle

    Private Sub subcardlist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each part is padded with "00" and the last two characters kept, so hour 9 gives "009"
        ' and then "09".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        Dim mastermemberno As String

        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red

        VNGiftStr = userlogin.PCOIN_Str
        Conn = New OdbcConnection(VNGiftStr)

        Conn.Open()
        Try
        Label7.Text = 0
        Label2.Text = 0
        SQL = "Select * from cardno where cardkind='S' order by issuedate desc,master_no desc"

        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader()
        Do While rs.Read()
            Application.DoEvents()
            mastermemberno = ""
            ' This second reader runs on the same connection while rs is still open.
            ' mastermemberno stays empty when no card matches master_no.
            SQL = "Select * from cardno where card_no=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@card_no", "" & rs("master_no"))
            rs1 = ConnCom.ExecuteReader()
            If rs1.Read() Then
                mastermemberno = rs1("memberno")
            End If
            rs1.Close()

            Label7.Text = Val(Label7.Text) + 1
            ' The column order is fixed here: 0 issue date, 1 last time, 2 member number, 3 card
            ' number, 4 master member number, 5 master number, 6 ban flag. Button1 reads the cells
            ' by these indices.
            Grid1.Rows.Add(Format(CDate(rs("issuedate")), "yyyy-MM-dd"), rs("lasttime"), rs("memberno"), rs("card_no"), mastermemberno, rs("master_no"), rs("ban"))
            If rs("ban") = "*" Then
                Label2.Text = Val(Label2.Text) + 1
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
                Grid1.Item(3, Grid1.Rows.Count - 1).Style = DColor
            End If

        Loop

        Finally
            ' Each reader is closed only if it was created and is still open, so an exception
            ' mid-loop still releases them before the connection closes.
            If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            Conn.Close()
        End Try

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Grid1.Rows.Count = 0 Then Exit Sub
        ' Voiding is refused when entry 17 of userlogin.User_level is zero.
        If userlogin.User_level(17) = 0 Then
            MsgBox("未開此權限", vbOKOnly, "取消交易")
            Exit Sub
        End If
        ' A row whose ban cell is already "*" is skipped, so Label2 is not counted twice.
        If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(6).Value = "*" Then Exit Sub

        ' DefaultButton2 makes No the default answer, so pressing Enter does not void the card.
        Result = MsgBox(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(2).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value & Chr(13) & "是否要作廢?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "作廢")
        If Result = MsgBoxResult.No Then Exit Sub

        pConn = New OdbcConnection(VNGiftStr)
        pConn.Open()
        Try
            ' The row is matched on both member number and card number, taken from grid cells 2
            ' and 3.
            SQL = "update cardno set ban='*' where memberno=? and card_no=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@memberno", "" & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(2).Value)
            pConnCom.Parameters.AddWithValue("@card_no", "" & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value)
            pConnCom.ExecuteNonQuery()
        Finally
            pConn.Close()
        End Try

        ' The grid changes only after ExecuteNonQuery returns. If it throws, Finally closes the
        ' connection and the row stays as it was.
        Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(6).Value = "*"
        Grid1.Item(2, Grid1.CurrentCell.RowIndex).Style = DColor
        Grid1.Item(3, Grid1.CurrentCell.RowIndex).Style = DColor

        Label2.Text = Val(Label2.Text) + 1
        MsgBox("已作廢", vbOKOnly, "作廢")
    End Sub
End Class
