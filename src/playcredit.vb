' Lists stored-value cards of kind 'C' last used at the logged-in branch, reading them from the
' ODBC source named by userlogin.PCOIN_Str. On load the form copies settings from userlogin, shows
' today's date and 22 blank grid rows, and fills the count, ticket and credit labels with totals.
' Button1 fills GRID1 with the cards whose last date equals the date box. Double-clicking a row
' opens the listdata panel with that member's plays grouped by date and machine, and Button2 hides
' the panel. Every query opens a new connection in pConn and closes it afterwards, and both query
' handlers do nothing while pConn is open.
Imports System

Imports SrCardReader
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Resources
Imports System.Globalization

Public Class playcredit
    Private VoiceLang As String
    Dim HttpClient As Object
    Dim PostData As String
    Private Txt_Str As String
    Private JSONString As String
    Public xKindno As String
    Dim URL As String
    Dim Rec_Data As String
    Dim Coinout_loss As Integer
    Dim ReaderReady As Boolean = False
    Dim PressSTOP As Integer = 0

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

    Dim rnd = New Random()
    Dim Booth As String
    Dim Start_cardIn As Boolean = True
    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String

    Dim vbQUITE As Boolean = False
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim Result As MsgBoxResult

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

    Dim Coin1_Num As Integer
    Dim Coin2_Num As Integer
    Dim Paper_Num As Integer
    Dim NowLIST As Integer
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String

    Dim codeB As String

    Private Sub playcredit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        URL = userlogin.Branch_Url

        Start_cardIn = True
        vbQUITE = False
        ' Builds yyyy-MM-dd by hand: Str puts a leading space before positive numbers and Trim
        ' removes it, then "00" is prefixed and the last two characters are kept, so month 3
        ' becomes "003" and then "03". Button1 later passes this text as the lastdate parameter.
        LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        LogTime = Strings.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        begdate.Text = LogDay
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
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        GRID1.EnableHeadersVisualStyles = False
        For j As Integer = 0 To GRID1.Columns.Count - 1
            Me.GRID1.Columns(j).HeaderCell.Style.ForeColor = Color.Brown
        Next
        GRID1.Rows.Clear()
        ' Adds 22 empty rows so the grid looks filled before any search; Button1 clears them.
        For i As Integer = 1 To 22
            GRID1.Rows.Add("")
        Next
        pqty.Text = 0
        QTY.Text = 0
        credit.Text = 0
        Ticket.Text = 0


        pConn = New OdbcConnection(PCOINStr)
        Try
        pConn.Open()
        SQL = "Select count(*) qty,sum(newticket) tikcet,sum(newcredit+newbonus) tcredit from cardno where card_no<>'' and lastbrano=? and ban='' and cardkind='C'"

        pConnCom = New OdbcCommand(SQL, pConn)
        ' ODBC parameters bind by position, so the AddWithValue calls must follow the order of the
        ' ? marks. A Nothing branch number is sent as an empty string.
        pConnCom.Parameters.AddWithValue("lastbrano", If(userlogin.Branch_NO, ""))
        rs = pConnCom.ExecuteReader
        If rs.Read Then
            ' When no card matches, count is 0 and both sums are NULL, so the labels keep the 0
            ' values set above.
            If Not IsDBNull(rs("tikcet")) Then
                QTY.Text = rs("qty")
                Ticket.Text = rs("tikcet")
                credit.Text = rs("tcredit")
            End If

        End If
        Finally
        ' Closes the reader before the connection, and also runs when Open or the query throws.
        If rs IsNot Nothing Then rs.Close()
        pConn.Close()
        End Try

    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click


        ' DoEvents in the read loop lets the user click again mid-read, and an open pConn means a
        ' query is still running, so the click is ignored.
        If pConn.State = ConnectionState.Open Then


        Else
            GRID1.Rows.Clear()
            pqty.Text = 0
            pConn = New OdbcConnection(PCOINStr)
            Try
            pConn.Open()
            SQL = "Select * from cardno where card_no<>'' and lastbrano=? and ban='' and lastdate=? and cardkind='C'"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("lastbrano", If(userlogin.Branch_NO, ""))
            pConnCom.Parameters.AddWithValue("lastdate", begdate.Text)
            rs = pConnCom.ExecuteReader
            Do While rs.Read
                System.Windows.Forms.Application.DoEvents()
                pqty.Text = Val(pqty.Text) + 1
                ' Column order matters: the double-click handler reads index 6 (memberno) and
                ' index 7 (member_no). Credit shown is newcredit plus newbonus.
                GRID1.Rows.Add(Format(CDate(rs("issuedate")), "yyy-MM-dd"), Format(CDate(rs("lastdate")), "yyy-MM-dd"), rs("newcredit") + rs("newbonus"), rs("newticket"), rs("lastpoint"), rs("amount"), rs("memberno"), rs("member_no"), rs("card_no"))

            Loop

            Finally
            If rs IsNot Nothing Then rs.Close()
            pConn.Close()
            End Try

        End If

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' Hides the per-member detail panel that GRID1_DoubleClick shows.
        listdata.Visible = False

    End Sub

    Private Sub GRID1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GRID1.CellContentClick

    End Sub

    Private Sub GRID1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GRID1.DoubleClick

        ' CurrentRow is Nothing when the grid has no rows or none is selected.
        If GRID1.CurrentRow Is Nothing Then Exit Sub

        If pConn.State = ConnectionState.Open Then


        Else
            listdata.Visible = True
            ' Titles the panel with the row's memberno and member_no cells.
            listdata.Text = GRID1.CurrentRow.Cells(6).Value & "  " & GRID1.CurrentRow.Cells(7).Value
            Grid2.Rows.Clear()
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' One result row per date and machine number, with the count of plays and the sum of
            ' qty plus lastbonus.
            SQL = "Select mach_no,vdate,machno,machine,count(*) total,sum(qty+lastbonus) amount from elecoins where member_no=? group by vdate,machno"
            pConnCom = New OdbcCommand(SQL, pConn)
            ' Prefixing "" turns a Nothing cell value into an empty string before binding.
            pConnCom.Parameters.AddWithValue("member_no", "" & GRID1.CurrentRow.Cells(7).Value)
            rs = pConnCom.ExecuteReader
            Do While rs.Read
                System.Windows.Forms.Application.DoEvents()
                ' Rows whose machine name is blank get a fixed placeholder label in place of the
                ' name.
                If rs("machine") = "" Then
                    Grid2.Rows.Add(rs("vdate"), "xxxxx 未匯整 xxxxx", rs("total"), rs("amount"))

                Else
                    Grid2.Rows.Add(rs("vdate"), rs("machine"), rs("total"), rs("amount"))

                End If
            Loop

            rs.Close()
            pConn.Close()
            ' Sorts by the date column descending so the latest day comes first; an empty grid is
            ' skipped.
            If Grid2.Rows.Count <> 0 Then
                Grid2.Sort(Grid2.Columns(0), System.ComponentModel.ListSortDirection.Descending)
            End If
        End If
    End Sub

End Class
