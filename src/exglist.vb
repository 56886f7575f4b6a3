Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports SrCardReader4Net
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports System.Data.SqlClient
''' <summary>
''' Form for looking up a member's exchange records. The typed member or card number is matched
''' against the exglist table, and each matching row is shown in GRID1 in vtime order.
''' </summary>
Public Class exglist
    Dim VoiceLang As String
    Dim HttpClient As Object
    Dim PostData As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim Coinout_loss As Integer
    Dim ReaderReady As Boolean = False
    Public xKindno As String
    Dim PressSTOP As Integer = 0
    Public bDataOut(0 To 10) As Byte
    Public ATMData(0 To 5) As Byte
    Public Token_port As Integer
    Public Stop_Paper As Boolean
    Public End_t As Boolean
    Public Paper_port As Integer
    'Note Acceptor
    Dim Note As String
    Dim B_Note(8) As String
    Dim Data_Note As String = ""
    Dim Data_Dig As Integer = 0
    Dim rnd = New Random

    '声明各连接对象
    Dim Booth As String
    Dim Start_cardIn As Boolean

    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim Result As MsgBoxResult
    Dim FunConn As New Odbc.OdbcConnection
    Dim FunConnCom As Odbc.OdbcCommand
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader
    '使用各連接對象
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim FunCardCon As New Odbc.OdbcConnection
    Dim FunCardConCom As Odbc.OdbcCommand
    Dim FunCardRs As Odbc.OdbcDataReader
    ''' <summary>
    ''' This connection is opened only for lookups outside area "C", where the typed number is first
    ''' resolved through the cardno table.
    ''' </summary>
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    Dim LogTime As String
    Dim LogDay As String
    Dim hubqty As Integer 'hub 數量
    Dim Checksum As Long
    Dim myerror As Exception
    Dim Unpri As Double
    Dim Unpoint As Double
    Dim Unrate As Double

#Region " Windows 窗體設計工具產生的程式碼 "

    Private Sub exglist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Memberno.Focus()
    End Sub


    Private Sub exglist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        URL = userlogin.Branch_Url

        Dim a As Integer
        Dim Brano As String
        Start_cardIn = True
        vbQUITE = False
        ' Builds a zero-padded year-month-day string. Str puts a leading space before a positive
        ' number, and Trim removes it. Right("00" + "5", 2) turns month 5 into "05".
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Builds hour:minute:second with the same padding, so 9 seconds becomes "09".
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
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
        ' With header visual styles on, WinForms ignores the header cell styles, so the Brown
        ' ForeColor below would not show.
        GRID1.EnableHeadersVisualStyles = False
        For a = 0 To GRID1.Columns.Count - 1
            GRID1.Columns(a).HeaderCell.Style.ForeColor = Color.Brown
        Next
        Cardno.Text = ""
        credit.Text = ""
        Memberno.Text = ""
        GRID1.Rows.Clear()
        ' Fills the empty grid with 22 blank rows. Button1_Click clears them before it adds
        ' results.
        For a = 1 To 22
            GRID1.Rows.Add("")
        Next

        Memberno.Focus()
    End Sub


    '要區分大小寫
    Private Sub Memberno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Memberno.KeyPress

        ' Turns ASCII a–z into A–Z by subtracting 32, so 'a' (97) becomes 'A' (65). Every other
        ' key passes through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then

            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub
    ''' <summary>
    ''' Runs one lookup. Outside area "C", the typed number is first normalized and resolved through
    ''' the cardno and branch tables. Then all matching exglist rows are loaded into GRID1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Memid As String
        Dim cardkind As String
        Dim Brano As String
        Dim QueryArgs() As String
        ' The lookup runs only while neither pConn nor WinConn is open; both are closed when the
        ' lookup ends.
        If pConn.State = ConnectionState.Open Or WinConn.State = ConnectionState.Open Then

        Else
            ' A blank entry returns before any connection is opened.
            If Trim(Memberno.Text) = "" Then Exit Sub
            Try
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' Area "C" searches exglist directly with the typed text, matching it as either a card
            ' number or a member number.
            If userlogin.Area_Loca = "C" Then
                GRID1.Rows.Clear()
                SQL = "select * from exglist where cardno=? or memberno=? order by vtime"
                QueryArgs = New String() {Memberno.Text, Memberno.Text}
            Else
                '員工卡號.補成12碼
                Brano = Mid(Memberno.Text, 1, 3)
                ' Keeps the first three characters as a prefix. Right(..., 9) then keeps only the
                ' last nine characters of the rest, so any characters beyond nine are cut from the
                ' front.
                Memberno.Text = Brano + Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Mid(Memberno.Text, 4), 9)
                pConn = New Odbc.OdbcConnection(PCOINStr)
                pConn.Open()
                SQL = "Select * from cardno where memberno=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", Memberno.Text)
                rs = pConnCom.ExecuteReader
                ' When no card row exists, both connections and the reader are closed, the error
                ' "card number not found" is shown, and the input is cleared for a new try.
                If rs.Read = False Then
                    WinConn.Close()
                    rs.Close()
                    pConn.Close()
                    MsgBox("查無此卡號", vbOKOnly, "Error")
                    Memberno.Text = ""
                    Memberno.Focus()
                    Exit Sub
                End If
                ' These values are read from the card row now. Cardno is overwritten below if a
                ' branch row is found.
                member_no.Text = rs("member_no")
                Cardno.Text = rs("card_no")
                SQL = "Select * from branch where branchser=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", "" & rs("storeno"))
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read Then
                    ' Joins brano with the card number, left-padded with zeros to a total length
                    ' of 10. For example, brano "AB" with cardno 123 gives "AB" +
                    ' Right("0000000000123", 8) = "AB00000123".
                    Cardno.Text = Winrs("brano") & Microsoft.VisualBasic.Right("0000000000" + Trim(Str(rs("cardno"))), 10 - Len(Winrs("brano")))
                End If
                ' Both readers are closed here, so the exglist query below runs on WinConn with no
                ' reader left open.
                Winrs.Close()
                rs.Close()
                pConn.Close()


                GRID1.Rows.Clear()
                ' When the card row gave a member_no, the search also matches the member_no
                ' column, for three conditions in all.
                If member_no.Text <> "" Then
                    SQL = "select * from exglist where cardno=? or member_no=? or memberno=? order by vtime"
                    QueryArgs = New String() {Cardno.Text, member_no.Text, Memberno.Text}
                Else
                    SQL = "select * from exglist where cardno=? or memberno=? order by vtime"
                    QueryArgs = New String() {Cardno.Text, Memberno.Text}
                End If

            End If
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            ' ODBC "?" placeholders bind by position. The arguments must therefore be added in the
            ' same order as the placeholders in SQL.
            For Each QueryArg As String In QueryArgs
                WinConnCom.Parameters.AddWithValue("?", QueryArg)
            Next
            Winrs = WinConnCom.ExecuteReader

            While Winrs.Read
                ' Lets the form repaint while many rows load. Another click that arrives now is
                ' turned away by the open-connection check.
                Application.DoEvents()
                ' The sixth column is computed as qty × untick, so qty 3 at untick 50 shows 150.
                GRID1.Rows.Add(Winrs("vtime"), Winrs("giftno"), Winrs("gift"), Winrs("untick"), Winrs("qty"), Winrs("qty") * Winrs("untick"), Winrs("memberno"), Winrs("member_no"), Winrs("cardno"))

            End While

            Winrs.Close()
            WinConn.Close()

            ' Shows "done" only after every row has been read.
            MsgBox("完畢", vbOKOnly, "End")
            Finally
                WinConn.Close()
                pConn.Close()
            End Try
        End If

    End Sub


#End Region

End Class
