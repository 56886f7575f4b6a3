' When the form loads, it copies connection strings and settings from the userlogin form and reads
' the branch's work and ticket months and system values from the WinGift ODBC source. It then
' reads newticket from the PCOIN source, reads reader and display ports through OLE DB, shows two
' zero counters on the LCD, clears the fields and, if the language is "C", converts captions to
' Simplified Chinese. Send_Display turns each character into one or two bytes on the userlogin
' form's serial port. RF_ID reads a card, checks it against the branch and looks the ID up to set
' KeyOk and LocalUser. The methods share the class-level connections, commands and readers,
' reopening each as needed.
Imports System.Data.Odbc
Imports System.Data.OleDb
Partial Public Class papercard
    Inherits System.Windows.Forms.Form

    Private Sub papercard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i%, k%
        Dim ctl As Object

        ' All of these come from userlogin, so that form must already hold its values when this
        ' form loads.
        AreaNO = My.Forms.userlogin.Area_Loca
        PCOINStr = My.Forms.userlogin.PCOIN_Str
        WinGiftStr = My.Forms.userlogin.WinGift_Str
        FunCardStr = My.Forms.userlogin.VIPCard_Str
        MDBStr = My.Forms.userlogin.MDB_Str
        ViPIDSTR = My.Forms.userlogin.VipID_STR
        newViPIDSTR = My.Forms.userlogin.NewViPID_STR
        newViPIDSTR2 = My.Forms.userlogin.NewViPID_STR2
        HostURL = My.Forms.userlogin.Host_URL
        URL = My.Forms.userlogin.Branch_Url
        LocalUser = My.Forms.userlogin.User_Name
        ' These flags start false and become true only when the comports row names an RF port or a
        ' nonzero IC reader.
        KeyOk = False
        VIP_ST = False
        RF_ST = False
        Picpath = My.Forms.userlogin.PiC_Root
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' ODBC binds "?" placeholders by position, so the parameter name here has no effect.
        WinConnCom.Parameters.AddWithValue("@brano", My.Forms.userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' The month is padded to two digits by taking the last two characters, so month 3
            ' gives "003" and then "03", producing "year/03".
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            ' With no matching branch, the load stops here, so system values, ports, LCD and
            ' ClearData are all skipped.
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLanguage.GLang(My.Forms.userlogin.Area_Loca, "msgerror"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        rs.Close()

        SQL = "Select * from system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Only the first row is read; if the table is empty these variables keep whatever they
            ' held before.
            Loseqty = rs("exticket")
            UseDay = rs("useday")
            autoeaterok = rs("autoeaterok")
        End If
        rs.Close()
        WinConn.Close()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from system"
        pConnCom = New OdbcCommand(SQL, pConn)
        rs = pConnCom.ExecuteReader
        If rs.Read Then
            newticket = rs("newticket")
        End If
        rs.Close()
        pConn.Close()
        debticket = 0

        MDBConn = New OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader

        If Mrs.Read Then
            LCD = Mrs("showlcd")
            cbReader = Trim(Mrs("rfport"))
            ' The literal text "NULL", in any case, means no RF reader; any other value is passed
            ' to InitReader.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                Call InitReader(cbReader)
            End If
            IC_Port = Mrs("icreader")
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
        End If
        Mrs.Close()
        MDBConn.Close()
        ' This overwrites the showlcd value read above, so the display port always comes from
        ' userlogin.
        LCD = My.Forms.userlogin.LCD_Port
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            ' "0" is right-aligned in a 20-character field after the label, one line for each of
            ' the two escape-prefixed commands.
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData + Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData + Chr(13))
        End If
        Call ClearData()
        paperno.Focus()
        If (My.Forms.userlogin.Lang_X = "C") Then
            k = 0
            Text = StrConv(Text, vbSimplifiedChinese, 2052)
            ' k advances in step with the loop, so Controls(k) is the current top-level control;
            ' containers are handed to exChangSimpLe.
            For Each ctl In Me.Controls
                If TypeOf (Controls(k)) Is Label Then
                    Me.Controls(k).Text = StrConv(Me.Controls(k).Text, vbSimplifiedChinese, 2052)
                End If
                If TypeOf (Controls(k)) Is Button Then
                    Me.Controls(k).Text = StrConv(Me.Controls(k).Text, vbSimplifiedChinese, 2052)
                End If
                If TypeOf (Controls(k)) Is GroupBox Then
                    exChangSimpLe(Me.Controls(k))
                End If
                If TypeOf (Controls(k)) Is Panel Then
                    exChangSimpLe(Me.Controls(k))
                End If
                If TypeOf (Controls(k)) Is MenuStrip Then
                    exChangSimpLe(Me.Controls(k))
                End If
                k = k + 1
            Next

            ' Grid column headers are not in Controls, so they are converted separately.
            For i = 0 To Grid2.ColumnCount - 1
                Grid2.Columns.Item(i).HeaderText = StrConv(Grid2.Columns.Item(i).HeaderText, vbSimplifiedChinese, 2052)
            Next

        End If
    End Sub
    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim Send_One As String
        Dim i As Integer
        If COM_Port = 0 Then
            Exit Sub
        End If

        ' Any open or write error jumps to NOCOM, which sets LCD to 0 so the later calls in the
        ' load pass 0 and return at once.
        On Error GoTo NOCOM
        If My.Forms.userlogin.LCD_COM.IsOpen Then
        Else
            My.Forms.userlogin.LCD_COM.Open()
        End If
        My.Forms.userlogin.LCD_COM.WriteTimeout = 100
        For i = 1 To Len(LCD_Data)
            ' For example, "A" gives Asc 65, then "41" (two digits, Case 1, one byte 0x41);
            ' Chr(12) gives "C", which is padded to "0C" (Case 0). A double-byte character gives a
            ' negative Short whose Hex has four digits (Case 3), written as the high byte and then
            ' the low byte.
            Send_One = Hex(CShort(Asc(Mid(LCD_Data, i, 1))))
            ' Bytes are written only when Win7ok is not set, as on the other screens.
            If My.Forms.userlogin.Win7ok Then
            Else

                Select Case Len(Send_One) - 1
                    Case 0
                        bDataOut(0) = HexDec(Mid("0" & Send_One, 1, 2))
                        My.Forms.userlogin.LCD_COM.Write(bDataOut, 0, 1)
                    Case 1
                        bDataOut(0) = HexDec(Mid(Send_One, 1, 2))
                        My.Forms.userlogin.LCD_COM.Write(bDataOut, 0, 1)
                    Case 3
                        bDataOut(0) = HexDec(Mid(Send_One, 1, 2))
                        bDataOut(1) = HexDec(Mid(Send_One, 3, 2))
                        My.Forms.userlogin.LCD_COM.Write(bDataOut, 0, 2)
                End Select
            End If
        Next
        Exit Sub

NOCOM:
        MsgBox(GLanguage.GLang(My.Forms.userlogin.Area_Loca, "msgopenerror") & COM_Port, , "Open Error")
        LCD = 0
        Exit Sub
    End Sub

    Private Sub ClearData()
        kindclass.Text = ""
        brano.Text = ""
        isudate.Text = ""
        memberno.Text = ""
        sbranch.Text = ""
        kindno.Text = ""
        storeno.Text = ""
        cardno.Text = ""
        credit.Text = ""
        ticket.Text = ""
        level.Text = ""
        point.Text = ""
        redate.Text = ""
        total.Text = ""
        addtick.Text = ""
        member_no.Text = ""
        card_no.Text = ""
        newtick.Text = ""
        InsrtMSG.Text = "請放上會員卡"
        Msg.Text = "請掃描條碼"
        ' The numeric 0 is converted to the text "0".
        Paper_total.Text = 0
        paperno.Text = ""
        paperno.Focus()
    End Sub
    Sub RF_ID()
        InsrtMSG.Visible = False
        ' Polling stops before the read so that the reader is used only by this read.
        Me._cardPolling.StopPolling()

        Msg.Text = "讀取ID卡"
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            Msg.Text = "讀卡有誤"
            MsgBox("讀卡有誤", MsgBoxStyle.OkOnly, "Error")
            paperno.Focus()
            Exit Sub
        End If

        ' Unless SelData's first result is "D" and its second, trimmed, equals this branch's
        ' number, the card is rejected.
        If SelData("C", ResData, 2, 1) <> "D" Or Trim(SelData("C", ResData, 3, 4)) <> My.Forms.userlogin.Branch_NO Then
            Msg.Text = "讀卡有誤"
            MsgBox("非ID卡", MsgBoxStyle.OkOnly, "Error")
            paperno.Focus()
            Exit Sub

        End If
        ' If WinConn is already open, the lookup is skipped and KeyOk keeps its previous value.
        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from userid where id=? order by id"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@id", Trim(SelData("C", ResData, 11, 12)))
        Winrs = WinConnCom.ExecuteReader

        If Winrs.Read Then
            LocalUser = Winrs("name")
            KeyOk = True
            Msg.Text = "請掃描贈品條碼"
        Else
            ' A failed lookup clears KeyOk, so an unknown ID revokes an earlier successful login.
            KeyOk = False
            Msg.Text = "ID有誤"

        End If
        Winrs.Close()
        WinConn.Close()
        paperno.Focus()
    End Sub

End Class
