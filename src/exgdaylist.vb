' A search form that looks up one gift barcode in the exglist table over ODBC and lists its
' records between two dates, with a running quantity total. Load copies settings and connection
' strings from userlogin and fills the date boxes with today's date. Button1_Click then normalizes
' the date text, confirms the barcode exists, and fills GRID1 and Label5. Letters typed into
' giftno are turned to upper case as they are entered.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Resources
Imports System.Globalization
Imports System.Data.SqlClient
Imports System
Imports System.Web
Public Class exgdaylist

    Dim VoiceLang As String

    Dim HttpClient
    Dim PostData As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    ''' <summary>
    ''' bYYMMDD and eYYMMDD hold the query range as "yyyy-MM-dd HH:mm:ss" text; Load sets them and
    ''' every search rebuilds them from the date boxes.
    ''' </summary>
    Dim Coinout_loss As Integer, ReaderReady As Boolean = False, PressSTOP As Integer = 0, bYYMMDD As String, eYYMMDD As String
    Public xKindno As String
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
    Dim Start_cardIn As Boolean

    Dim FunPlayStr As String, WinGiftStr As String, PCOINStr As String, MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String, SQL As String, AreaStr As String

    Dim vbQUITE As Boolean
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


    Private Sub exgdaylist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        URL = userlogin.Branch_Url
        Start_cardIn = True
        vbQUITE = False
        ' Each part is padded by prefixing "00" and keeping the right two characters, so month 3
        ' becomes "003" and then "03".
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        xKindno = "A"
        Booth = userlogin.Booth_No
        AreaStr = userlogin.Area_Loca
        Unpri = userlogin.UN_Price
        Unpoint = userlogin.UN_Point
        Unrate = userlogin.UN_Rate
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        ' Of these connection strings, only WinGiftStr is used by the search in this form.
        MDBStr = userlogin.MDB_Str
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        bYYMMDD = byy.Text + "-" + bmm.Text + "-" + bdd.Text + " 00" + ":00" + ":00"
        ' The end bound is built from the begin boxes, which hold the same date as the end boxes
        ' at load. The time part 24:00:00 is meant to take in the whole day.
        eYYMMDD = byy.Text + "-" + bmm.Text + "-" + bdd.Text + " 24" + ":00" + ":00"

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Str adds a leading space for positive numbers, which Trim removes, so "2024" stays
        ' "2024". Empty or non-numeric year text becomes 0.
        byy.Text = Trim(Str(Val(byy.Text)))
        ' The same padding turns "3" into "03" and empty text into "00". Longer input keeps only
        ' its last two characters, so "123" becomes "23".
        bmm.Text = Microsoft.VisualBasic.Right("00" + Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" + Trim(bdd.Text), 2)
        bYYMMDD = byy.Text + "-" + bmm.Text + "-" + bdd.Text + " 00:00:00"
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" + Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" + Trim(edd.Text), 2)
        eYYMMDD = eyy.Text + "-" + emm.Text + "-" + edd.Text + " 24:00:00"
        ' Label5 is cleared here because the read loop adds each row's qty to it.
        Label5.Text = 0
        ' The button stays disabled until Finally, because DoEvents in the read loop processes
        ' other clicks and could otherwise start a second search on the same connection.
        Button1.Enabled = False
        Try
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        GRID1.Rows.Clear()
        gift.Text = ""
        SQL = "Select * from exglist where giftno=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        Winrs = WinConnCom.ExecuteReader()

        ' This first query only proves the barcode exists and takes the gift name from the first
        ' matching row.
        If Winrs.Read = False Then
            Winrs.Close()
            WinConn.Close()
            MsgBox("無此條碼", MsgBoxStyle.OkOnly, "Error")
        Else
            gift.Text = Winrs("gift")
            Winrs.Close()
            ' ODBC binds parameters by the position of each ?, not by name, so the AddWithValue
            ' calls must stay in the order begin, end, giftno.
            SQL = "select * from exglist where vtime between ? and ? and giftno=? order by vtime"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            WinConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            Winrs = WinConnCom.ExecuteReader()
            Do While Winrs.Read
                Application.DoEvents()
                ' The sixth column is qty times untick for that row.
                GRID1.Rows.Add(Winrs("vtime"), Winrs("giftno"), Winrs("gift"), Winrs("untick"), Winrs("qty"), Winrs("qty") * Winrs("untick"), Winrs("memberno"), Winrs("member_no"), Winrs("cardno"))
                ' Val reads the running total back from the label. For example, a total of "5"
                ' plus a row qty of 2 gives 7.
                Label5.Text = Val(Label5.Text) + Winrs("qty")
            Loop
            Winrs.Close()
            WinConn.Close()
            MsgBox("結束", MsgBoxStyle.OkOnly, "end")
        End If
        Finally
            ' The reader is closed here if ExecuteReader or Read threw before the normal Close.
            ' Calling Close on a connection that is already closed does no harm.
            If Winrs IsNot Nothing AndAlso Not Winrs.IsClosed Then Winrs.Close()
            WinConn.Close()
            Button1.Enabled = True
        End Try
    End Sub

    Private Sub giftno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles giftno.Click
        gift.Text = ""
    End Sub

    Private Sub giftno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles giftno.KeyPress
        ' Lower-case a–z are moved down 32 codes to their upper-case forms, so "b" (98) becomes
        ' "B" (66); all other keys pass through unchanged.
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

End Class
