' Stand-in for Microsoft Excel automation, reached by CreateObject("excel.application") and
' CreateObject("excel.sheet") in the report screens' export buttons. It keeps the one workbook's
' cells and column formats that the screen writes and, once Visible is True (Excel shown to the
' user), saves them as an .xlsx file (ClosedXML) in <program folder>/report, or in the folder named
' by ALDERIX_REPORT_DIR, as <screen>-<yyyyMMdd-HHmmss>.xlsx, and opens it with xdg-open where
' there is one. The code never saves, so the file is written half a second after the last write
' while the message loop runs, and written again if more cells follow.
Imports ClosedXML.Excel

<System.Runtime.InteropServices.ProgId("excel.application")>
Public Class ExcelApplication
    ' Workbooks, ActiveWorkbook and Sheets(1) are this object: the one workbook and its one sheet.
    Private ReadOnly book As New XLWorkbook()
    Friend ReadOnly Sheet As IXLWorksheet = book.Worksheets.Add("Sheet1")
    Private ReadOnly screen As String = "export"
    Private WithEvents saveTimer As New System.Windows.Forms.Timer With {.Interval = 500}
    Private lastWrite As Date, file As String, shown As Boolean
    Public Property Selection As Object
    Public Property Saved As Boolean

    Public Sub New()
        For Each f In New System.Diagnostics.StackTrace().GetFrames()
            Dim t = f.GetMethod().DeclaringType
            If t IsNot Nothing AndAlso t.Assembly Is GetType(ExcelApplication).Assembly AndAlso t IsNot GetType(ExcelApplication) Then screen = t.Name : Exit For
        Next
    End Sub

    Public Property Visible As Boolean
        Get
            Return shown
        End Get
        Set(value As Boolean)
            shown = value
            If shown Then Changed()
        End Set
    End Property

    Public ReadOnly Property Workbooks As Object
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property ActiveWorkbook As Object
        Get
            Return Me
        End Get
    End Property

    Public Function Sheets(index As Object) As Object
        Return Me
    End Function

    Public Sub Add()
    End Sub

    Public Sub [Select]()
    End Sub

    Public Function Columns(letter As Object) As ExcelRange
        Return New ExcelRange(Me, Sheet.Column(CStr(letter)), Nothing)
    End Function

    Public Function Cells(row As Object, col As Object) As ExcelRange
        Return New ExcelRange(Me, Nothing, Sheet.Cell(CInt(row), CInt(col)))
    End Function

    Friend Sub Changed()
        lastWrite = Now
        saveTimer.Start()
    End Sub

    Private Sub saveTimer_Tick(sender As Object, e As System.EventArgs) Handles saveTimer.Tick
        If Not shown OrElse (Now - lastWrite).TotalMilliseconds < 400 Then Exit Sub
        saveTimer.Stop()
        Dim first = file Is Nothing
        If first Then
            Dim dir = If(System.Environment.GetEnvironmentVariable("ALDERIX_REPORT_DIR"), System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "report"))
            System.IO.Directory.CreateDirectory(dir)
            file = System.IO.Path.Combine(dir, screen & "-" & Now.ToString("yyyyMMdd-HHmmss") & ".xlsx")
        End If
        book.SaveAs(file)
        System.Console.Error.WriteLine("excel stand-in: saved " & file)
        If first Then
            Try
                System.Diagnostics.Process.Start("xdg-open", """" & file & """")
            Catch
            End Try
        End If
    End Sub
End Class

<System.Runtime.InteropServices.ProgId("excel.sheet")>
Public Class ExcelSheet
End Class

' A column (Columns("A")) or a cell (Cells(r, c)) of the stand-in's sheet.
Public Class ExcelRange
    Private ReadOnly app As ExcelApplication, column As IXLColumn, cell As IXLCell

    Friend Sub New(app As ExcelApplication, column As IXLColumn, cell As IXLCell)
        Me.app = app : Me.column = column : Me.cell = cell
    End Sub

    Public Sub [Select]()
        app.Selection = Me
    End Sub

    Public WriteOnly Property ColumnWidth As Object
        Set(value As Object)
            column.Width = CDbl(value)
        End Set
    End Property

    Public WriteOnly Property HorizontalAlignment As Object
        Set(value As Object)
            Select Case CInt(value)
                Case -4131 : column.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                Case -4152 : column.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                Case -4108 : column.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                Case Else : column.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.General
            End Select
        End Set
    End Property

    Public WriteOnly Property NumberFormatLocal As Object
        Set(value As Object)
            column.Style.NumberFormat.Format = CStr(value)
        End Set
    End Property

    ' Text columns ("@") keep what is written as text; elsewhere numbers, dates and numeric text
    ' become numbers and dates, as Excel takes them. Nothing and DBNull clear the cell.
    Public WriteOnly Property Value As Object
        Set(v As Object)
            Dim d As Double
            If v Is Nothing OrElse TypeOf v Is System.DBNull Then
                cell.Clear(XLClearOptions.Contents)
            ElseIf app.Sheet.Column(cell.Address.ColumnNumber).Style.NumberFormat.Format = "@" Then
                cell.SetValue(System.Convert.ToString(v))
                cell.Style.NumberFormat.Format = "@"
            ElseIf TypeOf v Is Date Then
                cell.SetValue(CDate(v))
            ElseIf TypeOf v Is Boolean Then
                cell.SetValue(CBool(v))
            ElseIf Double.TryParse(System.Convert.ToString(v), d) Then
                cell.SetValue(d)
            Else
                cell.SetValue(System.Convert.ToString(v))
            End If
            app.Changed()
        End Set
    End Property
End Class
