' Records transfers of a gift item's stock from a source coded M or P to a destination coded M, P
' or D, and lists them in a grid. On load the form reads the branch's working month from logstore
' and shows the current day's adjust rows. Button1 starts an entry, and Enter in each input field
' looks up data and moves focus onward. Button6 checks the entry and writes the stock changes plus
' one adjust record in a single ODBC transaction. Button4 reloads the grid for a typed date
' prefix, and ShowData copies the selected row back into the fields.
Imports System.Data.odbc
Imports System.Globalization
Imports System.Resources

Public Class adjust
    ''' <summary>
    ''' Shared by every handler. Each lookup or save replaces it with a new connection, opens it and
    ''' closes it. Several handlers skip their work while its State is Open, so its state also works
    ''' as a busy flag.
    ''' </summary>
    Dim Conn As New odbcConnection
    Dim ConnCom As odbcCommand
    Dim rs As odbcDataReader
    Dim pConn As New odbcConnection
    Dim pConnCom As odbcCommand
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr As String
    ''' <summary>
    ''' Workmon and Tickmon hold a year and a two-digit month joined by "/", read from logstore on
    ''' load. Workmon is the only month Button6 accepts for an entry date. mKindno is set by the
    ''' inmachno lookup and used when Button6 inserts a new vmachine row.
    ''' </summary>
    Dim MDBStr, Workmon, Tickmon, mKindno, SQL, LogTime, LogDay As String
    Dim RowList As Integer
    ''' <summary>
    ''' Unit values of the item from the gift lookup, copied into new fgift and daylist rows. Untick
    ''' is forced to 0 when the source code is not P.
    ''' </summary>
    Dim Untick, Unpri As Double
    ''' <summary>
    ''' Stock held in the fgift row for the booth being changed, or 0 when no row exists. It feeds
    ''' the prestk and stock columns of a new daylist row.
    ''' </summary>
    Dim Fstock As Integer
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle

    Dim NewRow As Boolean
    ''' <summary>
    ''' Set only while Button6 runs and reset to Nothing in its Finally block, so commands built by
    ''' SqlCmd elsewhere carry no transaction.
    ''' </summary>
    Dim Trans As odbcTransaction
    Dim Result As MsgBoxResult

    ''' <summary>
    ''' Builds a command on the shared Conn and attaches the current Trans. Each value is bound to a
    ''' "?" marker in the order given, because ODBC markers are positional and the names are
    ''' ignored. Callers must therefore pass values in the same order as the markers appear in
    ''' sqlText.
    ''' </summary>
    Private Function SqlCmd(ByVal sqlText As String, ByVal ParamArray values() As Object) As odbcCommand
        Dim cmd As New odbcCommand(sqlText, Conn)
        cmd.Transaction = Trans
        If values IsNot Nothing Then
            For Each v As Object In values
                cmd.Parameters.AddWithValue("?", v)
            Next
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Copies the current grid row into the input fields by column index. The 14 cells follow the
    ''' order used by Grid1.Rows.Add in load and Button4 and by Grid1.Rows.Insert in Button6, so
    ''' adding or reordering a grid column means changing all of these together. An empty grid
    ''' leaves the fields as they are.
    ''' </summary>
    Public Sub ShowData()
        If Grid1.Rows.Count < 1 Then

        Else

            edate.Text = Grid1.CurrentRow.Cells(0).Value
            outlocal.Text = Grid1.CurrentRow.Cells(1).Value
            outbooth.Text = Grid1.CurrentRow.Cells(2).Value
            outmachno.Text = Grid1.CurrentRow.Cells(3).Value
            outmach.Text = Grid1.CurrentRow.Cells(4).Value
            inlocal.Text = Grid1.CurrentRow.Cells(5).Value
            inbooth.Text = Grid1.CurrentRow.Cells(6).Value
            inmachno.Text = Grid1.CurrentRow.Cells(7).Value
            inmach.Text = Grid1.CurrentRow.Cells(8).Value
            giftno.Text = Grid1.CurrentRow.Cells(9).Value
            gift.Text = Grid1.CurrentRow.Cells(10).Value
            qty.Text = Grid1.CurrentRow.Cells(11).Value
            id.Text = Grid1.CurrentRow.Cells(12).Value
            vtime.Text = Grid1.CurrentRow.Cells(13).Value
        End If
    End Sub
    Private Sub adjust_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Insert acts as a shortcut for Button1 only while GroupBox1 is disabled, meaning no entry
        ' is in progress.
        If GroupBox1.Enabled = True Then

        Else
            Select Case e.KeyCode

                Case Keys.Insert
                    Button1.PerformClick()
            End Select
        End If
    End Sub

    Private Sub adjust_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Builds "hh:mm:ss" from the clock. Str puts a leading space before a positive number,
        ' Trim removes it, and Right with a "00" prefix pads to two digits: hour 9 gives "009",
        ' and Right keeps "09". LogDay below uses the same padding to build year-month-day with
        ' dashes.
        LogTime = Strings.Right("00" & Strings.Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Strings.Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Strings.Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Strings.Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Strings.Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Strings.Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        ' A failed connection closes the form at once, because every later step needs the
        ' database.
        Try
            Conn = New odbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try

        SQL = "Select * from logstore where brano='" & userlogin.Branch_NO & "'"
        ConnCom = New odbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        ' The branch must have a logstore row; without it Workmon stays unset and the form stops
        ' loading here.
        If rs.Read Then
            Workmon = Strings.Trim(Str(Year(rs("workmon")))) & "/" & Strings.Right("00" & Strings.Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Strings.Trim(Str(Year(rs("tickmon")))) & "/" & Strings.Right("00" & Strings.Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        rs.Close()
        ' Lists only the current day's adjustments for this branch, newest vtime first, matching
        ' Button6's habit of inserting new rows at the top.
        SQL = "Select * from adjust where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "' order by date,vtime desc "
        ConnCom = New odbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            ' LogDay is reused to format each row's date, so after this loop it holds the last
            ' row's date instead of today. Button1 and Button4 rebuild it before using it.
            LogDay = Strings.Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Strings.Trim(Str(Month(rs("date")))), 2) & "-" & Strings.Right("00" & Strings.Trim(Str(Microsoft.VisualBasic.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("outlocal"), rs("outbooth"), rs("outmachno"), rs("outmach"), rs("inlocal"), rs("inbooth"), rs("inmachno"), rs("inmach"), rs("giftno"), rs("gift"), rs("qty"), rs("id"), rs("vtime"))
        Loop
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        ' With language setting "C", the form caption, top-level labels and buttons are converted
        ' to Simplified Chinese. Container controls and the grid are passed to exChangSimpLe, and
        ' the column headers are converted separately below.
        If userlogin.Lang_X = "C" Then
            Dim i As Integer = 0
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, &H804)
            ' The For Each variable is not used. The counter i walks Me.Controls by index in step
            ' with the loop, so i stays within range.
            For Each c In Me.Controls
                If TypeOf Me.Controls(i) Is Label Then
                    Me.Controls(i).Text = StrConv(Me.Controls(i).Text, VbStrConv.SimplifiedChinese, &H804)
                End If
                If TypeOf Me.Controls(i) Is Button Then
                    Me.Controls(i).Text = StrConv(Me.Controls(i).Text, VbStrConv.SimplifiedChinese, &H804)
                End If
                If TypeOf Me.Controls(i) Is GroupBox Then
                    exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is Panel Then
                    exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is MenuStrip Then
                    exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is DataGridView Then
                    exChangSimpLe(Me.Controls(i))
                End If
                i = i + 1
            Next
            For i = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(i).HeaderText = StrConv(Grid1.Columns(i).HeaderText, VbStrConv.SimplifiedChinese, &H804)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Starts a new entry. It stamps the date, time and user and clears every item field. It also
    ''' enables only the entry group, which disables the grid and the Insert shortcut until Button6
    ''' succeeds or Button7 cancels.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        LogTime = Strings.Right("00" & Strings.Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Strings.Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Strings.Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Strings.Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Strings.Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Strings.Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        vtime.Text = LogDay & " " & LogTime
        edate.Text = LogDay
        id.Text = userlogin.Branch_User
        outmachno.Text = ""
        outmach.Text = ""
        outlocal.Text = ""
        inlocal.Text = ""
        outbooth.Text = ""
        inmachno.Text = ""
        inmach.Text = ""
        inbooth.Text = ""
        giftno.Text = ""
        gift.Text = ""
        qty.Text = ""
        ' reqty holds the quantity available at the source. Setting it to 0 makes Button6 reject
        ' any quantity until a gift lookup fills it.
        reqty.Text = 0
        NewRow = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        Grid1.Enabled = False
        outlocal.Enabled = True
        outlocal.Focus()
    End Sub

    ''' <summary>
    ''' Cancels the entry. It clears the fields, gives control back to the grid and reloads the
    ''' fields from the selected row.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        outmachno.Text = ""
        outmach.Text = ""
        outlocal.Text = ""
        inlocal.Text = ""
        outbooth.Text = ""
        inmachno.Text = ""
        inmach.Text = ""
        inbooth.Text = ""
        giftno.Text = ""
        gift.Text = ""
        qty.Text = ""
        reqty.Text = 0
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        ShowData()
    End Sub

    ''' <summary>
    ''' Refreshes both booth fields from the source and destination codes, so a P side always
    ''' carries the user's booth before the gift lookup runs.
    ''' </summary>
    Private Sub giftno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles giftno.Click
        If outlocal.Text = "P" Then
            outbooth.Text = userlogin.Booth_No
        Else
            outbooth.Text = ""
        End If
        If inlocal.Text = "P" Then
            inbooth.Text = userlogin.Booth_No
        Else
            inbooth.Text = ""
        End If
    End Sub

    Private Sub giftno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles giftno.KeyPress
        Dim kc As String
        Dim pv() As Object = Nothing
        ' Enter looks up the gift at the source: vmachine by machine number for M, or fgift by
        ' booth for P. Any other source code ends the lookup. The found row supplies the gift
        ' name, the available quantity (talking, shown in reqty), and Unpri, plus Untick for a P
        ' source. No matching row shows an error and leaves qty unfocused.
        If Asc(e.KeyChar) = 13 Then
            If Conn.State = ConnectionState.Open Then Exit Sub
            kc = outlocal.Text
            Select Case kc
                Case "M"
                    SQL = "Select * from vmachine where giftno=? and logbrano='" & userlogin.Branch_NO & "' and machno=?"
                    pv = New Object() {giftno.Text, outmachno.Text}
                Case "P"
                    SQL = "Select * from fgift where giftno=? and logbrano='" & userlogin.Branch_NO & "' and booth=?"
                    pv = New Object() {giftno.Text, outbooth.Text}
                Case Else
                    Exit Sub
            End Select
            Conn = New odbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = SqlCmd(SQL, pv)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                gift.Text = rs("gift")
                reqty.Text = rs("talking")
                If outlocal.Text = "P" Then
                    Untick = rs("untick")
                Else
                    Untick = 0
                End If
                Unpri = rs("unpri")
            Else
                rs.Close()
                Conn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            qty.Text = ""
            qty.Focus()
        End If
        ' Lowercase letters are turned into uppercase by subtracting 32 from the code: "a" (97)
        ' becomes "A" (65). Enter has already been handled above, so it passes through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub


    Private Sub qty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qty.KeyPress
        ' Enter submits the entry through Button6. Then, like any key other than a digit or
        ' backspace (8), it is cleared so it never reaches the text box.
        If Asc(e.KeyChar) = 13 Then
            Button6.PerformClick()
        End If
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then

        Else
            e.KeyChar = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Saves one transfer. First it runs its checks in order: both location codes set, quantity
    ''' above 0 and not above reqty, entry date valid and inside Workmon, machine fields filled for
    ''' each M side, gift filled. Each failed check returns before any connection opens. Then it
    ''' adds to the destination, takes from the source and logs an adjust row, all in one
    ''' transaction.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim gno As String
        If inlocal.Text = "" Or outlocal.Text = "" Then Exit Sub
        If Val(qty.Text) <= 0 Then Exit Sub
        If Val(qty.Text) > Val(reqty.Text) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgstocklow"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If Not IsDate(edate.Text) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgdateerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' The entry date is formatted like Workmon, as a year, "/" and a two-digit month; month 3
        ' becomes "03". Any other month is refused.
        If Workmon <> Strings.Trim(Str(Year(edate.Text))) & "/" & Strings.Right("00" & Strings.Trim(Str(Month(edate.Text))), 2) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If inlocal.Text = "M" Then
            If inmach.Text = "" Or inmachno.Text = "" Then
                MsgBox("機台資料有誤", , "Error")
                Exit Sub
            End If
        End If

        If outlocal.Text = "M" Then
            If outmach.Text = "" Or outmachno.Text = "" Then
                MsgBox("機台資料有誤", , "Error")
                Exit Sub
            End If
        End If

        If Strings.Trim(gift.Text) = "" Or Strings.Trim(giftno.Text) = "" Then Exit Sub

        Conn = New odbcConnection(VNGiftStr)
        Conn.Open()
        ' Every command below goes through SqlCmd, which attaches this transaction. An exception
        ' in any step rolls back all stock changes together with the adjust row.
        Trans = Conn.BeginTransaction()
        Try

        Select Case inlocal.Text
            Case "M"


                SQL = "select * from vmachine where machno =? and giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = SqlCmd(SQL, inmachno.Text, giftno.Text)
                rs = ConnCom.ExecuteReader
                ' An existing machine row for this gift gets adjin, stock and talking raised by
                ' the quantity. Otherwise a new row starts with the quantity in all three, using
                ' Unpri and the mKindno from the inmachno lookup. In both statements the machine
                ' number marker comes before the gift number marker, so the one SqlCmd call below
                ' binds either statement correctly.
                If rs.Read Then
                    SQL = "update vmachine set adjin=adjin+'" & Val(qty.Text) & "',stock=stock+'" & Val(qty.Text) & "',talking=talking+'" & Val(qty.Text) & "' where machno =? and giftno=? and logbrano='" & userlogin.Branch_NO & "';"
                    gno = giftno.Text
                Else
                    SQL = "insert into vmachine (logbrano,machno,machine,giftno,gift,unpri,adjin,stock,talking,kindno) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(inmach.Text) & "',?,'" & tTransfer(gift.Text) & "','" & Unpri & "','" & Val(qty.Text) & "','" & Val(qty.Text) & "','" & Val(qty.Text) & "','" & mKindno & "')"
                    gno = giftno.Text & " "
                End If
                ' Each reader is closed before the next command runs on the same connection.
                rs.Close()

                ConnCom = SqlCmd(SQL, inmachno.Text, gno)
                ConnCom.ExecuteNonQuery()
            Case "P"

                SQL = "select * from fgift where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = SqlCmd(SQL, inbooth.Text, giftno.Text)
                rs = ConnCom.ExecuteReader
                ' Fstock keeps the booth's fstock before the change, so a daylist row created
                ' below can record it as prestk.
                If rs.Read Then
                    Fstock = rs("fstock")
                    SQL = "update fgift set adjin=adjin+'" & Val(qty.Text) & "',stock=stock+'" & Val(qty.Text) & "',talking=talking+'" & Val(qty.Text) & "' where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "';"
                    gno = giftno.Text
                Else
                    Fstock = 0
                    SQL = "insert into fgift(logbrano,booth,giftno,gift,unpri,untick,adjin,stock,talking) values ('" & userlogin.Branch_NO & "',?,?,'" & tTransfer(gift.Text) & "','" & Unpri & "','" & Untick & "','" & Val(qty.Text) & "','" & Val(qty.Text) & "','" & Val(qty.Text) & "')"
                    gno = giftno.Text & " "
                End If
                rs.Close()

                ConnCom = SqlCmd(SQL, inbooth.Text, gno)
                ConnCom.ExecuteNonQuery()

                SQL = "select * from daylist where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = SqlCmd(SQL, inbooth.Text, giftno.Text)
                rs = ConnCom.ExecuteReader
                ' daylist is updated the same way as fgift when a row exists. A new row takes
                ' prestk from Fstock and sets stock and talking to quantity plus Fstock: Fstock 10
                ' and quantity 4 give 10, 4, 14 and 14.
                If rs.Read Then
                    SQL = "update daylist set adjin=adjin+'" & Val(qty.Text) & "',stock=stock+'" & Val(qty.Text) & "',talking=talking+'" & Val(qty.Text) & "' where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "';"
                Else

                    SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,adjin,stock,talking) values ('" & userlogin.Branch_NO & "',?,?,'" & tTransfer(gift.Text) & "','" & Untick & "'," & "'" & Unpri & "','" & Fstock & "','" & Val(qty.Text) & "','" & Val(qty.Text) + Fstock & "','" & Val(qty.Text) + Fstock & "');"
                End If
                rs.Close()

                ConnCom = SqlCmd(SQL, inbooth.Text, giftno.Text)
                ConnCom.ExecuteNonQuery()

            Case "D"

                ' Destination D only updates mgift. With no matching row the update changes
                ' nothing and raises no error.
                SQL = "update mgift set stock=stock+'" & Val(qty.Text) & "',talking=talking+'" & Val(qty.Text) & "',adjin=adjin+'" & Val(qty.Text) & "' where giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = SqlCmd(SQL, giftno.Text)
                ConnCom.ExecuteNonQuery()


        End Select

        ' The source side lowers stock and talking and raises adjout. Source M changes an existing
        ' vmachine row only and never inserts one.
        Select Case outlocal.Text
            Case "M"
                SQL = "update vmachine set adjout=adjout+'" & Val(qty.Text) & "',stock=stock-'" & Val(qty.Text) & "',talking=talking-'" & Val(qty.Text) & "' where machno =? and giftno=? and logbrano='" & userlogin.Branch_NO & "';"
                ConnCom = SqlCmd(SQL, outmachno.Text, giftno.Text)
                ConnCom.ExecuteNonQuery()
            Case "P"

                SQL = "select * from fgift where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = SqlCmd(SQL, outbooth.Text, giftno.Text)
                rs = ConnCom.ExecuteReader
                ' For source P, fgift is changed only when the booth already holds the gift, and
                ' Fstock is read again here, replacing any value from the destination step.
                If rs.Read Then
                    Fstock = rs("fstock")
                    SQL = "update fgift set adjout=adjout+'" & Val(qty.Text) & "',stock=stock-'" & Val(qty.Text) & "',talking=talking-'" & Val(qty.Text) & "' where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "';"
                    ConnCom = SqlCmd(SQL, outbooth.Text, giftno.Text)
                    ConnCom.ExecuteNonQuery()
                Else
                    Fstock = 0
                End If
                rs.Close()

                SQL = "select * from daylist where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = SqlCmd(SQL, outbooth.Text, giftno.Text)
                rs = ConnCom.ExecuteReader
                If rs.Read Then
                    SQL = "update daylist set adjout=adjout+'" & Val(qty.Text) & "',stock=stock-'" & Val(qty.Text) & "',talking=talking-'" & Val(qty.Text) & "' where booth =? and giftno=? and logbrano='" & userlogin.Branch_NO & "';"

                Else

                    ' A new daylist row for a source booth records stock as Fstock minus the
                    ' quantity. Fstock 10 and quantity 4 give 6; without an fgift row Fstock is 0
                    ' and stock becomes -4.
                    SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,adjout,stock,talking) values ('" & userlogin.Branch_NO & "',?,?,'" & tTransfer(gift.Text) & "','" & Untick & "'," & "'" & Unpri & "','" & Fstock & "','" & Val(qty.Text) & "','" & Fstock - Val(qty.Text) & "','" & Fstock - Val(qty.Text) & "');"
                End If
                rs.Close()

                ConnCom = SqlCmd(SQL, outbooth.Text, giftno.Text)
                ConnCom.ExecuteNonQuery()
        End Select
        ' The nine markers take edate, outlocal, outbooth, outmachno, inlocal, inbooth, inmachno,
        ' giftno and vtime in that order. The machine names, gift name, quantity and user id are
        ' placed straight into the text through tTransfer.
        SQL = "insert into adjust (logbrano,date,outlocal,outbooth,outmachno,outmach,inlocal,inbooth,inmachno,inmach,giftno,gift,qty,id,vtime) values ('" & userlogin.Branch_NO & "',?,?,?,?,'" & tTransfer(outmach.Text) & "',?,?,?,'" & tTransfer(inmach.Text) & "',?,'" & tTransfer(gift.Text) & "','" & Val(qty.Text) & "','" & tTransfer(id.Text) & "',?)"
        ConnCom = SqlCmd(SQL, edate.Text, outlocal.Text, outbooth.Text, outmachno.Text, inlocal.Text, inbooth.Text, inmachno.Text, giftno.Text, vtime.Text)
        ConnCom.ExecuteNonQuery()
        Trans.Commit()
        ' Finally closes the connection again. Closing an already closed OdbcConnection has no
        ' effect.
        Conn.Close()
        Catch ex As Exception
            ' Exit Sub skips the grid update, so a failed save leaves the entry open for
            ' correction. Finally still runs first.
            Trans.Rollback()
            MsgBox(ex.Message, , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        Finally
            Trans = Nothing
            Conn.Close()
        End Try
        ' The saved row goes to the top of the grid to keep the newest-first order. Its cells
        ' follow ShowData's column order.
        Grid1.Rows.Insert(0, edate.Text, outlocal.Text, outbooth.Text, outmachno.Text, outmach.Text, inlocal.Text, inbooth.Text, inmachno.Text, inmach.Text, giftno.Text, gift.Text, Val(qty.Text), id.Text, vtime.Text)
        Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
    End Sub

    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    ''' <summary>
    ''' Reloads the grid from adjust. A blank answer lists the current day. Otherwise the text is
    ''' matched as a date prefix with LIKE, so a year and month typed as YYYY-MM lists every day of
    ''' that month. The busy check runs before the prompt, so nothing is asked while a lookup holds
    ''' the connection.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim value As String
        LogTime = Strings.Right("00" & Strings.Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Strings.Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Strings.Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Strings.Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Strings.Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Strings.Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        If Conn.State = ConnectionState.Open Then Exit Sub
        value = InputBox(GLang(userlogin.Area_Loca, "msgseekdate") + " YYYY-MM-DD", GLang(userlogin.Area_Loca, "msgseek"))
        Try
            Conn = New odbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        If Strings.Trim(value) = "" Then
            SQL = "Select * from adjust where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "' order by date desc "
            ConnCom = New odbcCommand(SQL, Conn)
        Else
            SQL = "Select * from adjust where date like ? and logbrano='" & userlogin.Branch_NO & "' order by date desc"
            ' The trailing "%" is added to the bound value, not to the SQL text, so the typed text
            ' stays a single parameter.
            ConnCom = SqlCmd(SQL, value & "%")
        End If
        rs = ConnCom.ExecuteReader
        Grid1.Rows.Clear()
        Do While rs.Read
            LogDay = Strings.Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Strings.Trim(Str(Month(rs("date")))), 2) & "-" & Strings.Right("00" & Strings.Trim(Str(Microsoft.VisualBasic.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("outlocal"), rs("outbooth"), rs("outmachno"), rs("outmach"), rs("inlocal"), rs("inbooth"), rs("inmachno"), rs("inmach"), rs("giftno"), rs("gift"), rs("qty"), rs("id"), rs("vtime"))
        Loop
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ShowData()
        End If
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' For a P source no machine is used, so clicking the machine number clears it, fills the
    ''' user's booth and sends focus on to the destination code.
    ''' </summary>
    Private Sub outmachno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles outmachno.Click

        If outlocal.Text = "P" Then
            outmachno.Text = ""
            outmach.Text = ""
            outbooth.Text = userlogin.Booth_No
            inlocal.Focus()
        Else
            outbooth.Text = ""
        End If
    End Sub
    Private Sub outmachno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles outmachno.KeyPress
        ' Enter fetches the machine name for the typed number from the machine table, then clears
        ' the destination code and moves focus to it. An unknown number shows an error and leaves
        ' focus here.
        If Asc(e.KeyChar) = 13 Then
            If outlocal.Text = "P" Then
                outbooth.Text = userlogin.Booth_No
            Else
                outbooth.Text = ""
            End If
            If Conn.State = ConnectionState.Open Then Exit Sub
            SQL = "Select * from machine where machno=? and logbrano='" & userlogin.Branch_NO & "'"
            Conn = New odbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = SqlCmd(SQL, outmachno.Text)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                outmach.Text = rs("machine")
            Else
                rs.Close()
                Conn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            inlocal.Text = ""
            inlocal.Focus()
        End If
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If


    End Sub

    Private Sub inmachno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles inmachno.KeyPress
        ' Besides the machine name, the lookup stores kindno in mKindno. Button6 needs it to
        ' insert a vmachine row when the destination machine does not yet hold the gift.
        If Asc(e.KeyChar) = 13 Then
            If Conn.State = ConnectionState.Open Then Exit Sub
            SQL = "Select * from machine where machno=? and logbrano='" & userlogin.Branch_NO & "'"
            Conn = New odbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = SqlCmd(SQL, inmachno.Text)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                inmach.Text = rs("machine")
                mKindno = rs("kindno")
            Else
                rs.Close()
                Conn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            giftno.Text = ""
            giftno.Focus()
        End If
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    ''' <summary>
    ''' Empty handlers from here on are attached to events but contain no statements.
    ''' </summary>
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Changing the source clears the gift fields and resets reqty to 0, so a gift lookup must run
    ''' again before Button6 accepts a quantity.
    ''' </summary>
    Private Sub outlocal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles outlocal.Click

        giftno.Text = ""
        gift.Text = ""
        qty.Text = ""
        reqty.Text = 0
    End Sub
    Private Sub outlocal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles outlocal.KeyPress
        Dim lc As String
        ' Enter routes focus by source code: M goes to the machine number, P fills the user's
        ' booth and skips to the destination code. Other text leaves focus here.
        If Asc(e.KeyChar) = 13 Then

            lc = outlocal.Text

            Select Case lc
                Case "M"
                    outbooth.Text = ""
                    outmachno.Focus()
                Case "P"
                    outmachno.Text = ""
                    outmach.Text = ""
                    outbooth.Text = userlogin.Booth_No
                    inlocal.Focus()
                Case Else

            End Select
        End If
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        ' After uppercasing, only M, P and backspace (8) reach the box, so the field can hold only
        ' those codes. Enter is also cleared here after its routing above.
        If e.KeyChar <> "M" And e.KeyChar <> "P" Then
            If Asc(e.KeyChar) <> 8 Then
                e.KeyChar = Nothing
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reapplies the P source defaults in case the user skipped them, then clears the gift fields
    ''' so the available quantity is looked up again for the new pair.
    ''' </summary>
    Private Sub inlocal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles inlocal.Click

        If outlocal.Text = "P" Then
            outmachno.Text = ""
            outmach.Text = ""
            outbooth.Text = userlogin.Booth_No
            inlocal.Focus()
        End If
        giftno.Text = ""
        gift.Text = ""
        qty.Text = ""
        reqty.Text = 0
    End Sub
    Private Sub inlocal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles inlocal.KeyPress
        Dim lc As String
        ' M moves to the destination machine number. P fills the user's booth, and D clears both
        ' machine and booth; each of these two then moves straight to the gift number.
        If Asc(e.KeyChar) = 13 Then
            lc = inlocal.Text
            Select Case lc
                Case "M"

                    inbooth.Text = ""
                    inmachno.Focus()
                Case "P"
                    inmachno.Text = ""
                    inmach.Text = ""
                    inbooth.Text = userlogin.Booth_No
                    giftno.Focus()
                Case "D"
                    inmachno.Text = ""
                    inmach.Text = ""
                    inbooth.Text = ""
                    giftno.Focus()
                Case Else


            End Select
        End If
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        ' The destination accepts M, P or D, plus backspace, after uppercasing; every other key is
        ' dropped.
        If e.KeyChar <> "M" And e.KeyChar <> "P" And e.KeyChar <> "D" Then

            If Asc(e.KeyChar) <> 8 Then
                e.KeyChar = Nothing
            End If

        End If

    End Sub


    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    End Sub

    Private Sub reqty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reqty.TextChanged

    End Sub

    Private Sub outlocal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outlocal.TextChanged

    End Sub

    Private Sub giftno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles giftno.TextChanged

    End Sub

    Private Sub inmachno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inmachno.TextChanged

    End Sub

    Private Sub inlocal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inlocal.TextChanged

    End Sub

    Private Sub outmachno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outmachno.TextChanged

    End Sub
End Class
