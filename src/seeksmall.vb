' Looks up the cards linked to the gift card number typed into memberid at the logged-in branch,
' and shows them in a grid with running totals. The Load handler copies branch, URL and
' connection-string values from userlogin into fields. Button1_Click later opens its ODBC
' connection with one of those fields, PCOINStr, so Load must run first. Each matching card row
' becomes a grid line, and only cards not marked banned add to the credit and ticket totals.
Imports System.Security.Cryptography
Imports SrCardReader
Imports System.Drawing.Printing

Public Class seeksmall
    Private HttpClient As Object
    Private PostData As String
    Private Txt_Str As String
    Private JSONString As String
    Private URL As String
    Private Rec_Data As String
    Private HostURL As String
    Private UserName As String
    Private SmallURL As String
    Private ReaderReady As Boolean
    Private PressSTOP As Integer
    Private promoX As Integer
    Private Xused As Integer
    Private Storeno_IC As Long
    Private BranchNO As String
    Private Note As String
    Private B_Note() As String
    Private Data_Note As String
    Private Data_Dig As Integer
    Private tmpStr As String
    Private rBonus As Boolean
    Private rnd As Object
    Private RunNote As String
    Private DayDirectory As String
    Private ADVok As Integer
    Private Tickprinter As String
    Private ICcomport As Integer
    Private yesHoliday As Boolean
    Private Booth As String
    Private FunPlayStr As String
    Private WinGiftStr As String
    Private PCOINStr As String
    Private MDBStr As String
    Private FunCardStr As String
    Private OpertorKind As String
    Private SQL As String
    Private AreaStr As String
    Private vbQUITE As Boolean
    Private Token_port As Integer
    Private RM As System.Resources.ResourceManager
    Private CI As System.Globalization.CultureInfo
    Private Result As MsgBoxResult
    Private FunConn As Odbc.OdbcConnection
    Private FunConnCom As Odbc.OdbcCommand
    Private rs As Odbc.OdbcDataReader
    Private rs1 As Odbc.OdbcDataReader
    Private rs2 As Odbc.OdbcDataReader
    Private UseRFCard As Boolean
    Private WinConn As Odbc.OdbcConnection
    Private WinConnCom As Odbc.OdbcCommand
    Private Winrs As Odbc.OdbcDataReader
    Private Pcrs As Odbc.OdbcDataReader
    Private FunCardCon As Odbc.OdbcConnection
    Private FunCardConCom As Odbc.OdbcCommand
    Private FunCardRs As Odbc.OdbcDataReader
    Private pConn As Odbc.OdbcConnection
    Private pConnCom As Odbc.OdbcCommand
    Private MDBConn As OleDb.OleDbConnection
    Private MDBCom As OleDb.OleDbCommand
    Private Mrs As OleDb.OleDbDataReader
    Private LogTime As String
    Private LogDay As String
    Private hubqty As Integer
    Private Checksum As Long
    Private myerror As Exception
    Private Unpri As Double
    Private Unpoint As Double
    Private Unrate As Double
    Private btuArray() As Button

    Private vbFP As System.Drawing.Font
    Private vbHead As System.Drawing.Font
    Private Promo_No As String
    Private FunQTY() As String
    Private s1 As Size
    Private lastset As Integer
    Private WeekPass As Integer
    Private i As Integer
    Private Lastkind As String
    Private RF_ST As Boolean
    Private ViPIDSTR As String
    Private DataChecksum As Double
    Private SelKind As Integer
    Private ResData As String
    Private newViPIDSTR As String
    Private newViPIDSTR2 As String
    Private xKindno As String

    Dim DColor As New DataGridViewCellStyle

    ''' <summary>
    ''' Puts the cursor back in memberid every time the form regains activation, so a new number can
    ''' be entered without clicking.
    ''' </summary>
    Private Sub seeksmall_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        memberid.Focus()

    End Sub

    ''' <summary>
    ''' Sets both totals to zero and clears memberid, so the form opens blank.
    ''' </summary>
    Private Sub seeksmall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        rBonus = True
        promoX = 0

        URL = userlogin.Branch_Url
        HostURL = userlogin.Host_URL
        UserName = userlogin.User_Name
        SmallURL = userlogin.URL_Small
        BranchNO = userlogin.Branch_NO
        vbQUITE = False
        ' Builds a year-month-day string, zero-padding each part. Str adds a leading space that
        ' Trim removes, and Right("00" & "3", 2) turns month 3 into "03".
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' The same padding gives hour 7 the form "07", so the time string is always hh:mm:ss.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)

        xKindno = ""
        Lastkind = ""
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2

        memberid.Text = ""
        credit.Text = 0
        Ticket.Text = 0
        memberid.Focus()

    End Sub


    ''' <summary>
    ''' Resets the totals and the grid before querying, so results never accumulate across clicks.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        credit.Text = 0
        Ticket.Text = 0
        cardlist.Rows.Clear()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        ' Skips rows with an empty card_no or giftcard_no, and sorts by last date and then last
        ' time so the grid lists the oldest activity first.
        SQL = "Select * from cardno where giftcard_no=? and card_no<>'' and giftcard_no<>'' and lastbrano=? order by lastdate,lasttime"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        ' ODBC binds "?" markers by position, not by name, so these two AddWithValue calls must
        ' stay in the same order as the markers in the SQL.
        pConnCom.Parameters.AddWithValue("@giftcard_no", memberid.Text)
        pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
        rs = pConnCom.ExecuteReader
        Do While rs.Read
            ' Lets the form process pending UI messages between rows, so a long result set does
            ' not freeze the window.
            Application.DoEvents()
            Dim bancardstr As String = ""
            ' A ban value of "*" shows a fixed label in the last column and leaves the card out of
            ' both totals.
            If rs("ban") = "*" Then
                bancardstr = "鎖卡"
            Else
                ' Credit and bonus are added together. For example, unbanned cards with 50+10 and
                ' 20+0 give a credit of 80.
                credit.Text = Val(credit.Text) + rs("newcredit") + rs("newbonus")
                Ticket.Text = Val(Ticket.Text) + rs("newticket")
            End If

            ' Every row is listed, banned or not, and its credit column shows newcredit plus
            ' newbonus.
            cardlist.Rows.Add(Format(rs("lastdate"), "yyy-MM-dd") & " " & rs("lasttime"), rs("memberno"), rs("card_no"), rs("newcredit") + rs("newbonus"), rs("newticket"), bancardstr)
        Loop
        ' Closes the reader before its connection.
        rs.Close()
        pConn.Close()

    End Sub

End Class
