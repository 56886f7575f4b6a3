' Uploads one branch's member card records from an ODBC database to a central host as JSON POST
' requests. Load copies the host URL, connection strings and branch settings from userlogin into
' fields, and the Button3 handler depends on them. Button3 can first send a central.renewcardinfo
' request for each card, newest lastdate first. It then sends central.insert for each card ordered
' by memberno and writes an uptime stamp for each row the host accepts. Button2 sets the PressSTOP
' flag that both loops test, and JStr escapes text values placed inside JSON strings.
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Resources
Imports System.Security.Cryptography
Imports SrCardReader


Public Class updateant
    ''' <summary>
    ''' Late-bound COM object, created again for each record sent.
    ''' </summary>
    Dim HttpClient ' 宣告變數
    Dim PostData As String, Txt_Str, JSONString As String
    Dim URL As String, Rec_Data As String
    Dim HostURL, UserName As String
    Dim ReaderReady As Boolean
    ''' <summary>
    ''' 0 while an upload runs. Button2 sets it to 1, and each loop tests it before handling the
    ''' next row.
    ''' </summary>
    Dim PressSTOP As Integer
    Dim promoX As Integer
    Public xKindno As String, bDataOut() As Byte
    Public PicPath As String
    Public frmLocalX As Integer, VDPath As String, RunVD As String, FrmLocalY As Integer
    Dim Note As String, B_Note() As String, Data_Note As String, Data_Dig As Integer, tmpStr As String, rnd
    Dim RunNote As String
    Dim DayDirectory As String
    Dim ADVok As Integer
    Dim Tickprinter As String
    Dim ICcomport As Integer
    Dim yesHoliday As Boolean
    Dim Booth, FunPlayStr, WinGiftStr, PCOINStr, MDBStr, FunCardStr, OpertorKind As String
    Dim SQL, AreaStr As String
    Dim vbQUITE As Boolean, Token_port As Integer
    Dim RM As ResourceManager, CI As CultureInfo, Result As MsgBoxResult
    Dim FunConn As OdbcConnection, FunConnCom As OdbcCommand
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim UseRFCard As Boolean
    Dim WinConn As OdbcConnection, WinConnCom As OdbcCommand, Winrs As OdbcDataReader
    Dim FunCardCon As OdbcConnection, FunCardConCom As OdbcCommand, FunCardRs As OdbcDataReader
    Dim pConn As OdbcConnection, pConnCom As OdbcCommand
    Dim MDBConn As OleDbConnection, MDBCom As OleDbCommand, Mrs As OleDbDataReader
    Dim LogTime, LogDay As String, hubqty As Integer
    Dim Checksum As Long, myerror As Exception, Unpri, Unpoint As Double, Unrate As Double
    Dim btuArray() As Button
    Dim vbFP, vbHead As Font, Promo_No As String, FunQTY() As String, s1 As Size, lastset, WeekPass, i As Integer
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String, DataChecksum As Double, SelKind As Integer, ResData As String
    Dim newViPIDSTR As String, newViPIDSTR2 As String

    ''' <summary>
    ''' Fills the fields that Button3 reads: HostURL is the POST target and PCOINStr is the ODBC
    ''' connection string for the cardno table.
    ''' </summary>
    Private Sub updateant_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        URL = userlogin.Branch_Url '取得過帳網址
        HostURL = userlogin.Host_URL '取得共用中央主機網址
        UserName = userlogin.User_Name '取得使用者名稱


        vbQUITE = False

        ' Builds yyyy-MM-dd by zero-padding. Str puts a leading space before positive numbers and
        ' Trim removes it, so month 3 becomes "3", then "003", and Right keeps "03".
        LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Builds HH:mm:ss the same way: hour 9 becomes "009", then "09".
        LogTime = Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(TimeOfDay))), 2)
        AreaStr = userlogin.Area_Loca
        Unpri = userlogin.UN_Price
        Unpoint = userlogin.UN_Point
        Unrate = userlogin.UN_Rate
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str

    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Taken again at click time, so every row stamped in this run gets the same uptime, not
        ' the form-load time.
        LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        LogTime = Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(TimeOfDay))), 2)
        ' DoEvents inside the loops lets a second click reach this handler while a run is in
        ' progress. An open connection means a run is active, so the second click returns at once.
        If pConn IsNot Nothing AndAlso pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Any runtime error jumps to dbErr, which reports it and closes the connection.
        On Error GoTo dbErr
        PressSTOP = 0
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Optional first pass, controlled by CheckBox1. It only notifies the host and changes
        ' nothing locally.
        If CheckBox1.Checked = True Then
            ' Label1 counts the rows read in the current pass.
            Label1.Text = 0
            SQL = "select * from cardno where ban<>'*' and lastbrano=? and member_no<>'' and card_no<>'' and  member_no<>'' and cardkind='C' " & _
                " and memberno<>'' order by lastdate desc"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
            rs = pConnCom.ExecuteReader()
            While (rs.Read() And PressSTOP = 0)
                Label1.Text = Val(Label1.Text) + 1
                ' Lets the form repaint the counter and handle a Button2 click between records.
                Application.DoEvents()
                Txt_Str = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "central.renewcardinfo" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":" & "{" & Chr(34) & "memberno" & _
                          Chr(34) & ":" & Chr(34) & JStr(rs.Item("memberno")) & Chr(34) & "," & Chr(34) & "member_no" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("member_no")) & Chr(34) & "," & Chr(34) & "card_no" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("card_no")) & Chr(34) & "," & Chr(34) & "giftcard_no" & _
                          Chr(34) & ":" & Chr(34) & JStr(rs.Item("giftcard_no")) & Chr(34) & "," & Chr(34) & "lastbrano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "}" & "}"
                ' The False argument makes the POST synchronous. The four timeouts are 10000 ms
                ' each.
                HttpClient = CreateObject("MSXML2.ServerXMLHTTP") ' 建立物件
                HttpClient.SetTimeOuts(10000, 10000, 10000, 10000) '做timeout設定
                HttpClient.Open("POST", HostURL, False) '用POST方式開啟網頁
                HttpClient.setRequestHeader("Content-Type", "application/json")
                PostData = Txt_Str '設定傳遞資訊
                HttpClient.send(PostData) '傳遞資訊
                ' readyState 4 means the request has completed. After a synchronous send this loop
                ' normally ends at once.
                While HttpClient.readyState <> 4
                    System.Windows.Forms.Application.DoEvents()
                End While
                Rec_Data = HttpClient.responseText
                JSONString = Rec_Data
                ' A nonzero exstatus skips to the next row and leaves Msg unchanged. Otherwise Msg
                ' shows the memberno that was sent.
                If Val(vgift_lib.Json("exstatus", JSONString)) <> 0 Then Continue While
                Msg.Text = rs.Item("memberno")
            End While
            rs.Close()
        End If
        ' The counter and the stop flag are both reset here. A stop pressed during the first pass
        ' therefore ends only that pass, and this second pass still runs.
        Label1.Text = 0
        PressSTOP = 0
        ' Same card filter as the first pass, but ordered by memberno. Every matching card is sent
        ' with its full record.
        SQL = "select * from cardno where ban<>'*' and lastbrano=? and card_no<>'' and  member_no<>'' and cardkind='C'" & _
            " and memberno<>'' order by memberno"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
        rs = pConnCom.ExecuteReader()
        While (rs.Read() And PressSTOP = 0)
            Label1.Text = Val(Label1.Text) + 1
            Application.DoEvents()
            ' Text values are escaped. storeno, cardno, amount, newcredit,
            ' newbonus, newticket, avlcredit and lastpoint are written unquoted as JSON numbers,
            ' and mark is always sent empty.
            Txt_Str = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "central.insert" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":" & "{" & Chr(34) & "issuedate" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("issuedate")) & "T00:00:00" & Chr(34) & "," & _
                Chr(34) & "lastdate" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("lastdate")) & "T00:00:00" & Chr(34) & "," & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("memberno")) & Chr(34) & "," & Chr(34) & "ban" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("ban")) & Chr(34) & "," & _
                Chr(34) & "lasttime" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("lasttime")) & Chr(34) & "," & Chr(34) & "cardkind" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("cardkind")) & Chr(34) & "," & Chr(34) & "class" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("class")) & Chr(34) & "," & Chr(34) & "storeno" & Chr(34) & ":" & rs.Item("storeno") & "," & Chr(34) & "cardno" & Chr(34) & ":" & rs.Item("cardno") & "," & _
                Chr(34) & "amount" & Chr(34) & ":" & rs.Item("amount") & "," & Chr(34) & "newcredit" & Chr(34) & ":" & rs.Item("newcredit") & "," & Chr(34) & "newbonus" & Chr(34) & ":" & rs.Item("newbonus") & "," & Chr(34) & "newticket" & Chr(34) & ":" & rs.Item("newticket") & "," & Chr(34) & "bday" & Chr(34) & _
                ":" & Chr(34) & JStr(rs.Item("bday")) & Chr(34) & "," & Chr(34) & "avlcredit" & Chr(34) & ":" & rs.Item("avlcredit") & "," & Chr(34) & "mark" & Chr(34) & ":" & Chr(34) & "" & Chr(34) & "," & Chr(34) & "lastpoint" & Chr(34) & ":" & rs.Item("lastpoint") & "," & Chr(34) & "card_no" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("card_no")) & Chr(34) & _
                "," & Chr(34) & "member_no" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("member_no")) & Chr(34) & "," & Chr(34) & "giftcard_no" & Chr(34) & ":" & Chr(34) & JStr(rs.Item("giftcard_no")) & Chr(34) & "," & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," & Chr(34) & "lastbrano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "}" & "}"
            HttpClient = CreateObject("MSXML2.ServerXMLHTTP") ' 建立物件
            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000) '做timeout設定
            HttpClient.Open("POST", HostURL, False) '用POST方式開啟網頁
            HttpClient.setRequestHeader("Content-Type", "application/json")

            PostData = Txt_Str '設定傳遞資訊
            HttpClient.send(PostData) '傳遞資訊

            While HttpClient.readyState <> 4
                System.Windows.Forms.Application.DoEvents()
            End While
            Rec_Data = HttpClient.responseText
            JSONString = Rec_Data
            ' If the host reports a nonzero exstatus, Msg shows its raw reply and the row keeps
            ' its old uptime. Only accepted cards are stamped.
            If Val(vgift_lib.Json("exstatus", JSONString)) <> 0 Then
                Msg.Text = JSONString
            Else
                Msg.Text = rs.Item("memberno")
                ' Rows are matched by card_no, so every local row that shares that card_no gets
                ' the stamp.
                SQL = "update cardno set uptime=? where card_no=?"

                pConnCom = New OdbcCommand(SQL, pConn)
                ' The stamp has the form "yyyy-MM-dd HH:mm:ss", built from the click-time values.
                pConnCom.Parameters.AddWithValue("@uptime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@card_no", CStr(rs.Item("card_no")))
                pConnCom.ExecuteNonQuery()

            End If
        End While
        ' Closing the connection lets the guard at the top of this handler allow a later run.
        rs.Close()
        pConn.Close()
        MsgBox("上傳完成", MsgBoxStyle.OkOnly, "end")
        Me.Close()
        Exit Sub
' Shows the error number followed by its description.
dbErr:
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        ' Closes the connection so the open-connection guard does not block the next click.
        If pConn.State = ConnectionState.Open Then pConn.Close()

    End Sub
    ''' <summary>
    ''' Only sets the flag. The running loop stops when it next tests PressSTOP.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        PressSTOP = 1
    End Sub

    ''' <summary>
    ''' Turns a database value into text that is safe inside JSON quotes. DBNull and Nothing both
    ''' become "".
    ''' </summary>
    Friend Shared Function JStr(ByVal v As Object) As String
        If IsDBNull(v) OrElse v Is Nothing Then Return ""
        ' Backslashes are doubled first, so the backslashes added for quotes and control
        ' characters are not doubled again. For example, a"b\ becomes a\"b\\. CR, LF and tab
        ' become \r, \n and \t.
        Return CStr(v).Replace("\", "\\").Replace(Chr(34), "\" & Chr(34)).Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(vbTab, "\t")
    End Function
End Class
