Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.Odbc
Imports System.IO.Ports
Imports System.Data.SqlClient


Public Class userlogin

    ''' <summary>
    ''' Shared flag for every schema check in this form: set to 1 before a lookup, cleared to 0 when
    ''' the column, index or table is found, and the ALTER or CREATE runs only while it is still 1.
    ''' </summary>
    Private KeySet As Integer
    Private caps As Boolean
    ''' <summary>
    ''' Zero-padded "yyyy-MM-dd" and "HH:mm:ss" strings. Load and OK_Click both write them, so their
    ''' meaning depends on which method ran last.
    ''' </summary>
    Private LogDay, LogTime As String
    Private AddOk As Integer


    ''' <summary>
    ''' Display fonts chosen in Load from the area/language code. The Vietnamese branch uses 7-point
    ''' Times New Roman; every other branch uses 12-point bold.
    ''' </summary>
    Public vbFP, vbHead As System.Drawing.Font

    Public Branch_Url As String
    Public Host_URL As String

    Public PiC_Root As String
    Public OrderCONN_STR As String
    Public Win7ok As Boolean
    Public Lang_X As String
    Public URL_Small As String
    ''' <summary>
    ''' Copied from the first row of the local comports table. Load adds that column with value 0
    ''' when it is missing.
    ''' </summary>
    Public Pos_ready As Integer = 0
    ''' <summary>
    ''' Branch_NO starts as the system table's brano. Picking an entry in log_Branch or c_brano
    ''' overwrites it, and OK_Click then uses it as the branch key in its updates.
    ''' </summary>
    Public Area_Loca, Branch_NO, WinBranch_No, Branch_Name, Branch_User As String
    Public Branch_SerNO As Integer

    Public Booth_No As String
    Public Romte_Ok As Integer

    Public Dig_Qty As Integer
    Public UN_Price, UN_Point, UN_Rate As Double
    Public STGift_Str, VIPCard_Str, WinGift_Str, PCOIN_Str, MDB_Str, Opertor_Kind As String
    ''' <summary>
    ''' Declared with upper bound 20, so it has 21 slots. OK_Click fills only indexes 0–19, from
    ''' columns lv01–lv20.
    ''' </summary>
    Public User_level(20) As Integer
    Public User_Name As String


    Public VipID_STR As String
    Public NewViPID_STR As String
    Public NewViPID_STR2 As String
    Public MIS_Str As String
    Public MIS2_Str As String
    Public SQLGift_STR As String


    ''' <summary>
    ''' Module-level scratch values. SQL is reused for every statement the form builds, so each
    ''' query must be fully assigned before its command is created.
    ''' </summary>
    Dim FunPlayStr, WinGiftStr, PCOINStr, MDBStr, OpertorKind, SQL As String
    Dim vbQUITE As Boolean


    Private RM As Resources.ResourceManager
    Private CI As Globalization.CultureInfo

    ''' <summary>
    ''' Each database gets its own connection/command/reader trio, shared by all handlers. Every
    ''' handler creates a fresh connection object, opens it, and closes it before returning on its
    ''' normal path.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim FunConn As New OdbcConnection
    Dim FunConnCom As OdbcCommand
    Dim Funrs As OdbcDataReader

    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader

    Dim SQL2Conn As New Odbc.OdbcConnection
    Dim SQL2ConnCom As Odbc.OdbcCommand
    Dim INtranet2Str As String

    ''' <summary>
    ''' Serial port for the customer display, opened in Load when comports.showlcd holds a port
    ''' number above zero.
    ''' </summary>
    Public LCD_COM As System.IO.Ports.SerialPort
    Public LCD_Port As Integer

    ''' <summary>
    ''' Builds the login screen's state in a fixed order. The local Access file supplies the booth
    ''' and display port, WINGIFT supplies branch identity and the remote connection strings, PCOIN
    ''' supplies coin values and URLs, and the language setup depends on the area code read from
    ''' WINGIFT.
    ''' </summary>
    Private Sub userlogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim gP As New System.Drawing.Drawing2D.GraphicsPath
        Dim CODE As String = ""
        Dim HostName As String
        Dim Ip4 As Net.IPAddress()
        Dim Ser_ip As String
        ' The 84×62 ellipse becomes Button1's region, so the button draws and takes clicks only
        ' inside that oval.
        gP.AddEllipse(New RectangleF(0, 0, 84, 62))
        Button1.Region = New Region(gP)
        Button2.Visible = False
        Ser_ip = ""
        ' UBound of the process array is above 0 only when two or more processes share this
        ' executable's name. The form is then asked to close.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then Close()
        HostName = System.Net.Dns.GetHostName
        Ip4 = System.Net.Dns.GetHostEntry(HostName).AddressList
        TextBox1.Text = HostName
        ' Every IPv4 address overwrites the previous one, so with several adapters sIP ends up
        ' showing the last IPv4 address in the DNS list. With none, it stays empty.
        For i As Integer = 0 To Ip4.Length - 1
            If Ip4(i).AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                Ser_ip = Ip4(i).ToString
                sIP.Text = Ser_ip
            End If
        Next

        ' Str gives positive numbers a leading space, so Trim is needed. Padding with "00" and
        ' taking the right two characters gives zero-padded parts: month 7 becomes " 7", then "7",
        ' then "007", then "07".
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(TimeOfDay))), 2)
        vername.Text = My.Application.Info.Copyright.ToString + " " + My.Application.Info.Version.ToString()
        ' The first four strings are ODBC DSN names, so these databases are reached through DSNs
        ' configured on the machine until c_brano replaces two of them with explicit server
        ' strings.
        STGift_Str = "DSN=STGIFT"
        WinGift_Str = "DSN=WINGIFT"
        VIPCard_Str = "DSN=VIPCARD"
        PCOIN_Str = "DSN=PCOIN"
        MDB_Str = "Data Source=" + Application.StartupPath + "\alderix.mdb;Provider=Microsoft.Jet.OLEDB.4.0;User Id=;Password=;"
        VipID_STR = "C8 E3 95 55 11 27"
        NewViPID_STR = "5C 49 88 5C 49 88"
        NewViPID_STR2 = "B9 ED 17 F9 E4 3C"
        ' The Access file is required. If it is missing, a message is shown and End stops the
        ' whole process, so no later step runs.
        If System.IO.File.Exists(Application.StartupPath + "\alderix.mdb") = False Then
            MessageBox.Show(Application.StartupPath + "\alderix.mdb檔案不存在")
            Close()
            End
        End If

        userid.Text = ""
        usercode.Text = ""

        MDBConn = New OleDb.OleDbConnection(MDB_Str)
        MDBConn.Open()
        ' The reader is opened only to inspect its column names through GetName. No rows are read
        ' here.
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        AddOk = 1
        For i As Integer = 0 To Mrs.FieldCount - 1
            If Mrs.GetName(i) = "pos_ready" Then AddOk = 0
        Next
        Mrs.Close()
        ' Adding the missing column also sets every existing row to '0', so the Pos_ready read
        ' below never finds the new column empty.
        If AddOk = 1 Then
            SQL = "alter table comports add pos_ready int default '0'"
            MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
            MDBCom.ExecuteNonQuery()
            SQL = "update comports set pos_ready='0'"
            MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
            MDBCom.ExecuteNonQuery()
        End If
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        ' Only the first comports row is used. Assigning these fields to Integer and String
        ' properties converts implicitly, so a NULL in booth, showlcd or pos_ready would throw
        ' during Load.
        If Mrs.Read() Then
            Pos_ready = Mrs("pos_ready")
            booth.Text = Mrs("booth")
            Booth_No = Mrs("booth")
            LCD_Port = Mrs("showlcd")
            If LCD_Port > 0 Then
                Try
                    ' The port name is built from the number, for example 3 gives "COM3". The port
                    ' is set to 9600 baud, 8 data bits, no parity and one stop bit.
                    LCD_COM = My.Computer.Ports.OpenSerialPort("COM" + Trim(Str(LCD_Port)))
                    LCD_COM.BaudRate = 9600
                    LCD_COM.StopBits = System.IO.Ports.StopBits.One
                    LCD_COM.DataBits = 8
                    LCD_COM.Parity = System.IO.Ports.Parity.None
                    ' OpenSerialPort already returns an open port, so Open is called only if the
                    ' port somehow reports closed.
                    If LCD_COM.IsOpen Then
                    Else
                        LCD_COM.Open()
                    End If
                Catch ex As Exception
                    ' Any failure while opening sets LCD_Port back to 0, the same value that means
                    ' no display configured, and shows an error instead of stopping Load.
                    LCD_Port = 0
                    MsgBox("LCD open Error", MsgBoxStyle.OkOnly, "ERROR")
                End Try
            End If
        End If
        Mrs.Close()
        MDBConn.Close()

        WinConn = New OdbcConnection(WinGift_Str)
        WinConn.Open()
        SQL = "Select * from system "
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        ' Reads the first row of the WINGIFT system table. Branch identity, digit count,
        ' remote-data mode and the SQL Server credentials all come from this one row.
        If Winrs.Read() Then
            PiC_Root = Winrs("wpath")
            Area_Loca = Winrs("area")
            area_code.Text = Area_Loca
            WinBranch_No = Winrs("brano")
            Branch_NO = Winrs("brano")
            Dig_Qty = Winrs("digqty")
            brano.Text = Branch_NO
            Branch_Name = Winrs("branch")
            branch.Text = Branch_Name
            Romte_Ok = Winrs("data")
            ' Any non-zero value of the data field counts as remote.
            If Romte_Ok <> 0 Then
                Label8.Text = "Data/Remote"
            Else
                Label8.Text = "Data/Local"
            End If
            ' Builds four connection strings from the same row. misip with misuser/password
            ' reaches the kdstock5 and intranet catalogs; mis2ip with mis2user/password2 reaches
            ' intranet and intranet2.
            OrderCONN_STR = "Data Source=" & Winrs("misip") & ";" & "Initial Catalog=kdstock5;" & " Persist Security Info=False;" & "User ID=" & Winrs("misuser") & ";" & "Password=" & Winrs("password")
            MIS_Str = "Data Source=" & Winrs("mis2ip") & ";" & "Initial Catalog=intranet;" & " Persist Security Info=False;" & "User ID=" & Winrs("mis2user") & ";" & "Password=" & Winrs("password2")
            MIS2_Str = "Data Source=" & Winrs("mis2ip") & ";" & "Initial Catalog=intranet2;" & " Persist Security Info=False;" & "User ID=" & Winrs("mis2user") & ";" & "Password=" & Winrs("password2")
            SQLGift_STR = "Data Source=" & Winrs("misip") & ";" & "Initial Catalog=intranet;" & " Persist Security Info=False;" & "User ID=" & Winrs("misuser") & ";" & "Password=" & Winrs("password")
        End If
        Winrs.Close()
        WinConn.Close()
        Lang_X = "T"
        ' The language code is simply the area code, so the Select below keys on values such as T,
        ' C, V or E.
        Lang_X = Area_Loca

        PConn = New OdbcConnection(PCOIN_Str)
        PConn.Open()
        AddOk = 1
        ' MySQL's EXPLAIN on a table returns one row per column, with the column name in "field".
        ' This is how every column check in this form detects an existing column.
        SQL = "explain system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "urlsmall" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            ' Adds urlsmall with a default value so the URL_Small read below always finds the
            ' column.
            SQL = "alter table system add urlsmall char(150) default 'https://api.arcade-host.example'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        SQL = "Select * from system "
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        ' Only the first PCOIN system row is read. These values mirror the ones
        ' c_brano_SelectedIndexChanged reloads after a server change.
        If Pcrs.Read Then
            Branch_SerNO = Pcrs("branchser")
            UN_Price = Pcrs("coinvalue")
            UN_Point = Pcrs("creditvalue")
            UN_Rate = Pcrs("rate")
            Branch_Url = Pcrs("url")
            Host_URL = Pcrs("hosturl")
            URL_Small = Pcrs("urlsmall")
        End If
        Pcrs.Close()
        PConn.Close()

        vername.Text = My.Application.Info.Version.ToString
        ' The executable's last-write time overwrites LogDay and LogTime and is shown in TextBox4
        ' as a build stamp. OK_Click later stores TextBox4 as softtime.
        Dim finfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(Application.StartupPath + "\alderix.exe")
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(finfo.LastWriteTime))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(finfo.LastWriteTime))), 2)
        LogDay = Trim(Str(Year(finfo.LastWriteTime))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(finfo.LastWriteTime))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(finfo.LastWriteTime))), 2)
        TextBox4.Text = LogDay + " " + LogTime

        RM = New System.Resources.ResourceManager("alderix.userlogin", System.Reflection.Assembly.GetExecutingAssembly())
        ' T, C and any unknown code all use zh-TW with 12-point bold 新細明體. Only V and E pick a
        ' different culture and font.
        Select Case Lang_X
            Case Is = "T"
                CI = New System.Globalization.CultureInfo("zh-TW")
                vbFP = New Font("新細明體", 12, FontStyle.Bold)
                vbHead = New Font("新細明體", 12, FontStyle.Bold)
            Case Is = "C"
                CI = New System.Globalization.CultureInfo("zh-TW")
                vbFP = New Font("新細明體", 12, FontStyle.Bold)
                vbHead = New Font("新細明體", 12, FontStyle.Bold)
            Case Is = "V"
                CI = New System.Globalization.CultureInfo("vi")
                vbFP = New Font("Times New Roman", 7, FontStyle.Bold)
                vbHead = New Font("Times New Roman", 7, FontStyle.Bold)
            Case Is = "E"
                CI = New System.Globalization.CultureInfo("en-US")
                vbFP = New System.Drawing.Font("Arial", 12, FontStyle.Bold)
                vbHead = New System.Drawing.Font("Arial", 12, FontStyle.Bold)
            Case Else
                CI = New System.Globalization.CultureInfo("zh-TW")
                vbFP = New Font("新細明體", 12, FontStyle.Bold)
                vbHead = New Font("新細明體", 12, FontStyle.Bold)
        End Select
        ' Area C converts visible captions to Simplified Chinese with StrConv and locale 2052. The
        ' form title, labels and buttons are converted here; GroupBox and Panel containers are
        ' passed to exChangSimpLe.
        If Lang_X = "C" Then

            Dim Ic As Integer = 0
            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, 2052)
            ' Ic counts alongside the For Each, so Me.Controls(Ic) refers to the same control as
            ' the loop variable on each pass.
            For Each ctrl In Me.Controls
                If TypeOf Me.Controls(Ic) Is Label Then
                    Me.Controls(Ic).Text = StrConv(Me.Controls(Ic).Text, vbSimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(Ic) Is Button Then Me.Controls(Ic).Text = StrConv(Me.Controls(Ic).Text, vbSimplifiedChinese, 2052)
                If TypeOf Me.Controls(Ic) Is GroupBox Then exChangSimpLe(Me.Controls(Ic))
                If TypeOf Me.Controls(Ic) Is Panel Then exChangSimpLe(Me.Controls(Ic))
                Ic = Ic + 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Closing the login form for any reason also marks tmenu as quitting, closes it, and then ends
    ''' the process.
    ''' </summary>
    Private Sub userLogin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        tmenu.vbQUITE = True
        tmenu.Close()
        End
    End Sub

    ''' <summary>
    ''' Cancel follows the same quit path: it sets the local flag, closes the form (which triggers
    ''' FormClosed), and ends the process.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        vbQUITE = True
        Close()
        End
    End Sub
    Private Sub OK_AutoSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.AutoSizeChanged

    End Sub

    ''' <summary>
    ''' Login proceeds in stages. First the clock is synced against the VIPCARD server and this
    ''' branch's version is reported; a failure there only shows a message. Next PCOIN and WINGIFT
    ''' schema upgrades run. Finally the user's id, password and permission columns decide which
    ''' tmenu items stay visible.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim i As Integer
        Dim Login_Day, Login_Time As String
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(TimeOfDay))), 2)

        Dim Day1, LevelField As String
        ' Day1 keeps the local clock as it was before syncing, for the drift comparison below.
        Day1 = LogDay + " " + LogTime
        Login_Day = LogDay
        Login_Time = LogTime
        Try
            FunConn = New OdbcConnection(VIPCard_Str)
            FunConn.Open()
            ' The server's now() is used as the reference time. If the query returns no row,
            ' Login_Day and Login_Time keep the local values and runCmd is not called.
            SQL = "Select now() as nowdate"
            FunConnCom = New OdbcCommand(SQL, FunConn)
            Funrs = FunConnCom.ExecuteReader
            If Funrs.Read Then
                Login_Day = Trim(Str(Year(Funrs("nowdate")))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Funrs("nowdate")))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Funrs("nowdate")))), 2)
                Login_Time = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(Funrs("nowdate")))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(Funrs("nowdate")))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(Funrs("nowdate")))), 2)
                ' runCmd receives "date " plus a yyyy-MM-dd string and "time " plus an HH:mm:ss
                ' string built from the server time.
                runCmd("date " & Login_Day)
                runCmd("time " & Login_Time)
            End If
            Funrs.Close()
            SQL = "update branch set softwarever=?,softtime=?  where brano=?"
            FunConnCom = New OdbcCommand(SQL, FunConn)
            ' softwarever is the version text and tTransfer's result for the IP joined with "@".
            ' softtime is the executable's build stamp from TextBox4.
            FunConnCom.Parameters.AddWithValue("@softwarever", vername.Text + "@" & tTransfer(sIP.Text))
            FunConnCom.Parameters.AddWithValue("@softtime", TextBox4.Text)
            ' If(Branch_NO, "") passes an empty string when Branch_NO is Nothing, so the parameter
            ' always has a value.
            FunConnCom.Parameters.AddWithValue("@brano", If(Branch_NO, ""))
            FunConnCom.ExecuteNonQuery()
            FunConn.Close()
            ' Re-reads the local clock after the runCmd calls. These are the values shown as the
            ' corrected time.
            LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
            LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(TimeOfDay))), 2)
            ' The message appears only when local and server time differ by more than two minutes.
            ' For example, 10:00:00 local against 10:03:00 server gives 3, while 10:02:00 gives 2
            ' and stays silent.
            If Math.Abs(Math.Abs(Math.Round(DateDiff(DateInterval.Minute, CDate(Day1), CDate(Login_Day + " " + Login_Time)), 0))) > 2 Then
                MsgBox("原來時間:" + Day1 + Chr(13) + Chr(13) + "校正後時間:" + LogDay + " " + LogTime, MsgBoxStyle.OkOnly, "校正時間")
            End If
        Catch ex As Exception
            ' Any failure in the sync or branch update lands here. Login then continues with local
            ' time and no version report.
            FunConn.Close()
            MsgBox("無法連上遠端主機", MsgBoxStyle.OkOnly, "找不到主機")
        End Try
        ' Clears the permission slots before loading the user's values, so a failed lookup leaves
        ' them all at 0.
        For i = 0 To 19
            User_level(i) = 0
        Next
        ' Without a branch number, the method stops before any schema changes or user lookup.
        If Trim(brano.Text) = "" Then
            MsgBox("未選取店碼", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        PConn = New OdbcConnection(PCOIN_Str)
        PConn.Open()
        ' Each block below follows one pattern. It lists a table's columns, indexes or tables, and
        ' runs ALTER or CREATE only when the target is absent, so repeated logins leave the schema
        ' unchanged.
        AddOk = 1
        SQL = "explain cardno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "newcard" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table cardno add newcard char(1) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        ' Zero-padded yyyy-MM-dd strings sort the same way as dates, so this plain string
        ' comparison limits the card update to days before the cutoff.
        If LogDay < "2023-07-31" Then
            ' Marks newcard with '*' on this store's cards whose ticket, credit and bonus are all
            ' '0', whose amount is 0, whose member number has "NR" at characters 2–3, whose card
            ' number is non-empty, and whose last branch is this one.
            SQL = "update cardno set newcard='*' where storeno=? And newticket='0' And newcredit='0' and newbonus='0' And amount=0 and mid(memberno,2,2)='NR' and card_no<>'' and lastbrano=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@storeno", CStr(Branch_SerNO))
            pConnCom.Parameters.AddWithValue("@lastbrano", If(Branch_NO, ""))
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "qrcip" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table system add qrcip char(50) default 'http://203.0.113.10'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain cardno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "used" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table cardno add used int(1) default '0'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        AddOk = 1
        SQL = "explain system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "cloudy" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table system add cloudy int(1) default '1'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        AddOk = 1
        SQL = "explain system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "elecoinonly" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table system add elecoinonly int(1) default '0'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "lcoinout" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table system add lcoinout int(5) default '300'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain transreport"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "itemno" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table transreport add itemno char(1) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If


        AddOk = 1
        SQL = "explain cardno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "uptime" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table cardno add uptime char(19) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain elecoins"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "ban" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table elecoins add ban char(1) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain handcredit"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "memberno" Then AddOk = 0
        End While
        Pcrs.Close()
        ' When memberno is missing, both member columns are added and both composite indexes with
        ' vtime are created in one pass.
        If AddOk = 1 Then
            SQL = "alter table handcredit add memberno char(12) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "alter table handcredit add member_no char(13) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index memberno on handcredit (memberno,vtime)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index member_no on handcredit (member_no,vtime)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        ' Always runs. The check looks only for an index named memberno, and when that is missing
        ' it creates both memberno and member_no indexes.
        If True = True Then
            AddOk = 1
            SQL = "show index from handcredit"
            pConnCom = New OdbcCommand(SQL, PConn)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                If Pcrs("key_name") = "memberno" Then AddOk = 0
            End While
            Pcrs.Close()
            If AddOk = 1 Then
                SQL = "create index memberno on handcredit (memberno,vtime)"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.ExecuteNonQuery()
                SQL = "create index member_no on handcredit (member_no,vtime)"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.ExecuteNonQuery()
            End If
        End If


        AddOk = 1
        SQL = "show tables"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            ' MySQL names the SHOW TABLES column Tables_in_ plus the database name, so this match
            ' works only while the PCOIN database is named pcoin.
            If Pcrs("tables_in_pcoin") = "outelecoins" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            ' The new table gets a default for every column and indexes on (vdate, card_no,
            ' mach_no) and (card_no, mach_no).
            SQL = "create table if not exists outelecoins " + _
                    "(vdate char(10) default '2020-07-01'," + _
                    "qty double(10,1) default '0'," + _
                    "card_no char(10) default ''," + _
                    "member_no char(13) default ''," + _
                    "mark char(1) default ''," + _
                    "mach_no char(10) default ''," + _
                    "machno char(6) default ''," + _
                    "machser char(3) default ''," + _
                    "machine char(50) default ''," + _
                    "eqty double(10,1) default '0'," + _
                    "elastbonus double(10,1) default '0'," + _
                    "ban char(1) default ''," + _
                    "subcard_no char(10) default ''," + _
                    "giftcard_no char(30) default ''," + _
                    "lastbonus double(10,1) default '0')" + _
                    "ENGINE=MyISAM DEFAULT CHARSET=utf8 "

            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index vdate on outelecoins (vdate,card_no,mach_no)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index card_no on outelecoins (card_no,mach_no)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        '
        AddOk = 1
        SQL = "show tables"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("tables_in_pcoin") = "outsubelecoins" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            ' Same pattern for the sub-card table, which also stores vtime and is indexed by
            ' machine and then date and time.
            SQL = "create table if not exists outsubelecoins " + _
                    "(vdate char(10) default '2020-07-01'," + _
                    "vtime char(8) default '00:00:00'," + _
                    "qty double(10,1) default '0'," + _
                    "card_no char(10) default ''," + _
                    "member_no char(13) default ''," + _
                    "mark char(1) default ''," + _
                    "mach_no char(10) default ''," + _
                    "subcard_no char(10) default ''," + _
                    "giftcard_no char(30) default ''," + _
                    "lastbonus double(10,1) default '0')" + _
                    "ENGINE=MyISAM DEFAULT CHARSET=utf8 "
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index vdate on outsubelecoins (mach_no,vdate,vtime)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        '
        AddOk = 1
        SQL = "show tables"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("tables_in_pcoin") = "eateronline" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            ' Creates the table and two mirrored indexes, so lookups can start from either time or
            ' member id.
            SQL = "create table if not exists eateronline " + _
                    "(vtime char(19) default '00:00:00'," + _
                    "memberid char(10) default ''," + _
                    "mark char(1) default ''," + _
                    "machno char(10) default ''," + _
                    "machine char(30) default ''," + _
                    "ticket int(10) default '0')" + _
                    "ENGINE=MyISAM DEFAULT CHARSET=utf8 "
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index vtime on eateronline (vtime,memberid)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index memberid on eateronline (memberid,vtime)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        ' This runs after the table creation above, so the column is added both to new tables and
        ' to older ones that lack it.
        AddOk = 1
        SQL = "explain eateronline"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "cardkind" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table eateronline add cardkind char(1) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        '
        AddOk = 1
        SQL = "show tables"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("tables_in_pcoin") = "bonusonline" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "create table if not exists bonusonline " + _
                    "(vtime char(19) default '00:00:00'," + _
                    "memberid char(10) default ''," + _
                    "mark char(1) default ''," + _
                    "machno char(10) default ''," + _
                    "machine char(30) default ''," + _
                    "ticket int(10) default '0')" + _
                    "ENGINE=MyISAM DEFAULT CHARSET=utf8 "
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index vtime on bonusonline (vtime,memberid,machno)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "create index memberid on bonusonline (memberid,vtime)"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain cardno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "expdate" Then AddOk = 0
        End While
        Pcrs.Close()
        ' Only expdate is checked. leveldate is added in the same step on the assumption that the
        ' two columns arrive together.
        If AddOk = 1 Then
            SQL = "alter table cardno add expdate char(10) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "alter table cardno add leveldate char(10) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        AddOk = 1
        SQL = "explain cardno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "levelamount" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table cardno add levelamount int(10) default '0'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain cardno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "prebrano" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table cardno add prebrano char(5) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If


        AddOk = 1
        SQL = "explain tradecoins"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "ban" Then AddOk = 0
        End While
        Pcrs.Close()
        If AddOk = 1 Then
            SQL = "alter table tradecoins add ban char(1) default ''"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            If Pcrs("field") = "ch_level" Then AddOk = 0
        End While
        Pcrs.Close()
        ' ch_level and update_money are added together, gated only on ch_level, with defaults 6000
        ' and 12000.
        If AddOk = 1 Then
            SQL = "alter table system add  ch_level int(10) default '6000'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
            SQL = "alter table system add  update_money int(10) default '12000'"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.ExecuteNonQuery()
        End If
        ' PCOIN upgrades are done. The following checks and the user lookup all run on WINGIFT.
        PConn.Close()

        WinConn = New OdbcConnection(WinGift_Str)
        WinConn.Open()

        AddOk = 1
        SQL = "explain system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If Winrs("field") = "exrate" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table system add exrate int(3) default '100'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If
        AddOk = 1
        SQL = "explain exglist"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If Winrs("field") = "exrate" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table exglist add exrate int(3) default '100'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain balance"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If Winrs("field") = "coinval" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table balance add coinval double(10,4) default '0'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain bmoney"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            ' The test passes when any column in the table reports type DOUBLE(12,2). If none
            ' does, money is redefined with that precision.
            If UCase(Winrs("type")) = "DOUBLE(12,2)" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table bmoney change money money double(12,2) default '0'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain money"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If UCase(Winrs("type")) = "DOUBLE(12,2)" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table money change money money double(12,2) default '0'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If


        AddOk = 1
        SQL = "explain tmat"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            ' Same rule for unit prices. Any DOUBLE(13,6) column in the table counts as already
            ' upgraded, otherwise unpri is widened.
            If UCase(Winrs("type")) = "DOUBLE(13,6)" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table tmat change unpri unpri double(13,6) default '0'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain matstock"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If UCase(Winrs("type")) = "DOUBLE(13,6)" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table matstock change unpri unpri double(13,6) default '0'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain restock"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If UCase(Winrs("type")) = "DOUBLE(13,6)" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table restock change unpri unpri double(13,6) default '0'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If

        AddOk = 1
        SQL = "explain spend"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If UCase(Winrs("type")) = "DOUBLE(13,6)" Then AddOk = 0
        End While
        Winrs.Close()
        If AddOk = 1 Then
            SQL = "alter table spend change unpri unpri double(13,6) default '0'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        End If


        ' The type check uses only the handname row. If that row is not CHAR(30), handkind is set
        ' to char(6) and handname to char(30), and the scan stops.
        SQL = "explain rfhandcard"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            If Winrs("field") = "handname" Then
                If UCase(Winrs("type")) <> "CHAR(30)" Then
                    SQL = "alter table rfhandcard change handkind handkind char(6) default ''"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    SQL = "alter table rfhandcard change handname handname char(30) default ''"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    Exit While
                End If
            End If
        End While
        Winrs.Close()
        ' The user id is passed as a parameter. At most the first matching row is used.
        SQL = "select * from userid where id=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@id", userid.Text)
        Winrs = WinConnCom.ExecuteReader
        If Winrs.Read Then
            ' The admin and supervisor accounts get lv12–lv20 set to '1' in the table on each
            ' login.
            If userid.Text = "admin" Or userid.Text = "supervisor" Then
                SQL = "update userid set lv12='1',lv13='1',lv14='1',lv15='1',lv16='1',lv17='1',lv18='1',lv19='1',lv20='1' where id=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@id", userid.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            userid.Text = Winrs("id")
            ' Column names are built as lv plus a two-digit number: i = 0 gives "lv01" and i = 19
            ' gives "lv20".
            For i = 0 To 19
                LevelField = "lv" + Microsoft.VisualBasic.Right("00" + Trim(Str(i + 1)), 2)
                User_level(i) = Winrs(LevelField)
            Next
            ' The password check comes after the levels are loaded. On a mismatch the method exits
            ' before any menu change, and both text boxes are cleared.
            If Winrs("code") <> usercode.Text Then
                Winrs.Close()
                WinConn.Close()
                usercode.Text = ""
                userid.Text = ""
                MsgBox("無此使用者或密碼有誤", MsgBoxStyle.OkOnly, "Error")
                userid.Focus()
                Exit Sub
            End If
        Else
            Winrs.Close()
            WinConn.Close()
            usercode.Text = ""
            userid.Text = ""
            MsgBox("無此使用者或密碼有誤", MsgBoxStyle.OkOnly, "Error")
            userid.Focus()
            Exit Sub
        End If
        ' Levels 1–13 each hide one top-level tmenu item when zero. This code only hides items and
        ' never makes one visible.
        If User_level(0) = 0 Then tmenu.DataToolStripMenuItem.Visible = False
        If User_level(1) = 0 Then tmenu.restToolStripMenuItem.Visible = False
        If User_level(2) = 0 Then tmenu.comeToolStripMenuItem.Visible = False
        If User_level(3) = 0 Then tmenu.saleToolStripMenuItem.Visible = False
        If User_level(4) = 0 Then tmenu.adjustToolStripMenuItem.Visible = False
        If User_level(5) = 0 Then tmenu.ReportToolStripMenuItem.Visible = False
        If User_level(6) = 0 Then tmenu.TakeToolStripMenuItem.Visible = False
        If User_level(7) = 0 Then tmenu.TransferToolStripMenuItem.Visible = False
        If User_level(8) = 0 Then tmenu.FrontToolStripMenuItem.Visible = False
        If User_level(9) = 0 Then tmenu.KeyinToolStripMenuItem.Visible = False
        If User_level(10) = 0 Then tmenu.SystemToolStripMenuItem.Visible = False
        If User_level(11) = 0 Then tmenu.dayToolStripMenuItem.Visible = False
        If User_level(12) = 0 Then tmenu.InquireToolStripMenuItem.Visible = False
        ' Area C hides one set of front-desk items. Every other area hides a different set, and
        ' Front12 is hidden in both.
        If Area_Loca = "C" Then
            tmenu.Front04ToolStripMenuItem.Visible = False
            tmenu.Front052ToolStripMenuItem.Visible = False
            tmenu.Front054ToolStripMenuItem.Visible = False
            tmenu.Front12ToolStripMenuItem.Visible = False
        Else
            tmenu.Front12ToolStripMenuItem.Visible = False
            tmenu.Inquire18ToolStripMenuItem.Visible = False
            tmenu.Front073ToolStripMenuItem.Visible = False
            tmenu.Front072ToolStripMenuItem.Visible = False
            tmenu.Day054ToolStripMenuItem.Visible = False
        End If

        Branch_User = Winrs("id")
        ' Only the first 10 characters of the name are kept.
        User_Name = Mid(Winrs("name"), 1, 10)
        Opertor_Kind = Winrs("opertor")
        Winrs.Close()
        WinConn.Close()
        ' The login form is hidden rather than closed, because closing it would run FormClosed and
        ' end the process.
        Me.Visible = False
        tmenu.Show()
    End Sub

    ''' <summary>
    ''' Enter in the password box submits the login.
    ''' </summary>
    Private Sub usercode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles usercode.KeyPress
        If Asc(e.KeyChar) = 13 Then
            OK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Lists every logstore branch so the user can pick a different branch. Picking one fires
    ''' log_Branch_SelectedIndexChanged.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        brano.Text = ""
        branch.Text = ""
        log_Branch.Visible = True
        log_Branch.Items.Clear()
        WinConn = New OdbcConnection(WinGift_Str)
        WinConn.Open()
        SQL = "select * from logstore order by  brano"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While (Winrs.Read())
            ' Each item is the branch number padded or cut to 5 characters, then "-" and the name.
            ' For example "A12" becomes "A12  -name", which the selection handler splits at fixed
            ' positions.
            log_Branch.Items.Add(Mid(Winrs("brano") & Microsoft.VisualBasic.Space(5), 1, 5) + "-" & Winrs("branch"))
        End While

        Winrs.Close()
        WinConn.Close()

    End Sub

    ''' <summary>
    ''' Every typed key is replaced with Esc (27), so typing does not change the list's text.
    ''' </summary>
    Private Sub log_Branch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles log_Branch.KeyPress
        e.KeyChar = Chr(27)
    End Sub

    Private Sub log_Branch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles log_Branch.SelectedIndexChanged
        log_Branch.Visible = False
        ' Characters 1–5 hold the padded branch number, so trimming "A12  " gives "A12". The name
        ' starts at character 7, after the "-" at position 6.
        Branch_NO = Trim(Mid(log_Branch.Text, 1, 5))
        brano.Text = Branch_NO

        Branch_Name = Mid(log_Branch.Text, 7, Len(log_Branch.Text) - 6)
        branch.Text = Branch_Name

    End Sub


    Private Sub usercode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usercode.TextChanged

    End Sub

    ''' <summary>
    ''' Enter in the id box submits only when the password box is empty and an id has been typed.
    ''' </summary>
    Private Sub userid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles userid.KeyPress

        If Asc(e.KeyChar) = 13 And usercode.Text = "" And userid.Text <> "" Then
            OK.PerformClick()
        End If
    End Sub

    Private Sub userid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles userid.TextChanged

    End Sub

    Private Sub branch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles branch.TextChanged

    End Sub

    ''' <summary>
    ''' Uses the server address from the chosen c_brano item to build explicit MySQL ODBC strings
    ''' for wingift and pcoin, replacing the DSN strings. It then reloads the same settings Load
    ''' read, so later logins use that server.
    ''' </summary>
    Private Sub c_brano_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_brano.SelectedIndexChanged
        ' Items are built by Button2_Click as a 5-character branch number and "-", so the server
        ' address starts at character 7.
        WinGift_Str = "Database=wingift;Driver=MySQL ODBC 5.1 Driver;PORT=3306;PWD=YOUR_DB_PASSWORD;SERVER=" + Mid(c_brano.Text, 7, Len(c_brano.Text) - 6) + ";UID=gift_user;"
        PCOIN_Str = "Database=pcoin;Driver=MySQL ODBC 5.1 Driver;PORT=3306;PWD=YOUR_DB_PASSWORD;SERVER=" + Mid(c_brano.Text, 7, Len(c_brano.Text) - 6) + ";UID=gift_user;"
        WinConn = New OdbcConnection(WinGift_Str)
        WinConn.Open()
        SQL = "Select * from system "
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        ' Mirrors the WINGIFT part of Load, but without the urlsmall column check. The PCOIN read
        ' below assumes urlsmall already exists on the chosen server.
        If Winrs.Read() Then
            PiC_Root = Winrs("wpath")
            Area_Loca = Winrs("area")
            area_code.Text = Area_Loca
            Branch_NO = Winrs("brano")
            WinBranch_No = Winrs("brano")
            Dig_Qty = Winrs("digqty")
            brano.Text = Branch_NO
            Branch_Name = Winrs("branch")
            branch.Text = Branch_Name
            Romte_Ok = Winrs("data")
            If Romte_Ok <> 0 Then
                Label8.Text = "Data/Remote"
            Else
                Label8.Text = "Data/Local"
            End If
            OrderCONN_STR = "Data Source=" & Winrs("misip") & ";" & "Initial Catalog=kdstock5;" & " Persist Security Info=False;" & "User ID=" & Winrs("misuser") & ";" & "Password=" & Winrs("password")
            MIS_Str = "Data Source=" & Winrs("mis2ip") & ";" & "Initial Catalog=intranet;" & " Persist Security Info=False;" & "User ID=" & Winrs("mis2user") & ";" & "Password=" & Winrs("password2")
            MIS2_Str = "Data Source=" & Winrs("mis2ip") & ";" & "Initial Catalog=intranet2;" & " Persist Security Info=False;" & "User ID=" & Winrs("mis2user") & ";" & "Password=" & Winrs("password2")
            SQLGift_STR = "Data Source=" & Winrs("misip") & ";" & "Initial Catalog=intranet;" & " Persist Security Info=False;" & "User ID=" & Winrs("misuser") & ";" & "Password=" & Winrs("password")
        End If
        Winrs.Close()
        WinConn.Close()
        PConn = New OdbcConnection(PCOIN_Str)
        PConn.Open()
        SQL = "Select * from system "
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            Branch_SerNO = Pcrs("branchser")
            UN_Price = Pcrs("coinvalue")
            UN_Point = Pcrs("creditvalue")
            UN_Rate = Pcrs("rate")
            Branch_Url = Pcrs("url")
            Host_URL = Pcrs("hosturl")
            URL_Small = Pcrs("urlsmall")

        End If
        Pcrs.Close()
        PConn.Close()
        c_brano.Visible = False
        userid.Focus()
    End Sub

    ''' <summary>
    ''' Fills c_brano with branches from VIPCARD that have a non-empty branchip. Load hides this
    ''' button.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        c_brano.Visible = True
        c_brano.Items.Clear()
        FunConn = New OdbcConnection(VIPCard_Str)
        FunConn.Open()
        SQL = "Select * from branch where branchip<>'' order by brano "
        FunConnCom = New OdbcCommand(SQL, FunConn)
        Funrs = FunConnCom.ExecuteReader
        While (Funrs.Read())
            ' Same fixed layout as the log_Branch items: the branch number in 5 characters, then
            ' "-", then the server address.
            c_brano.Items.Add(Microsoft.VisualBasic.Left(Funrs("brano") & Microsoft.VisualBasic.Space(5), 5) + "-" & Funrs("branchip"))
        End While

        Funrs.Close()
        FunConn.Close()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
