Imports System.Data.Odbc
Imports System.Globalization
Imports System.Resources

Partial Public Class totalmach
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' On load, both date ranges default to today, the UI culture follows the login area code, the
    ''' working month comes from the gift database, and the machine list and unit price and point
    ''' boxes are filled from the coin database. The selection handlers below build SQL1 to SQL4
    ''' from the bYYMMDD and eYYMMDD values set here.
    ''' </summary>
    Private Sub totalmach_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each part is padded by prefixing "00" and keeping the last two characters, so hour 7
        ' gives "007" and then "07". Str puts a leading space before positive numbers, and Trim
        ' removes it before padding.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' The begin and end boxes both start at today, so the first range covers a single day.
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' The handlers in this file read these two strings, not the six date boxes, when they
        ' compare against vdate.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        RM = New ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly())
        ' The area code picks the UI culture. Any code not listed falls back to zh-TW, the same as
        ' "T".
        Select Case userlogin.Area_Loca
            Case "T"
                Me.CI = New CultureInfo("zh-TW")
            Case "C"
                Me.CI = New CultureInfo("zh-CN")
            Case "V"
                Me.CI = New CultureInfo("vi")
            Case "E"
                Me.CI = New CultureInfo("en-US")
            Case Else
                Me.CI = New CultureInfo("zh-TW")
        End Select
        ' With CurrentUICulture set, later ResourceManager lookups on this thread resolve against
        ' the chosen culture unless a culture is passed explicitly.
        Threading.Thread.CurrentThread.CurrentUICulture = CI

        ' The cascade starts with no machine, serial or coin number selected.
        Mach_no = "" : Mach_ser = "" : Coin_NO = ""
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        ' Workmon defaults to the current year and two-digit month as six characters, for example
        ' month 3 gives "…03". It is replaced only when logstore has a row for the branch.
        Workmon = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        WinConn = New OdbcConnection(WinGiftStr) : WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' ODBC binds ? markers by position, so only the order of AddWithValue calls matters, not
        ' the parameter name.
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Only the first matching row is used. Its workmon date is reduced to year plus padded
            ' month.
            Workmon = Trim(Str(Year(rs("workmon")))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
        End If
        rs.Close()
        WinConn.Close()

        PConn = New OdbcConnection(PCOINStr) : PConn.Open()
        ' Grouping by machno gives one entry per machine number. The blank item added first lets
        ' the user choose no machine.
        SQL = "select machno,machine from machcurr group by machno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        machdata.Items.Add("")
        While Pcrs.Read
            ' Items read "machno-machine". The selection handler treats the text before the first
            ' hyphen as the machine number.
            machdata.Items.Add(Pcrs("machno") & "-" & Pcrs("machine"))
        End While
        Pcrs.Close()

        SQL = "select * from system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        ' Only the first row of system is read. If the table is empty, both boxes keep their
        ' current text.
        If Pcrs.Read Then
            UNPrice.Text = Pcrs("coinvalue")
            UNPoint.Text = Pcrs("creditvalue")
        End If
        Pcrs.Close()
        PConn.Close()

    End Sub

    ''' <summary>
    ''' Choosing a machine clears the serial and coin lists, because they depend on it, and then
    ''' refills the serial list.
    ''' </summary>
    Private Sub machdata_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles machdata.SelectedIndexChanged
        coinno.Items.Clear() : coinno.Text = ""
        machser.Items.Clear() : machser.Text = ""
        machser.Items.Add("")

        ' Mid on an empty string returns "", so picking the blank entry clears Mach_N and leaves
        ' SQL1 to SQL4 unchanged.
        If Mid(machdata.Text, 1, 1) = "" Then
            All_Mach = ""
            Mach_N = ""
        Else
            Mach_X = machdata.Text
            ' IndexOf is zero-based, so it equals the count of characters before the hyphen. For
            ' example, "12-X" gives index 2, and Mid(…, 1, 2) returns "12". The text must contain
            ' a hyphen, because IndexOf returns -1 otherwise and Mid rejects a negative length.
            Mach_N = Mid(machdata.Text, 1, Mach_X.IndexOf("-"))
            Mach_no = Mach_N
            ' The four queries sum qty from elecoins, realcoins, eleticket and realticket for this
            ' machine within the stored date range, grouped by machno and machser. Only elecoins
            ' also sums lastbonus. They are only stored here, not run.
            SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno='" & Mach_no & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by machno,machser"
            SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno='" & Mach_no & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by machno,machser"
            SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno='" & Mach_no & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by machno,machser"
            SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno='" & Mach_no & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by machno,machser"
            ' Each time a filter is rebuilt, listok is set to checked.
            listok.Checked = True

            PConn = New OdbcConnection(PCOINStr) : PConn.Open()
            ' The distinct serials of the chosen machine are listed as "machser-machno".
            SQL = "select machser,machno,mach_no from machcurr where machno=? group  by machser"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                machser.Items.Add(Pcrs("machser") & "-" & Pcrs("machno"))
            End While
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Choosing a serial reuses Mach_no from the machine handler, so a machine must be chosen
    ''' first. It narrows the four queries to one serial and lists that serial's coin numbers.
    ''' </summary>
    Private Sub machser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles machser.SelectedIndexChanged
        coinno.Items.Clear() : coinno.Text = ""
        coinno.Items.Add("")
        If Mid(machser.Text, 1, 1) = "" Then
            All_Mach = ""
            Mach_N = ""

        Else
            Mach_X = machser.Text
            Mach_N = Mid(machser.Text, 1, Mach_X.IndexOf("-"))
            Mach_ser = Mach_N
            ' With both machno and machser fixed, the grouping moves to mach_no, giving one summed
            ' row per mach_no.
            SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
            SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
            SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
            SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
            listok.Checked = True

            PConn = New OdbcConnection(PCOINStr) : PConn.Open()
            SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? group by coinno"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no)
            pConnCom.Parameters.AddWithValue("@machser", Mach_ser)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                ' Items read "coinno-machser-mach_no". Only the part before the first hyphen is
                ' taken when one is selected.
                coinno.Items.Add(Pcrs("coinno") & "-" & Pcrs("machser") & "-" & Pcrs("mach_no"))
            End While
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' This handler is wired to coinno. It looks up the matching machcurr row and narrows the four
    ''' queries to that row's mach_no.
    ''' </summary>
    Private Sub mach_no_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coinno.SelectedIndexChanged
        ' Picking the blank entry keeps the serial-level queries built earlier.
        If Trim(coinno.Text) <> "" Then
            Mach_X = coinno.Text
            Mach_N = Mid(coinno.Text, 1, Mach_X.IndexOf("-"))
            Coin_NO = Mach_N

            PConn = New OdbcConnection(PCOINStr) : PConn.Open()
            SQL = "select * from machcurr where machno=? and machser=? and coinno=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no)
            pConnCom.Parameters.AddWithValue("@machser", Mach_ser)
            pConnCom.Parameters.AddWithValue("@coinno", Coin_NO)
            Pcrs = pConnCom.ExecuteReader
            ' If machno, machser and coinno match no row, SQL1 to SQL4 keep their previous text.
            If Pcrs.Read Then
                SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "'" & " and mach_no='" & Pcrs("mach_no") & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
                SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "'" & " and mach_no='" & Pcrs("mach_no") & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
                SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "'" & " and mach_no='" & Pcrs("mach_no") & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
                SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno='" & Mach_no & "'  and machser='" & Mach_ser & "'" & " and mach_no='" & Pcrs("mach_no") & "' and vdate>='" & bYYMMDD & "' and vdate<='" & eYYMMDD & "' group by mach_no"
            End If
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only digits (codes 48 to 57), backspace (8) and period (46) pass. Any other key is replaced
    ''' by Chr(0), so the typed character is not entered.
    ''' </summary>
    Private Sub byy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles byy.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' This is the same key filter as byy_KeyPress, applied to the begin month.
    ''' </summary>
    Private Sub bmm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles bmm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' This is the same key filter, applied to the begin day.
    ''' </summary>
    Private Sub bdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles bdd.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' This is the same key filter, applied to the end year.
    ''' </summary>
    Private Sub eyy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles eyy.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' This is the same key filter, applied to the end month.
    ''' </summary>
    Private Sub emm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles emm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' This is the same key filter, applied to the end day.
    ''' </summary>
    Private Sub edd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edd.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
End Class
