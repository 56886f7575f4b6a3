' Stand-in for the Godex label printer SDK class EZWeb.GodexPrinter (printbarcode's gift labels).
' Instead of a printer it prints each label the program sends, at 8 dots/mm, to a PNG file in
' $ALDERIX_LABELS (default /tmp/alderix/labels): the EZPL commands it is sent (^Q/^W label size,
' ^L start, BA Code 39 barcode, E end), and the TrueType text of ecTextOutR. The job's commands
' and texts are also written to <port>-<stamp>.txt beside the labels.
Namespace Global.EZWeb
    Public Class GodexPrinter
        ' Code 39: characters and their 9 elements (bar, space, ... bar), "1" = wide.
        Private Const Code39Chars As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%*"
        Private Shared ReadOnly Code39 As String() = ("000110100 100100001 001100001 101100000 000110001 100110000 001110000 000100101 100100100 001100100 " &
            "100001001 001001001 101001000 000011001 100011000 001011000 000001101 100001100 001001100 000011100 100000011 001000011 101000010 " &
            "000010011 100010010 001010010 000000111 100000110 001000110 000010110 110000001 011000001 111000000 010010001 110010000 011010000 " &
            "010000101 110000100 011000100 010101000 010100010 010001010 000101010 010010100").Split(" "c)
        Private folder As String, name As String, log As System.Text.StringBuilder
        Private widthMm As Integer = 60, lengthMm As Integer = 25, count As Integer
        Private label As System.Drawing.Bitmap, g As System.Drawing.Graphics

        ''' <summary>
        ''' Opens no port in this stub, unlike the SDK, which opens the printer connection; the port
        ''' text only names the label and log files, with characters other than letters, digits,
        ''' "_", "." and "-" turned to "_".
        ''' </summary>
        Public Sub openport(port As String)
            folder = If(System.Environment.GetEnvironmentVariable("ALDERIX_LABELS"), "/tmp/alderix/labels")
            System.IO.Directory.CreateDirectory(folder)
            name = System.Text.RegularExpressions.Regex.Replace(If(port, "port"), "[^\w.-]", "_") & "-" & Now.ToString("yyyyMMdd-HHmmss-fff")
            log = New System.Text.StringBuilder()
            count = 0
        End Sub

        Public Sub beginjob(length As Integer, darkness As Integer, speed As Integer, mode As Integer, gap As Integer, blackTop As Integer)
            sendcommand(String.Format("^Q{0},{1}{4}^H{2}{4}^S{3}{4}", length, gap, darkness, speed, vbCrLf))
        End Sub

        Public Sub sendcommand(command As String)
            log.Append(command)
            For Each line In command.Split({vbCr, vbLf}, System.StringSplitOptions.RemoveEmptyEntries)
                Dim f = line.Split(","c)
                If line.StartsWith("^Q") Then
                    lengthMm = CInt(Val(f(0).Substring(2)))
                ElseIf line.StartsWith("^W") Then
                    widthMm = CInt(Val(line.Substring(2)))
                ElseIf line = "^L" Then
                    label = New System.Drawing.Bitmap(widthMm * 8, lengthMm * 8)
                    g = System.Drawing.Graphics.FromImage(label)
                    g.Clear(System.Drawing.Color.White)
                ElseIf line.StartsWith("BA,") AndAlso f.Length >= 9 AndAlso g IsNot Nothing Then
                    DrawCode39(CInt(f(1)), CInt(f(2)), CInt(f(3)), CInt(f(4)), CInt(f(5)), String.Join(",", f, 8, f.Length - 8))
                ElseIf line = "E" AndAlso g IsNot Nothing Then
                    g.Dispose() : g = Nothing
                    count += 1
                    label.Save(System.IO.Path.Combine(folder, name & "-" & count & ".png"), System.Drawing.Imaging.ImageFormat.Png)
                    label.Dispose()
                End If
            Next
        End Sub

        Private Sub DrawCode39(x As Integer, y As Integer, narrow As Integer, wide As Integer, height As Integer, data As String)
            For Each c In "*" & data.ToUpper() & "*"
                Dim i = Code39Chars.IndexOf(c)
                If i < 0 Then Continue For
                For e = 0 To 8
                    Dim w = If(Code39(i)(e) = "1"c, wide, narrow)
                    If e Mod 2 = 0 Then g.FillRectangle(System.Drawing.Brushes.Black, x, y, w, height)
                    x += w
                Next
                x += narrow
            Next
        End Sub

        ' Text drawn as the SDK sends it: as a picture, height in dots, width the character width.
        Public Sub ecTextOutR(x As Integer, y As Integer, height As Integer, fontName As String, text As String, width As Integer, weight As Integer, rotation As Integer)
            log.AppendLine(String.Format("; ecTextOutR {0},{1},{2},{3},{4},{5},{6},{7}", x, y, height, fontName, text, width, weight, rotation))
            If g Is Nothing Then Exit Sub
            Using font As New System.Drawing.Font(fontName, height, If(weight >= 700, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular), System.Drawing.GraphicsUnit.Pixel)
                Dim size = g.MeasureString(text, font)
                Using picture As New System.Drawing.Bitmap(CInt(size.Width) + 1, CInt(size.Height) + 1), pg = System.Drawing.Graphics.FromImage(picture)
                    pg.DrawString(text, font, System.Drawing.Brushes.Black, 0, 0)
                    Dim state = g.Save()
                    g.TranslateTransform(x, y)
                    g.RotateTransform(-rotation)
                    g.DrawImage(picture, 0, 0, If(width > 0, CSng(picture.Width * width / height), picture.Width), picture.Height)
                    g.Restore(state)
                End Using
            End Using
        End Sub

        Public Sub endjob()
            System.IO.File.WriteAllText(System.IO.Path.Combine(folder, name & ".txt"), log.ToString())
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, unlike the SDK, which closes the printer port; labels are
        ''' already saved at each E and the log at endjob.
        ''' </summary>
        Public Sub closeport()
        End Sub
    End Class
End Namespace
