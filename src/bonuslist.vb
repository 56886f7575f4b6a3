' Lists hand-card ticket records from the WinGift database for a date range and lets a permitted
' user correct the machine code on an F6 row. Load fills the date boxes with today and opens the
' PCOIN connection. Button1 reads matching rows from both the handcard and rfhandcard tables into
' Grid1 and totals their addtick values into qty. Rows from rfhandcard get a trailing "*" on the
' member-number column. Double-clicking a cell opens TextBox1 over it, and Enter in that box uses
' the "*" marker to choose which table to update.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class bonuslist
	Dim RF_ST As Boolean
	Dim ViPIDSTR As String

	Dim DataChecksum As Double
	Dim SelKind As Integer
	Dim ResData As String
	Dim newViPIDSTR As String
	Dim newViPIDSTR2 As String
	Dim sReaderList As String
	Dim ReaderCount As Integer
	Dim sReaderGroup As String
	Dim RFcbReader As String
	Dim codeB As String
	Dim vbQUITE As Boolean
	Dim Result As MsgBoxResult
	Dim UserID As String
	Dim LogTime As String
	Dim LogDay As String
	Dim Mach_no As String
	Dim Mach_ser As String
	Dim Coin_NO As String
	Dim OpertorKind As String
	Dim SQL As String
	Dim rs, rs1, rs2 As OdbcDataReader
	' WinGift資料庫
	Dim WinGiftStr As String
	Dim WinConn As New OdbcConnection
	Dim WinConnCom As OdbcCommand
	Dim Winrs As OdbcDataReader
	' pCoin資料庫連線 
	Dim PCOINStr As String
	Dim PConn As New OdbcConnection
	Dim pConnCom As OdbcCommand
	Dim Pcrs As OdbcDataReader
	' VIPCard 資料庫連線
	Dim VIPCARDStr As String
	Dim VIPConn As New OdbcConnection
	Dim VIPConnCom As OdbcCommand
	Dim VIPrs As OdbcDataReader
	' MDB資料庫連線 
	Dim MDBStr As String
	Dim MDBConn As New OleDbConnection
	Dim MDBCom As OleDbCommand
	Dim Mrs As OleDbDataReader
	' MIS2000資料庫連線 
	Dim MISConn As New OdbcConnection
	Dim MISConnCom As OdbcCommand
	Dim MIsStr As String

	Dim RM As System.Resources.ResourceManager
	Dim CI As System.Globalization.CultureInfo

	Dim IsueLogDay As String
	Dim Foreign As Integer
	Dim Cgift As Integer
	Dim Cmsg As Integer
	Dim bYYMMDD As String
	Dim eYYMMDD As String
	Dim kindno As String
	Dim amount As Long
	Dim PTdata(100000, 20) As String
	Dim TotalLines As Integer = 0
	Dim Page As Integer = 0
	Dim Count As Integer = 0
	Dim Lines As Integer = 50
	Dim RowList As Integer
	''' <summary>
	''' Pads each time and date part to two digits: Str adds a leading space for positive numbers,
	''' so Trim removes it, and Right("00" &amp; "9", 2) gives "09". A time of 9:05:03 becomes
	''' "09:05:03".
	''' </summary>
	Private Sub bonuslist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' 記錄登入時間
		LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & _
		  Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & _
		  Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
		LogDay = Trim(Str(Year(Today))) & "-" & _
						 Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & _
						  Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

		VIPCARDStr = userlogin.VIPCard_Str
		WinGiftStr = userlogin.WinGift_Str
		PCOINStr = userlogin.PCOIN_Str
		MDBStr = userlogin.MDB_Str
		' 開啟已設定好的資料庫
		'  開啟Pcoin資料庫
		PConn = New OdbcConnection(PCOINStr)
		PConn.Open()
		byy.Text = Trim(Str(Year(Today)))
		bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
		bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

		eyy.Text = Trim(Str(Year(Today)))
		emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
		edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
		' Both bounds use the begin boxes here, which hold the same date as the end boxes at load.
		' " 24:00:00" is an upper bound that covers the whole day as a string.
		bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
		eYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 24:00:00"

	End Sub
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

		' Normalises user input before building the range. Val drops trailing non-digits from the
		' year, and a month typed as "3" becomes "03", so the bounds read like "2024-03-05
		' 00:00:00".
		byy.Text = Trim(Str(Val(byy.Text)))
		bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
		bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
		bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
		eyy.Text = Trim(Str(Val(eyy.Text)))
		emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
		edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
		eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
		' 開WinGift資料庫
		WinConn = New OdbcConnection(WinGiftStr)
		WinConn.Open()
		' The total restarts at zero on each query and is summed over both result sets below.
		qty.Text = 0
		' With no machine number only F6 rows are listed. With a machine number, every handkind
		' for that machine is listed.
		If machno.Text = "" Then
			SQL = "Select * from handcard " & _
			"where vtime between ? and ? and handkind='F6' " & _
			" order by vtime"
		Else
			SQL = "Select * from handcard " & _
			"where vtime between ? and ? and machno=? " & _
			"order by vtime"
		End If

		Grid1.Rows.Clear()
		WinConnCom = New OdbcCommand(SQL, WinConn)
		' ODBC binds the "?" markers by position, not by name, so parameters must be added in the
		' same order as the markers appear.
		WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
		WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
		If machno.Text <> "" Then WinConnCom.Parameters.AddWithValue("@machno", machno.Text)
		rs = WinConnCom.ExecuteReader()
		While rs.Read
			LogDay = Trim(Str(Year(rs("date")))) & "-" & _
							 Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & _
							  Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
			Grid1.Rows.Add(rs("vtime"), rs("handname"), rs("machno"), rs("machine"), rs("handkind"), rs("cardno"), rs("addtick"), rs("user"), rs("memberno"))
			qty.Text = Val(qty.Text) + rs("addtick")

		End While
		rs.Close()

		' 讀一次dategridview
		If machno.Text = "" Then
			' The same query is run against rfhandcard, so both tables are merged into one grid.
			SQL = "Select * from rfhandcard " & _
			"where vtime between ? and ? and handkind='F6'" & _
			" order by vtime"
		Else
			SQL = "Select * from rfhandcard " & _
			"where vtime between ? and ? and machno=? " & _
			"order by vtime"
		End If

		WinConnCom = New OdbcCommand(SQL, WinConn)
		WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
		WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
		If machno.Text <> "" Then WinConnCom.Parameters.AddWithValue("@machno", machno.Text)
		rs = WinConnCom.ExecuteReader()
		While rs.Read
			LogDay = Trim(Str(Year(rs("date")))) & "-" & _
							 Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & _
							  Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
			' The "*" suffix marks a row as coming from rfhandcard. TextBox1_KeyPress checks the
			' last character of column 8 to pick the table to update.
			Grid1.Rows.Add(rs("vtime"), rs("handname"), rs("machno"), rs("machine"), rs("handkind"), rs("cardno"), rs("addtick"), rs("user"), rs("memberno") & "*")
			qty.Text = Val(qty.Text) + rs("addtick")

		End While
		rs.Close()
		' 結束資料庫的連結
		WinConn.Close()
		' A nonzero row count converts to True. Sorting on column 0 (vtime) in descending order
		' puts the newest record first, and that row is then selected.
		If Grid1.Rows.Count Then Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)

		If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
		Grid1.Focus()


	End Sub
	Private Sub Grid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
		' 可以修改機台代碼
		Dim x As Integer
		Dim y As Integer
		Dim R As Rectangle

		' Editing depends on permission slot 18 of the logged-in user's level table.
		If userlogin.User_level(18) = 0 Then
			MsgBox("未開此權限", , "取消交易")
			Exit Sub
		End If

		If Grid1.Rows.Count = 0 Then Exit Sub

		' The editor opens only on the machine-number column (2) of an F6 row, and only while it
		' is not already showing.
		If Not TextBox1.Visible And Grid1.CurrentCell.ColumnIndex = 2 And Grid1.CurrentRow.Cells(4).Value = "F6" Then

			' The cell rectangle is relative to the grid, so the grid's Left and Top are added to
			' place TextBox1 in form coordinates over the cell.
			R = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
			x = R.Left + Grid1.Left
			R = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
			y = R.Top + Grid1.Top
			' The grid is disabled so the current cell cannot move while the edit box is open. The
			' update below relies on CurrentCell and CurrentRow still pointing at the edited row.
			Grid1.Enabled = False
			TextBox1.Visible = True
			TextBox1.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
			TextBox1.Top = y
			TextBox1.Left = x
			TextBox1.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
			TextBox1.Focus()
			Exit Sub
		End If


	End Sub
	Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
		Dim KeyAscii As Integer = Asc(e.KeyChar)
		'  enter 一定存在設定值
		If KeyAscii = 13 Then

			' Button1 closes WinConn after loading, so an open connection here makes Enter do
			' nothing. A fresh connection is opened for each commit.
			If WinConn.State = ConnectionState.Open Then Exit Sub
			WinConn = New OdbcConnection(WinGiftStr)
			WinConn.Open()
			Select Case Grid1.CurrentCell.ColumnIndex
				Case 2
					SQL = "select * from machine where machno=?"
					WinConnCom = New OdbcCommand(SQL, WinConn)
					WinConnCom.Parameters.AddWithValue("@machno", TextBox1.Text)
					rs = WinConnCom.ExecuteReader()

					' The typed code must exist in the machine table. Its machine name is copied
					' into column 3 and also written to the database.
					If rs.Read() Then
						Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value = rs("machine")
						If Microsoft.VisualBasic.Right(Grid1.CurrentRow.Cells(8).Value, 1) <> "*" Then
							' The update is matched on vtime alone, taken as the grid cell's
							' string value, so every row with that timestamp string is changed.
							SQL = "update handcard set machno=?" &
							",machine=?" &
						   " where vtime=?"

						Else
							SQL = "update rfhandcard set machno=?" &
							",machine=?" &
						   " where vtime=?"

						End If

						' The lookup reader is closed before the update command runs on the same
						' connection.
						rs.Close()
						WinConnCom = New OdbcCommand(SQL, WinConn)
						WinConnCom.Parameters.AddWithValue("@machno", TextBox1.Text)
						WinConnCom.Parameters.AddWithValue("@machine", Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value)
						WinConnCom.Parameters.AddWithValue("@vtime", CStr(Grid1.CurrentRow.Cells(0).Value))
						WinConnCom.ExecuteNonQuery()
						' The grid cell is changed only after ExecuteNonQuery returns, so a
						' failing update leaves the displayed code unchanged.
						Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
					Else
						' After an unknown code the steps below still run, so the editor closes
						' and nothing is written.
						MsgBox("代碼有誤", , "Error")
					End If
					rs.Close()

				Case 7
					Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(8).Value = _
					Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(6).Value) + Val(TextBox1.Text)
					If Microsoft.VisualBasic.Right(Grid1.CurrentRow.Cells(8).Value, 1) <> "*" Then
						SQL = "update handcard set addtick=?" & _
					   " where vtime=?"
					Else
						SQL = "update rfhandcard set addtick=?" & _
					   " where vtime=?"
					End If

					WinConnCom = New OdbcCommand(SQL, WinConn)
					WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(TextBox1.Text)))
					WinConnCom.Parameters.AddWithValue("@vtime", CStr(Grid1.CurrentRow.Cells(0).Value))
					WinConnCom.ExecuteNonQuery()
					Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
			End Select
			' Each path through the Enter branch ends here: the connection is closed, the edit box
			' is hidden and the grid is enabled again.
			WinConn.Close()
			TextBox1.Visible = False
			Grid1.Enabled = True
			Grid1.Focus()
		Else
			If Grid1.CurrentCell.ColumnIndex = 3 Or Grid1.CurrentCell.ColumnIndex = 5 Then
				If (KeyAscii >= Keys.D0 And KeyAscii <= Keys.D9) Or KeyAscii = Keys.Back Or KeyAscii = Keys.Delete Then Exit Sub
				e.KeyChar = ChrW(0)
			End If
		End If
	End Sub
	Private Sub TextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
		' Focus is pulled back while the box is visible, so the user cannot leave the edit box
		' except by pressing Enter.
		If TextBox1.Visible Then TextBox1.Focus()
	End Sub
	Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

	End Sub
	Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

	End Sub

	Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

	End Sub
End Class
