' A settings form that loads system configuration from three databases into its controls and
' writes the edited values back. On load, two ODBC connections (userlogin.WinGift_Str and
' userlogin.PCOIN_Str) each read the first row of their "system" table, and an OLE DB connection
' (userlogin.MDB_Str) reads the first row of "comports". Button1 saves in a fixed order: the PCOIN
' "system" table first, then the WinGift "system" table, then "comports". None of these UPDATE
' statements has a WHERE clause, so each applies to every row of its table. Load also sets the UI
' culture from userlogin.Area_Loca, locks key fields for non-supervisors, and converts captions to
' simplified Chinese when userlogin.Lang_X is "C". Clicking the reader and printer combo boxes
' refills them from the smart card API or from the installed printers.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Threading
Imports System.Resources
Imports System.Globalization
Imports System.Data.OleDb

Public Class setsystem
    ''' <summary>
    ''' Shared by both reader click handlers: retCode receives each SCard call's result, and
    ''' hContext receives the handle from SCardEstablishContext before it is passed to
    ''' SCardListReaders.
    ''' </summary>
    Dim retCode, Protocol As Integer
    Dim hContext As Integer ' Long
    Dim hCard As Integer ' Long
    Dim ReaderCount As Integer
    Dim cbReader As String
    Dim PressStop As Integer
    Dim sReaderList As String
    Dim sReaderGroup As String
    Dim RdrState As SCARD_READERSTATE
    Dim ConnActive As Boolean

    Dim ioRequest As SCARD_IO_REQUEST

    Dim SendLen, RecvLen, nBytesRet As Integer ' 'Long
    ''' <summary>
    ''' A VB array bound of 262 gives 263 bytes, indexes 0 through 262.
    ''' </summary>
    Dim SendBuff(262) As Byte
    Dim RecvBuff(262) As Byte

    'Customized constant
    Private Const INVALID_SW1SW2 = -450
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID As String, LogTime As String, LogDay As String
    Dim Pos_ready As Integer, OpertorKind As String
    ''' <summary>
    ''' The same rs reader variable is reused for the WinGift and PCOIN reads in Load, and each
    ''' block closes it in its own Finally.
    ''' </summary>
    Dim SQL As String, rs As OdbcDataReader, rs1 As OdbcDataReader, rs2 As OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As OdbcConnection = New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim PCOINStr As String
    Dim PConn As OdbcConnection = New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    Dim VIPCARDStr As String
    Dim VIPConn As OdbcConnection = New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OleDbDataReader
    Dim MDBStr As String
    Dim MDBConn As OleDbConnection = New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader
    Dim MISConn As OdbcConnection = New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String '20090316 add
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo

    ''' <summary>
    ''' Sets the font of each Label that sits directly in px.Controls to userlogin.vbFP; Cid tracks
    ''' the position of the For Each item so the collection can be indexed, and labels inside nested
    ''' containers are not reached.
    ''' </summary>
    Sub Clearall(ByVal px As Control)
        Dim Cid As Integer = 0
        For Each obj As Object In px.Controls
            If TypeOf px.Controls(Cid) Is Label Then
                px.Controls(Cid).Font = userlogin.vbFP
            End If
            Cid = Cid + 1
        Next

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a '...' SQL literal, for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlStr(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    Private Sub setsystem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '網路沒有指派時不可以輸入
        icnoser.Enabled = False

        '資源檔案
        RM = New System.Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly)

        ' Maps the area code to a UI culture: T to zh-TW, C to zh-CN, V to vi, E to en-US, and any
        ' other code falls back to zh-TW.
        Select Case userlogin.Area_Loca
            Case "T"
                CI = New CultureInfo("zh-TW")
            Case "C"
                CI = New CultureInfo("zh-CN")
            Case "V"
                CI = New CultureInfo("vi")
            Case "E"
                CI = New CultureInfo("en-US")
            Case Else
                CI = New CultureInfo("zh-TW")
        End Select

        ' Setting CurrentUICulture on this thread changes which culture ResourceManager lookups
        ' use when no culture is passed to them.
        System.Threading.Thread.CurrentThread.CurrentUICulture = CI

        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str '20130207 開放外檔

        MDBStr = userlogin.MDB_Str
        '從WPos資料庫之設定檔取資料
        '1.連接資料庫
        WinConn = New OdbcConnection(WinGiftStr) '20130207 開放外檔
        ' Open sits outside the Try, so the Finally runs only once the connection has opened.
        WinConn.Open()
        Try
        SQL = "select * from system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        '執行查詢
        If rs.Read Then
            sname.Text = rs.Item("cname")
            branch.Text = rs.Item("branch")
            brano.Text = rs.Item("brano")
            area.Text = rs.Item("area")
            localremote.Text = rs.Item("data")
            spath.Text = rs.Item("wpath") '20090204 add
            misip.Text = rs.Item("misip")
            misid.Text = rs.Item("misuser")
            mispw.Text = rs.Item("password")
            mis2ip.Text = rs.Item("mis2ip")
            mis2user.Text = rs.Item("mis2user")
            password2.Text = rs.Item("password2")
            uptime.Text = rs.Item("uptime")
            exRate.Text = rs.Item("exrate")

            ip.Text = rs.Item("ip")
            id.Text = rs.Item("id")
            pass.Text = rs.Item("pass")
            '共用WinGift2007
            useday.Text = rs.Item("useday")
            loseqty.Text = rs.Item("exticket")
            point.Text = rs.Item("digqty")
            ' Only a stored 1 checks the box; any other value clears it. Button1 writes the flag
            ' back as 1 or 0.
            If rs.Item("autoeaterok") = 1 Then
                autoeaterok.Checked = True
            Else
                autoeaterok.Checked = False
            End If
        End If

        Finally
            ' rs can still be Nothing here if ExecuteReader threw, so it is closed only when it
            ' exists.
            If rs IsNot Nothing Then rs.Close()
            WinConn.Close()
        End Try
        'P-coin from pclub.mdb
        PConn = New OdbcConnection(PCOINStr) '20130207 開放外檔
        PConn.Open()
        Try
        SQL = "select * from system"
        pConnCom = New OdbcCommand(SQL, PConn)
        rs = pConnCom.ExecuteReader
        '執行查詢
        If rs.Read Then
            smallurl.Text = rs.Item("urlsmall")  '20091006 小程序
            ' icnoser only displays branchser. On save, branchser is recomputed from
            ' Store_Num(brano.Text), not taken from this box.
            icnoser.Text = rs.Item("branchser")
            Subcard.Text = rs.Item("subcard")
            newticket.Text = rs.Item("newticket")
            creditvalue.Text = rs.Item("creditvalue")
            rate.Text = rs.Item("rate")
            urllocal.Text = rs.Item("url")
            urlhost.Text = rs.Item("hosturl") '20091029 add
            coin.Text = rs.Item("coinvalue")
            cometimes.Text = rs.Item("cometimes")
            lcoinout.Text = rs.Item("lcoinout") '20130425 Add
            If rs.Item("cloudy") = 1 Then
                cloudy.Checked = True
            Else
                cloudy.Checked = False
            End If
            If rs.Item("elecoinonly") = 1 Then
                elecoinonly.Checked = True
            Else
                elecoinonly.Checked = False
            End If
            qrcip.Text = rs.Item("qrcip") '20190124
        End If
        Finally
            If rs IsNot Nothing Then rs.Close()
            PConn.Close()
        End Try

        ' The comparison ignores case. For non-supervisors these fields become read-only and Set01
        ' to Set04 are disabled, but Button1 still writes their loaded values back unchanged.
        If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then
            sname.ReadOnly = True
            branch.ReadOnly = True
            brano.ReadOnly = True
            area.ReadOnly = True
            localremote.ReadOnly = True
            booth.ReadOnly = True
            urllocal.ReadOnly = True '20090202 add
            urlhost.ReadOnly = True '20091029 add
            Set01.Enabled = False
            Set02.Enabled = False
            Set03.Enabled = False
            Set04.Enabled = False
        End If


        MDBStr = userlogin.MDB_Str
        ' If the database cannot be opened, the user sees the error, the form closes, and the
        ' comports fields stay unfilled.
        Try

            MDBConn = New OleDbConnection(MDBStr)
            MDBConn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try

        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        ' Reads only the first comports row. The pos_ready value 1 maps to checked, and Button1
        ' saves it back as 1 or 0.
        If Mrs.Read Then
            Pos_ready = Mrs.Item("pos_ready")
            If Pos_ready = 1 Then
                chPos.Checked = True
            Else
                chPos.Checked = False
            End If

            booth.Text = Mrs.Item("booth")
            eatera.Text = Mrs.Item("ticka")
            eaterb.Text = Mrs.Item("tickb")
            eaterc.Text = Mrs.Item("tickc")
            eaterd.Text = Mrs.Item("tickd")
            readera.Text = Mrs.Item("rfport")
            readerb.Text = Mrs.Item("rfdisport")
            barcode.Text = Mrs.Item("barcode")
            ticketprinter.Text = Mrs.Item("tickprinter")

            lcda.Text = Mrs.Item("showlcd")
            icreader.Text = Mrs.Item("icreader") '智慧卡com
        End If
        Mrs.Close()
        MDBConn.Close()
        ' StrConv with vbSimplifiedChinese and LCID 2052 converts the caption and each top-level
        ' Label and Button text. Containers such as GroupBox, Panel, MenuStrip and DataGridView
        ' are handed to exChangSimpLe instead, and i follows the For Each position so Me.Controls
        ' can be indexed.
        If userlogin.Lang_X = "C" Then
            Dim i As Integer = 0
            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, 2052)
            For Each det As Control In Me.Controls
                If TypeOf (Me.Controls(i)) Is Label Then '1.Label類
                    Me.Controls(i).Text = StrConv(Me.Controls(i).Text, vbSimplifiedChinese, 2052)
                End If
                If TypeOf (Me.Controls(i)) Is Button Then '2.Button類
                    Me.Controls(i).Text = StrConv(Me.Controls(i).Text, vbSimplifiedChinese, 2052)
                End If
                If TypeOf (Me.Controls(i)) Is GroupBox Then
                    exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf (Me.Controls(i)) Is Panel Then
                    exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf (Me.Controls(i)) Is MenuStrip Then
                    exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf (Me.Controls(i)) Is DataGridView Then
                    exChangSimpLe(Me.Controls(i))
                End If
                i = i + 1
            Next
        End If
    End Sub


    ''' <summary>
    ''' Check boxes are first turned into 1 or 0 flags. Each UPDATE then commits on its own
    ''' connection with no shared transaction, so a failure part-way leaves the earlier tables
    ''' already written.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim autook As Integer, coin_ly As Integer, c_yes As Integer
        If elecoinonly.Checked = True Then
            coin_ly = 1
        Else
            coin_ly = 0
        End If
        If autoeaterok.Checked = True Then
            autook = 1
        Else
            autook = 0
        End If
        If cloudy.Checked = True Then
            c_yes = 1
        Else
            c_yes = 0
        End If
        If chPos.Checked = True Then
            Pos_ready = 1
        Else
            Pos_ready = 0
        End If
        PConn = New OdbcConnection(PCOINStr) '20130207 開放外檔
        PConn.Open()
        Try
        ' Free text passes through SqlStr, while branch and sname go through vgift_lib.tTransfer.
        ' Numeric fields pass through Val, which keeps the leading number, so "12abc" becomes 12
        ' and an empty box becomes 0; the result is still wrapped in quotes. branchser is derived
        ' from Store_Num(brano.Text).
        SQL = "update system set branchser='" & Store_Num(brano.Text) & "',brano='" & SqlStr(brano.Text) & "',branch='" & vgift_lib.tTransfer(branch.Text) & "',coinvalue='" & SqlStr(coin.Text) & "',qrcip='" & SqlStr(qrcip.Text) & "',urlsmall='" & SqlStr(smallurl.Text) & "'" & _
        ",creditvalue='" & SqlStr(creditvalue.Text) & "',rate='" & SqlStr(rate.Text) & "',url='" & SqlStr(urllocal.Text) & "',hosturl='" & SqlStr(urlhost.Text) & "',newticket='" & Val(newticket.Text) & "',subcard='" & Val(Subcard.Text) & "',cometimes='" & Val(cometimes.Text) & "',cloudy='" & c_yes & "',elecoinonly='" & coin_ly & "',lcoinout='" & Val(lcoinout.Text) & "'"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.ExecuteNonQuery()
        Finally
            PConn.Close()
        End Try

        WinConn = New OdbcConnection(WinGiftStr) '20130207 開放外檔
        WinConn.Open()
        Try
        ' The WinGift settings are split over four UPDATE statements on one open connection; all
        ' run before the Finally closes it.
        SQL = "update system set brano='" & SqlStr(brano.Text) & "',branch='" & vgift_lib.tTransfer(branch.Text) & "',cname='" & vgift_lib.tTransfer(sname.Text) & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()
        SQL = "update system set area='" & SqlStr(area.Text) & "',data='" & SqlStr(localremote.Text) & "',uptime='" & Val(uptime.Text) & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()

        ' The MIS credentials, the ip, id and pass fields, and the autoeaterok flag are all
        ' written as quoted strings.
        SQL = "update system set wpath='" & vgift_lib.tTransfer(spath.Text) & "',misip='" & SqlStr(misip.Text) & "',misuser='" & SqlStr(misid.Text) _
        & "',password='" & SqlStr(mispw.Text) & "',ip='" & SqlStr(ip.Text) & "',id='" & SqlStr(id.Text) & "',pass='" & SqlStr(pass.Text) _
         & "',mis2ip='" & SqlStr(mis2ip.Text) & "',mis2user='" & SqlStr(mis2user.Text) & "',password2='" & SqlStr(password2.Text) & "',autoeaterok='" & autook & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()

        SQL = "update system set useday='" & Val(useday.Text) & "',exticket='" & Val(loseqty.Text) & "',digqty='" & Val(point.Text) & "',exrate='" & Val(exRate.Text) & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()
        Finally
            WinConn.Close()
        End Try

        '1.連接資料庫
        Try

            ' If this open fails, the PCOIN and WinGift updates above have already been saved when
            ' the form closes.
            MDBConn = New OleDbConnection(userlogin.MDB_Str)
            MDBConn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Only readera and ticketprinter are trimmed before saving. The ticket, LCD and icreader
        ' values go through Val, and the other text goes through SqlStr.
        SQL = "update comports set booth='" & SqlStr(booth.Text) & "',ticka='" & Val(eatera.Text) & "',tickb='" & Val(eaterb.Text) & "',tickc='" & Val(eaterc.Text) & "',tickd='" & Val(eaterd.Text) & "',rfport='" & SqlStr(Trim(readera.Text)) & "',rfdisport='" & SqlStr(readerb.Text) & "',barcode='" & SqlStr(barcode.Text) & "',tickprinter='" & SqlStr(Trim(ticketprinter.Text)) & "',showlcd='" & Val(lcda.Text) & "',icreader='" & Val(icreader.Text) & "',pos_ready='" & Pos_ready & "'"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        MDBCom.ExecuteNonQuery()
        MDBConn.Close()
        ' Keeps userlogin.Dig_Qty equal to the digqty value just saved, so the new setting is
        ' available without reloading from the database.
        userlogin.Dig_Qty = Val(point.Text)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a buffer of 257 NUL characters (one, then 256 more from the loop), although
    ''' ReaderCount tells SCardListReaders that 255 are available. The context is released right
    ''' after listing, whatever the result. On either failure the box shows "Null" and a localized
    ''' message from GLanguage.GLang.
    ''' </summary>
    Private Sub readera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles readera.Click
        Dim i As Integer
        readera.Items.Clear()
        sReaderList = Chr(0)
        For i = 0 To 255
            sReaderList = sReaderList & Chr(0)
        Next i
        ReaderCount = 255
        retCode = SCardEstablishContext(SCARD_SCOPE_USER, 0, 0, hContext)
        If retCode <> SCARD_S_SUCCESS Then
            readera.Text = "Null"
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgreadernf"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        retCode = SCardListReaders(hContext, sReaderGroup, sReaderList, ReaderCount)
        SCardReleaseContext(hContext)
        If retCode <> SCARD_S_SUCCESS Then
            readera.Text = "Null"
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgreadernf"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        Call LoadListToControl(readera, sReaderList)
        ' Index 0 is the leading "Null" entry, so each click resets the choice to Null until the
        ' user picks a reader.
        readera.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Same steps as readera_Click, and it shares the same sReaderList, ReaderCount and hContext
    ''' fields.
    ''' </summary>
    Private Sub readerb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles readerb.Click
        Dim i As Integer
        readerb.Items.Clear()
        sReaderList = Chr(0)
        For i = 0 To 255
            sReaderList = sReaderList & Chr(0)
        Next i
        ReaderCount = 255
        retCode = SCardEstablishContext(SCARD_SCOPE_USER, 0, 0, hContext)
        If retCode <> SCARD_S_SUCCESS Then
            readerb.Text = "Null"
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgreadernf"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        retCode = SCardListReaders(hContext, sReaderGroup, sReaderList, ReaderCount)
        SCardReleaseContext(hContext)
        If retCode <> SCARD_S_SUCCESS Then
            readerb.Text = "Null"
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgreadernf"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        Call LoadListToControl(readerb, sReaderList)
        readerb.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Parses a multi-string in which names are separated by one NUL and the list ends with a
    ''' second NUL. For example, "A",NUL,"B",NUL,NUL yields A (ptr stops at 2 and skips to 3), then
    ''' B (stops at 4 and skips to 5), and the NUL at 5 ends the scan. The result is Null, A, B,
    ''' Null. The scan relies on that terminating NUL. Mid is 1-based, so ptr starts at 1.
    ''' </summary>
    Public Sub LoadListToControl(ByVal Ctrl As System.Windows.Forms.ComboBox, ByVal ReaderList As String)
        Dim Reader As String, ptr As Integer
        Dim rname As String
        Dim repos As Integer
        ptr = 1
        rname = ""
        Ctrl.Items.Clear()
        Ctrl.Items.Add("Null") '20090204 add

        ' The outer test sees NUL right after a separator only at the end of the list. A list that
        ' starts with NUL leaves just the two Null entries.
        While Mid(ReaderList, ptr, 1) <> Chr(0)
            While Mid(ReaderList, ptr, 1) <> Chr(0)
                rname = rname & Mid(ReaderList, ptr, 1)
                ptr = ptr + 1
            End While
            ptr = ptr + 1

            Ctrl.Items.Add(Trim(rname))
            rname = ""

        End While
        Ctrl.Items.Add("Null") '20090204 add
    End Sub
    ''' <summary>
    ''' Refills the combo box with every installed printer name, trimmed, in the order the printer
    ''' collection reports them.
    ''' </summary>
    Public Sub LoadListPrinter(ByVal Ctrl As System.Windows.Forms.ComboBox)
        Dim x As Integer
        Dim strPrinter As String
        'Clear the comboBox.
        Ctrl.Items.Clear()
        For x = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            strPrinter = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(x)
            'Loop to install all local printers into Ctrl.
            Ctrl.Items.Add(Trim(strPrinter))
        Next
    End Sub
   
    ''' <summary>
    ''' Each click reloads the printer list and selects the first installed printer, discarding any
    ''' earlier choice.
    ''' </summary>
    Private Sub barcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles barcode.Click
        Call LoadListPrinter(barcode)
        barcode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Works the same way as barcode_Click, but for the ticket printer box.
    ''' </summary>
    Private Sub ticketprinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ticketprinter.Click
        Call LoadListPrinter(ticketprinter)
        ticketprinter.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Lowercase ASCII letters are shifted down by 32 to uppercase, for example "b" (98) becomes
    ''' "B" (66). All other characters pass unchanged.
    ''' </summary>
    Private Sub area_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles area.KeyPress
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)                ' Convert to capital letter.
        End If
    End Sub
    ''' <summary>
    ''' Uses the same uppercase shift as area, so branch numbers are typed in capitals before brano
    ''' is saved.
    ''' </summary>
    Private Sub brano_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles brano.KeyPress
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)                ' Convert to capital letter.
        End If
    End Sub

    ''' <summary>
    ''' Digits and Backspace pass through. Keys.Delete has the value 46, the code of ".", so a
    ''' period also passes. Every other key, including Enter, has its KeyChar overwritten.
    ''' </summary>
    Private Sub booth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles booth.KeyPress
        '可過三關卡，以免按ENTER會出錯音
        '7月補充，還有錯誤處理涵蓋
        Select Case True
            Case Asc(e.KeyChar) >= Asc("0") And Asc(e.KeyChar) <= Asc("9")
            Case Asc(e.KeyChar) = Keys.Back ' backspace
            Case Asc(e.KeyChar) = Keys.Delete ' delete
            Case Else ' all others
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Applies the same digit filter as booth. The value is still read with Val on save.
    ''' </summary>
    Private Sub useday_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles useday.KeyPress
        '可過三關卡，以免按ENTER會出錯音
        '7月補充，還有錯誤處理涵蓋
        Select Case True
            Case Asc(e.KeyChar) >= Asc("0") And Asc(e.KeyChar) <= Asc("9")
            Case Asc(e.KeyChar) = Keys.Back ' backspace
            Case Asc(e.KeyChar) = Keys.Delete ' delete
            Case Else ' all others
                e.KeyChar = ""
        End Select
    End Sub

    Private Sub ticketprinter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ticketprinter.SelectedIndexChanged

    End Sub

    Private Sub brano_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles brano.TextChanged

    End Sub

    Private Sub eatera_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles eatera.KeyPress

    End Sub

    Private Sub eatera_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eatera.TextChanged

    End Sub

    ''' <summary>
    ''' Applies the same digit filter as booth. Button1 saves lcoinout through Val, so an empty box
    ''' is stored as 0.
    ''' </summary>
    Private Sub lcoinout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lcoinout.KeyPress
        '可過三關卡，以免按ENTER會出錯音
        '7月補充，還有錯誤處理涵蓋
        Select Case True
            Case Asc(e.KeyChar) >= Asc("0") And Asc(e.KeyChar) <= Asc("9")
            Case Asc(e.KeyChar) = Keys.Back ' backspace
            Case Asc(e.KeyChar) = Keys.Delete ' delete
            Case Else ' all others
                e.KeyChar = ""
        End Select
    End Sub

    Private Sub lcoinout_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lcoinout.TextChanged

    End Sub

    Private Sub readera_SelectedIndexChanged(sender As Object, e As EventArgs) Handles readera.SelectedIndexChanged

    End Sub
End Class
