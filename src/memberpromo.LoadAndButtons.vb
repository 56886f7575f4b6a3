' Prepares the member promotion form when it loads and routes its promotion buttons. Load copies
' settings from userlogin and reads the branch's workmon and tickmon months and the system values
' over ODBC. It then reads reader and display ports from an OleDb database, clears the LCD and
' writes two zero lines through Send_Display, and builds three 5-by-3 grids of 15 buttons each
' from PROMOSET. Each button's handler stores a two-letter code in BItem and calls SeekPromo. The
' handlers are attached at the end of Load, so no button responds if Load exits early.
Imports System.Data.Odbc
Imports System.Data.OleDb
Partial Public Class memberpromo
    Inherits System.Windows.Forms.Form

    Private Sub memberpromo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Running slot counters for PROMOSET rows with ban B, C and P. They keep counting past 15,
        ' so only the first 15 rows of each group get a button and the rest are skipped.
        Dim bc As Integer = 0
        Dim cb As Integer = 0
        Dim cp As Integer = 0

        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        HostURL = userlogin.Host_URL
        URL = userlogin.Branch_Url
        ' Both flags start false and become true below only when the comports row names an RF port
        ' or a nonzero IC reader.
        VIP_ST = False
        RF_ST = False
        Picpath = userlogin.PiC_Root

        ClearData()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' Concatenating with "" turns a Nothing branch number into an empty string before it is
        ' bound to the parameter.
        WinConnCom.Parameters.AddWithValue("brano", "" & userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Formats the date as year, slash and two-digit month. Month 7 gives "007", and Right
            ' keeps "07".
            Workmon = Trim(Str(Year(rs.Item("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs.Item("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs.Item("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs.Item("tickmon")))), 2)
        Else
            ' A branch missing from logstore closes the reader and connection, shows an error and
            ' leaves Load before the LCD, buttons or handlers are set up.
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLanguage.GLang(userlogin.Area_Loca, "msgerror"), , "Error") : Exit Sub
        End If
        rs.Close()
        SQL = "Select * from system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Only the first system row is read. If there is none, Loseqty and UseDay keep
            ' whatever values they held before.
            Loseqty = rs.Item("exticket")
            UseDay = rs.Item("useday")
        End If
        rs.Close()
        WinConn.Close()
        'Read Comports  : Lcd & ReaderPort
        MDBConn = New OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            LCD = Mrs.Item("showlcd")
            cbReader = Trim(Mrs.Item("rfport"))
            ' An rfport value of "NULL", in any letter case, means no RF reader, so InitReader is
            ' called only for a real port name.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If
            IC_Port = Mrs.Item("icreader")
            ' A nonzero icreader port enables VIP card reading through VIP_ST.
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
        End If
        Mrs.Close()
        MDBConn.Close()

        ' Each button array gets indices 0 to 14 (15 buttons). bDataOut gets 257 bytes, of which
        ' Send_Display uses at most the first two.
        ReDim Bonus(14), Custmer(14), Promo(14), bDataOut(256)
        ' This replaces the showlcd value read from comports, so the display port always comes
        ' from userlogin.
        LCD = userlogin.LCD_Port
        If LCD > 0 Then
            ' Chr(&HC) is sent first. Each label line is then prefixed by a three-character escape
            ' sequence that differs only in its last character and ends with a carriage return.
            ' Right(Space(20) & "0", 20) right-aligns the zero in a 20-character field.
            Send_Display(LCD, Chr(&HC))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(&H1B) & Chr(&H71) & Chr(&H45) & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(&H1B) & Chr(&H71) & Chr(&H46) & LcdData & Chr(13))
        End If


        vbFP = New Font("Arial", 12, FontStyle.Bold)
        s1 = New System.Drawing.Size(130, 78)
        ' Lays buttons out five per row with a 1-pixel gap. For i = 7, the row is Int(7/5) = 1 and
        ' the column is 7 Mod 5 = 2, so Top = 0 + 78 + 1 = 79 and Left = 10 + 260 + 2 = 272.
        For i = 0 To 14
            Bonus(i) = New Button
            Me.Controls.Add(Bonus(i))
            Bonus(i).Size = s1
            Bonus(i).Font = vbFP
            Bonus(i).Top = 0 + (Bonus(i).Height * Int(i / 5)) + 1 * Int(i / 5)
            Bonus(i).Left = 10 + (Bonus(i).Width * (i Mod 5)) + 1 * (i Mod 5)
            Bonus(i).BackColor = Color.Cyan
            Bonus(i).ForeColor = Color.Black
            ' Buttons start disabled, and only PROMOSET rows with break = 1 enable them.
            Bonus(i).Enabled = False
        Next
        For i = 0 To 14
            Custmer(i) = New Button
            Me.Controls.Add(Custmer(i))
            Custmer(i).Size = s1
            Custmer(i).Font = vbFP
            ' Three rows take 3 × 78 + 2 = 236 pixels, so this grid starts directly below the
            ' Bonus grid.
            Custmer(i).Top = 236 + (Custmer(i).Height * Int(i / 5)) + 1 * Int(i / 5)
            Custmer(i).Left = 10 + (Custmer(i).Width * (i Mod 5)) + 1 * (i Mod 5)
            Custmer(i).BackColor = Color.Yellow
            Custmer(i).ForeColor = Color.Black
            Custmer(i).Enabled = False
        Next
        For i = 0 To 14
            Promo(i) = New Button
            Me.Controls.Add(Promo(i))
            Promo(i).Size = s1
            Promo(i).Font = vbFP
            ' The Promo grid starts at 475, three pixels below the end of the Custmer grid.
            Promo(i).Top = 475 + (Promo(i).Height * Int(i / 5)) + 1 * Int(i / 5)
            Promo(i).Left = 10 + (Promo(i).Width * (i Mod 5)) + 1 * (i Mod 5)
            Promo(i).BackColor = Color.HotPink
            Promo(i).ForeColor = Color.Black
            Promo(i).Enabled = False
        Next
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Sorting by ban and then itemno fills each grid's slots in itemno order. Rows whose ban
        ' is not B, C or P match no Case and are ignored.
        SQL = "select * from PROMOSET  order by ban,itemno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            Select Case Winrs.Item("ban")
                Case "B"
                    If bc < 15 Then
                        ' A row without break = 1 still uses up a slot, leaving a blank, disabled
                        ' button at that position.
                        If (Winrs.Item("break") = 1) Then
                            Bonus(bc).Text = Winrs.Item("promoname")
                            Bonus(bc).Enabled = True
                        Else
                            Bonus(bc).Text = ""
                        End If
                    End If
                    bc = bc + 1
                Case "C"
                    If cb < 15 Then
                        If (Winrs.Item("break") = 1) Then
                            Custmer(cb).Text = Winrs.Item("promoname")
                            Custmer(cb).Enabled = True
                        Else
                            Custmer(cb).Text = ""
                        End If
                    End If
                    cb = cb + 1
                Case "P"
                    If cp < 15 Then
                        If (Winrs.Item("break") = 1) Then
                            Promo(cp).Text = Winrs.Item("promoname")
                            Promo(cp).Enabled = True
                        Else
                            Promo(cp).Text = ""
                        End If
                    End If
                    cp = cp + 1
            End Select
        End While
        Winrs.Close()
        WinConn.Close()

        ' The handlers are attached to all 45 buttons, but disabled buttons raise no Click. The
        ' handler subs take no parameters and are accepted through Visual Basic's relaxed delegate
        ' conversion.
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

        If userlogin.Lang_X = "C" Then
            Dim i As Integer = 0
            ' Code page 2052 selects Simplified Chinese for the conversion.
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            ' Walks Controls by its own index i rather than through ctl. Labels are converted
            ' directly, and group boxes, panels and menus are passed to exChangSimpLe. Buttons are
            ' left unchanged, so promotion names keep their stored text.
            For Each ctl In Me.Controls
                If TypeOf Me.Controls(i) Is Label Then
                    Me.Controls(i).Text = StrConv(Me.Controls(i).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(i) Is Button Then
                End If
                If TypeOf Me.Controls(i) Is GroupBox Then
                    vgift_lib.exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is Panel Then
                    vgift_lib.exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is MenuStrip Then
                    vgift_lib.exChangSimpLe(Me.Controls(i))
                End If
                i += 1
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sends LCD_Data one character at a time. Each character's Asc code is turned into hex, and
    ''' one byte is written for a one- or two-digit hex value, or two bytes (high then low) for a
    ''' four-digit value. Chr(13) gives "D", which is padded to "0D" and sent as byte 13. A
    ''' three-digit hex value sends nothing.
    ''' </summary>
    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim j As Short
        Dim k As Integer
        Dim bDT As String

        ' Port 0 means no display, so the call returns without touching the serial port.
        If COM_Port = 0 Then Exit Sub
        ' Any failure while opening or writing jumps to Err1, which reports the port and sets LCD
        ' to 0, so later calls made with LCD return at once.
        On Error GoTo Err1

        ' The port is opened only when it is closed, and it is left open after the call for later
        ' writes.
        If userlogin.LCD_COM.IsOpen Then
        Else
            userlogin.LCD_COM.Open()
        End If

        ' A write that takes longer than 100 ms raises a timeout error, which goes to Err1.
        userlogin.LCD_COM.WriteTimeout = 100

        For k = 1 To Len(LCD_Data)

            j = Asc(Mid$(LCD_Data, k, 1))
            bDT = Hex(j)

            ' When Win7ok is set, the loop still runs but nothing is written.
            If userlogin.Win7ok Then
            Else

                If Len(bDT) - 1 = 0 Then
                    bDataOut(0) = Pcoin_Data.HexDec(Mid$("0" & bDT, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                ElseIf Len(bDT) - 1 = 1 Then
                    bDataOut(0) = Pcoin_Data.HexDec(Mid$(bDT, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)

                ElseIf Len(bDT) - 1 = 3 Then
                    bDataOut(0) = Pcoin_Data.HexDec(Mid$(bDT, 1, 2))
                    bDataOut(1) = Pcoin_Data.HexDec(Mid$(bDT, 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
                End If
            End If


        Next k

        Exit Sub
Err1:
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port, MsgBoxStyle.OkOnly, "Open Error")
        LCD = 0

    End Sub

    ''' <summary>
    ''' Each Bonus handler sets BItem to "B" plus the letter at its button index, A for 0 up to O
    ''' for 14, then calls SeekPromo. Bonus(3) gives "BD".
    ''' </summary>
    Public Sub bFun00()
        BItem = "BA"
        SeekPromo()
    End Sub

    Public Sub bFun01()
        BItem = "BB"
        SeekPromo()
    End Sub

    Public Sub bFun02()
        BItem = "BC"
        SeekPromo()
    End Sub

    Public Sub bFun03()
        BItem = "BD"
        SeekPromo()
    End Sub

    Public Sub bFun04()
        BItem = "BE"
        SeekPromo()
    End Sub

    Public Sub bFun05()
        BItem = "BF"
        SeekPromo()
    End Sub

    Public Sub bFun06()
        BItem = "BG"
        SeekPromo()
    End Sub

    Public Sub bFun07()
        BItem = "BH"
        SeekPromo()
    End Sub

    Public Sub bFun08()
        BItem = "BI"
        SeekPromo()
    End Sub

    Public Sub bFun09()
        BItem = "BJ"
        SeekPromo()
    End Sub

    Public Sub bFun10()
        BItem = "BK"
        SeekPromo()
    End Sub

    Public Sub bFun11()
        BItem = "BL"
        SeekPromo()
    End Sub

    Public Sub bFun12()
        BItem = "BM"
        SeekPromo()
    End Sub

    Public Sub bFun13()
        BItem = "BN"
        SeekPromo()
    End Sub

    Public Sub bFun14()
        BItem = "BO"
        SeekPromo()
    End Sub

    ''' <summary>
    ''' The Custmer handlers follow the same pattern with the prefix "C". Custmer(10) gives "CK".
    ''' </summary>
    Public Sub cFun00()
        BItem = "CA"
        SeekPromo()
    End Sub

    Public Sub cFun01()
        BItem = "CB"
        SeekPromo()
    End Sub

    Public Sub cFun02()
        BItem = "CC"
        SeekPromo()
    End Sub

    Public Sub cFun03()
        BItem = "CD"
        SeekPromo()
    End Sub

    Public Sub cFun04()
        BItem = "CE"
        SeekPromo()
    End Sub

    Public Sub cFun05()
        BItem = "CF"
        SeekPromo()
    End Sub

    Public Sub cFun06()
        BItem = "CG"
        SeekPromo()
    End Sub

    Public Sub cFun07()
        BItem = "CH"
        SeekPromo()
    End Sub

    Public Sub cFun08()
        BItem = "CI"
        SeekPromo()
    End Sub

    Public Sub cFun09()
        BItem = "CJ"
        SeekPromo()
    End Sub

    Public Sub cFun10()
        BItem = "CK"
        SeekPromo()
    End Sub

    Public Sub cFun11()
        BItem = "CL"
        SeekPromo()
    End Sub

    Public Sub cFun12()
        BItem = "CM"
        SeekPromo()
    End Sub

    Public Sub cFun13()
        BItem = "CN"
        SeekPromo()
    End Sub

    Public Sub cFun14()
        BItem = "CO"
        SeekPromo()
    End Sub

    ''' <summary>
    ''' The Promo handlers use the prefix "P". Promo(0) gives "PA" and Promo(14) gives "PO".
    ''' </summary>
    Public Sub pFun00()
        BItem = "PA"
        SeekPromo()
    End Sub

    Public Sub pFun01()
        BItem = "PB"
        SeekPromo()
    End Sub

    Public Sub pFun02()
        BItem = "PC"
        SeekPromo()
    End Sub

    Public Sub pFun03()
        BItem = "PD"
        SeekPromo()
    End Sub

    Public Sub pFun04()
        BItem = "PE"
        SeekPromo()
    End Sub

    Public Sub pFun05()
        BItem = "PF"
        SeekPromo()
    End Sub

    Public Sub pFun06()
        BItem = "PG"
        SeekPromo()
    End Sub

    Public Sub pFun07()
        BItem = "PH"
        SeekPromo()
    End Sub

    Public Sub pFun08()
        BItem = "PI"
        SeekPromo()
    End Sub

    Public Sub pFun09()
        BItem = "PJ"
        SeekPromo()
    End Sub

    Public Sub pFun10()
        BItem = "PK"
        SeekPromo()
    End Sub

    Public Sub pFun11()
        BItem = "PL"
        SeekPromo()
    End Sub

    Public Sub pFun12()
        BItem = "PM"
        SeekPromo()
    End Sub

    Public Sub pFun13()
        BItem = "PN"
        SeekPromo()
    End Sub

    Public Sub pFun14()
        BItem = "PO"
        SeekPromo()
    End Sub

End Class
