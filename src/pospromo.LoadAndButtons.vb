' Initializes the promotion form when it loads. It copies connection strings and settings from
' userlogin, then reads branch month data and system limits over ODBC. It reads device ports from
' an OLE DB database and primes the customer LCD. Next it builds three 5-by-3 grids of fifteen
' buttons and captions and enables them from PROMOSET rows grouped by the ban column. Each button
' gets a handler that stores a two-letter code in BItem and calls SeekPromo. Send_Display writes
' text to the LCD serial port byte by byte, and a failed write turns the LCD off for later calls.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Data.Odbc
Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs its steps in a fixed order: settings, branch months, system limits, device ports, LCD,
    ''' buttons, captions, handlers and language. If logstore has no row for the branch, it shows an
    ''' error and returns before any button is created or wired.
    ''' </summary>
    Private Sub pospromo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' cout, m and j count the rows seen for ban groups B, C and P. k indexes Me.Controls
        ' during the Chinese conversion.
        Dim cout, m, j, k As Integer
        cout = 0 : m = 0 : j = 0 : k = 0
        AreaNO = userlogin.Area_Loca '設定初始值
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR '永豐卡字串變數
        newViPIDSTR = userlogin.NewViPID_STR '永豐IC卡字串變數
        newViPIDSTR2 = userlogin.NewViPID_STR2 '永豐IC卡字串變數
        HostURL = userlogin.Host_URL  '取得server位置
        URL = userlogin.Branch_Url '取得branch位置
        VIP_ST = False
        RF_ST = False
        Picpath = userlogin.PiC_Root
        ClearData()

        WinConn = New System.Data.Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' ODBC parameters are positional, so the "?" takes the first added value and the "@brano"
        ' name is not used to match it.
        SQL = "Select * from logstore where brano=?"


        WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader()
        '找出上次金馬票日期
        If rs.Read Then
            ' Builds a "year/month" text with a two-digit month: month 3 gives "003" and Right
            ' keeps "03", while month 11 gives "0011" and stays "11". Str adds a leading space for
            ' positive numbers, which Trim removes.
            Workmon = Trim(Str(Year(rs("workmon")))) + "/" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) + "/" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" + GLanguage.GLang(userlogin.Area_Loca, "msgerror"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        rs.Close()
        SQL = "Select * from system"

        WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        If rs.Read Then
            ' Only the first system row is read. With no row, Loseqty and UseDay keep whatever
            ' values they already held.
            Loseqty = rs("exticket")  '相差票數
            UseDay = rs("useday") '有效期限天數
        End If
        rs.Close()
        WinConn.Close()
        MDBConn = New System.Data.OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()

        SQL = "select * from comports"

        MDBCom = New System.Data.OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader()

        If Mrs.Read Then
            ' This value is replaced below by userlogin.LCD_Port, so the port actually used for
            ' the LCD comes from the login settings.
            LCD = Mrs("showlcd") 'lcd port
            cbReader = Trim(Mrs("rfport"))
            ' An rfport of "NULL" in any letter case means no RF reader. Any other text is passed
            ' to InitReader as the port and sets RF_ST.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If
            IC_Port = Mrs("icreader") '讀卡機啟動否
            ' Any nonzero icreader value marks the IC card reader as active through VIP_ST.
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
        End If
        Mrs.Close()
        MDBConn.Close()
        ' The arrays get indexes 0 to 14 for each button group and 0 to 256 for the serial buffer.
        ' They must exist before the LCD writes below, because Send_Display fills bDataOut.
        ReDim Bonus(14), Custmer(14), Promo(14), bDataOut(256)
        LCD = userlogin.LCD_Port
        If LCD > 0 Then
            ' Sends a form feed (character 12) to the display before the two label lines are
            ' written.
            Send_Display(LCD, Chr(12))
            ' Right-aligns "0" in a 20-character field, so the label is followed by 19 spaces and
            ' then 0.
            LcdData = "原來票數:" + Microsoft.VisualBasic.Right(Space(20) + "0", 20)
            ' Each line is framed as ESC, "q", a line letter ("E" here, "F" below), the text and a
            ' carriage return.
            Send_Display(LCD, Chr(27) & Chr(113) & "E" & LcdData & Chr(13))
            LcdData = "剩餘票數:" + Microsoft.VisualBasic.Right(Space(20) + "0", 20)
            Send_Display(LCD, Chr(27) & Chr(113) & "F" & LcdData & Chr(13))
        End If
        '載入promo按鈕
        vbFP = New Font("Arial", 10, FontStyle.Bold)
        ' Every button in the three grids is 105 by 78 pixels.
        s1 = New System.Drawing.Size(105, 78)
        For i = 0 To 14
            Bonus(i) = New Windows.Forms.Button
            Me.Controls.Add(Bonus(i))
            Bonus(i).Size = s1
            Bonus(i).Font = vbFP
            ' Row is Int(i / 5) and column is i Mod 5, with a one-pixel gap. For i = 7, row 1 and
            ' column 2 give Top = 78 + 1 = 79 and Left = 210 + 10 + 2 = 222.
            Bonus(i).Top = 0 + Bonus(i).Height * Int(i / 5) + 1 * Int(i / 5)
            Bonus(i).Left = (Bonus(i).Width * (i Mod 5)) + (10 + (1 * (i Mod 5)))
            Bonus(i).BackColor = Color.Cyan
            Bonus(i).ForeColor = Color.Black
            ' Buttons start disabled and are enabled only by a matching PROMOSET row.
            Bonus(i).Enabled = False

        Next i
        For i = 0 To 14
            Custmer(i) = New Windows.Forms.Button
            Me.Controls.Add(Custmer(i))
            Custmer(i).Size = s1
            Custmer(i).Font = vbFP
            ' Same grid as the first group, shifted 236 pixels down.
            Custmer(i).Top = 236 + Custmer(i).Height * Int(i / 5) + 1 * Int(i / 5)
            Custmer(i).Left = (Custmer(i).Width * (i Mod 5)) + (10 + (1 * (i Mod 5)))
            Custmer(i).BackColor = Color.Yellow
            Custmer(i).ForeColor = Color.Black
            Custmer(i).Enabled = False
        Next i
        For i = 0 To 14
            Promo(i) = New Windows.Forms.Button()
            Me.Controls.Add(Promo(i))
            Promo(i).Size = s1
            Promo(i).Font = vbFP
            ' Same grid again, shifted 475 pixels down.
            Promo(i).Top = 475 + Promo(i).Height * Int(i / 5) + 1 * Int(i / 5)
            Promo(i).Left = (Promo(i).Width * (i Mod 5)) + (10 + (1 * (i Mod 5)))
            Promo(i).BackColor = Color.HotPink
            Promo(i).ForeColor = Color.Black
            Promo(i).Enabled = False
        Next i

        WinConn = New System.Data.Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()

        ''載入Promo ,custmer ,bonus buttom
        SQL = "select * from PROMOSET  order by ban,itemno"

        ' Rows arrive sorted by ban and then itemno, so the n-th row of a group lands on the n-th
        ' button of that group.
        WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            ' Rows whose ban is not B, C or P are skipped and advance no counter.
            Select Case Winrs("ban")
                Case "B"
                    ' Rows past the fifteenth in a group are still counted but are shown nowhere.
                    If cout < 15 Then
                        ' A break value of 1 shows the name and enables the button. Any other
                        ' value blanks the caption and leaves the slot disabled, but it still uses
                        ' up a position.
                        If Winrs("break") = 1 Then
                            Bonus(cout).Text = Winrs("promoname")
                            Bonus(cout).Enabled = True
                        Else
                            Bonus(cout).Text = ""
                        End If
                    End If
                    cout = cout + 1
                Case "C"
                    If m < 15 Then
                        If Winrs("break") = 1 Then
                            Custmer(m).Text = Winrs("promoname")
                            Custmer(m).Enabled = True
                        Else
                            Custmer(m).Text = ""
                        End If
                    End If
                    m = m + 1
                Case "P"
                    If j < 15 Then
                        If Winrs("break") = 1 Then
                            Promo(j).Text = Winrs("promoname")
                            Promo(j).Enabled = True
                        Else
                            Promo(j).Text = ""
                        End If
                    End If
                    j = j + 1
            End Select
        Loop
        Winrs.Close()
        WinConn.Close()
        ' Button i of each group gets the handler whose code ends with the i-th letter from A to
        ' O. For example, Bonus(0) gives "BA" and Bonus(14) gives "BO".
        AddHandler Bonus(0).Click, AddressOf bFun00
        AddHandler Bonus(1).Click, AddressOf bFun01
        AddHandler Bonus(2).Click, AddressOf bFun02
        AddHandler Bonus(3).Click, AddressOf bFun03
        AddHandler Bonus(4).Click, AddressOf bFun04
        AddHandler Bonus(5).Click, AddressOf bFun05
        AddHandler Bonus(6).Click, AddressOf bFun06
        AddHandler Bonus(7).Click, AddressOf bFun07
        AddHandler Bonus(8).Click, AddressOf bFun08
        AddHandler Bonus(9).Click, AddressOf bFun09
        AddHandler Bonus(10).Click, AddressOf bFun10
        AddHandler Bonus(11).Click, AddressOf bFun11
        AddHandler Bonus(12).Click, AddressOf bFun12
        AddHandler Bonus(13).Click, AddressOf bFun13
        AddHandler Bonus(14).Click, AddressOf bFun14
        AddHandler Custmer(0).Click, AddressOf cFun00
        AddHandler Custmer(1).Click, AddressOf cFun01
        AddHandler Custmer(2).Click, AddressOf cFun02
        AddHandler Custmer(3).Click, AddressOf cFun03
        AddHandler Custmer(4).Click, AddressOf cFun04
        AddHandler Custmer(5).Click, AddressOf cFun05
        AddHandler Custmer(6).Click, AddressOf cFun06
        AddHandler Custmer(7).Click, AddressOf cFun07
        AddHandler Custmer(8).Click, AddressOf cFun08
        AddHandler Custmer(9).Click, AddressOf cFun09
        AddHandler Custmer(10).Click, AddressOf cFun10
        AddHandler Custmer(11).Click, AddressOf cFun11
        AddHandler Custmer(12).Click, AddressOf cFun12
        AddHandler Custmer(13).Click, AddressOf cFun13
        AddHandler Custmer(14).Click, AddressOf cFun14
        AddHandler Promo(0).Click, AddressOf pFun00
        AddHandler Promo(1).Click, AddressOf pFun01
        AddHandler Promo(2).Click, AddressOf pFun02
        AddHandler Promo(3).Click, AddressOf pFun03
        AddHandler Promo(4).Click, AddressOf pFun04
        AddHandler Promo(5).Click, AddressOf pFun05
        AddHandler Promo(6).Click, AddressOf pFun06
        AddHandler Promo(7).Click, AddressOf pFun07
        AddHandler Promo(8).Click, AddressOf pFun08
        AddHandler Promo(9).Click, AddressOf pFun09
        AddHandler Promo(10).Click, AddressOf pFun10
        AddHandler Promo(11).Click, AddressOf pFun11
        AddHandler Promo(12).Click, AddressOf pFun12
        AddHandler Promo(13).Click, AddressOf pFun13
        AddHandler Promo(14).Click, AddressOf pFun14

        ' For language "C", the form title and label texts are converted to Simplified Chinese
        ' using locale 2052. GroupBox, Panel and MenuStrip controls are handed to exChangSimpLe,
        ' and buttons are left as they are.
        If userlogin.Lang_X = "C" Then
            k = 0
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            ' k advances once per pass, so Me.Controls(k) follows the same order as the For Each
            ' loop.
            For Each s In Me.Controls
                If TypeOf Me.Controls(k) Is Label Then
                    Me.Controls(k).Text = StrConv(Me.Controls(k).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(k) Is Button Then
                End If
                If TypeOf Me.Controls(k) Is GroupBox Then
                    exChangSimpLe(Me.Controls(k))
                End If
                If TypeOf Me.Controls(k) Is Panel Then
                    exChangSimpLe(Me.Controls(k))
                End If
                If TypeOf Me.Controls(k) Is MenuStrip Then
                    exChangSimpLe(Me.Controls(k))
                End If
                k = k + 1
            Next
        End If
    End Sub
  
    ''' <summary>
    ''' Sends each character as one or two raw bytes taken from the hex form of its code. A port of
    ''' 0 returns at once. Any error jumps to OpenError, which shows the port number and sets LCD to
    ''' 0, so later LCD &gt; 0 checks skip the display.
    ''' </summary>
    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim Hx As String
        Dim sI As Integer
        Dim LcdDataLen As Integer
        If COM_Port = 0 Then Exit Sub

        On Error GoTo OpenError
        ' The port object is shared through userlogin.LCD_COM. It is opened only when closed and
        ' is left open after writing.
        If userlogin.LCD_COM.IsOpen = True Then

        Else
            userlogin.LCD_COM.Open()
        End If
        ' A write that blocks longer than 100 ms raises an error and is handled by OpenError.
        userlogin.LCD_COM.WriteTimeout = 100

        LcdDataLen = Len(LCD_Data)
        For sI = 1 To LcdDataLen
            ' Masking to 16 bits gives 1 to 4 hex digits. Character 12 gives "C", "E" gives "45",
            ' and a double-byte code gives four digits.
            Hx = Hex(Asc(Mid(LCD_Data, sI, 1)) And &HFFFF)
            If (userlogin.Win7ok = False) Then
            End If
            ' One digit is padded with "0" to a single byte, as "C" becomes "0C". Two digits make
            ' one byte, and four digits make two bytes, high pair first. A three-digit result
            ' matches no case, so nothing is sent for it.
            Select Case Len(Hx) - 1
                Case 0
                    bDataOut(0) = Pcoin_Data.HexDec(Mid("0" + Hx, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 1
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(Hx, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 3
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(Hx, 1, 2))
                    bDataOut(1) = Pcoin_Data.HexDec(Mid(Hx, 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select
        Next

        Exit Sub
OpenError:
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port, , "Open Error")
        ' Setting LCD to 0 makes the remaining calls in pospromo_Load pass port 0 and return
        ' immediately.
        LCD = 0
        Exit Sub
    End Sub

    ''' <summary>
    ''' Each bonus handler stores its code in BItem before calling SeekPromo. The first letter is
    ''' the group (B) and the second is the button position (A to O).
    ''' </summary>
    Sub bFun00()
        BItem = "BA"
        SeekPromo()
    End Sub
    Sub bFun01()
        BItem = "BB"
        SeekPromo()
    End Sub
    Sub bFun02()
        BItem = "BC"
        SeekPromo()
    End Sub
    Sub bFun03()
        BItem = "BD"
        SeekPromo()
    End Sub
    Sub bFun04()
        BItem = "BE"
        SeekPromo()
    End Sub
    Sub bFun05()
        BItem = "BF"
        SeekPromo()
    End Sub
    Sub bFun06()
        BItem = "BG"
        SeekPromo()
    End Sub
    Sub bFun07()
        BItem = "BH"
        SeekPromo()
    End Sub
    Sub bFun08()
        BItem = "BI"
        SeekPromo()
    End Sub
    Sub bFun09()
        BItem = "BJ"
        SeekPromo()
    End Sub
    Sub bFun10()
        BItem = "BK"
        SeekPromo()
    End Sub
    Sub bFun11()
        BItem = "BL"
        SeekPromo()
    End Sub
    Sub bFun12()
        BItem = "BM"
        SeekPromo()
    End Sub
    Sub bFun13()
        BItem = "BN"
        SeekPromo()
    End Sub
    Sub bFun14()
        BItem = "BO"
        SeekPromo()
    End Sub
    ''' <summary>
    ''' Customer handlers follow the same pattern with group letter C, giving "CA" to "CO".
    ''' </summary>
    Sub cFun00()
        BItem = "CA"
        SeekPromo()
    End Sub
    Sub cFun01()
        BItem = "CB"
        SeekPromo()
    End Sub
    Sub cFun02()
        BItem = "CC"
        SeekPromo()
    End Sub
    Sub cFun03()
        BItem = "CD"
        SeekPromo()
    End Sub
    Sub cFun04()
        BItem = "CE"
        SeekPromo()
    End Sub
    Sub cFun05()
        BItem = "CF"
        SeekPromo()
    End Sub
    Sub cFun06()
        BItem = "CG"
        SeekPromo()
    End Sub
    Sub cFun07()
        BItem = "CH"
        SeekPromo()
    End Sub
    Sub cFun08()
        BItem = "CI"
        SeekPromo()
    End Sub
    Sub cFun09()
        BItem = "CJ"
        SeekPromo()
    End Sub
    Sub cFun10()
        BItem = "CK"
        SeekPromo()
    End Sub
    Sub cFun11()
        BItem = "CL"
        SeekPromo()
    End Sub
    Sub cFun12()
        BItem = "CM"
        SeekPromo()
    End Sub
    Sub cFun13()
        BItem = "CN"
        SeekPromo()
    End Sub
    Sub cFun14()
        BItem = "CO"
        SeekPromo()
    End Sub
    ''' <summary>
    ''' Promo handlers follow the same pattern with group letter P, giving "PA" to "PO".
    ''' </summary>
    Sub pFun00()
        BItem = "PA"
        SeekPromo()
    End Sub
    Sub pFun01()
        BItem = "PB"
        SeekPromo()
    End Sub
    Sub pFun02()
        BItem = "PC"
        SeekPromo()
    End Sub
    Sub pFun03()
        BItem = "PD"
        SeekPromo()
    End Sub
    Sub pFun04()
        BItem = "PE"
        SeekPromo()
    End Sub
    Sub pFun05()
        BItem = "PF"
        SeekPromo()
    End Sub
    Sub pFun06()
        BItem = "PG"
        SeekPromo()
    End Sub
    Sub pFun07()
        BItem = "PH"
        SeekPromo()
    End Sub
    Sub pFun08()
        BItem = "PI"
        SeekPromo()
    End Sub
    Sub pFun09()
        BItem = "PJ"
        SeekPromo()
    End Sub
    Sub pFun10()
        BItem = "PK"
        SeekPromo()
    End Sub
    Sub pFun11()
        BItem = "PL"
        SeekPromo()
    End Sub
    Sub pFun12()
        BItem = "PM"
        SeekPromo()
    End Sub
    Sub pFun13()
        BItem = "PN"
        SeekPromo()
    End Sub
    Sub pFun14()
        BItem = "PO"
        SeekPromo()
    End Sub
End Class
