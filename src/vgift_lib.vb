''' <summary>
''' Gathers shared helpers for the program: machine identifiers read through the Win32 GetSystemInfo
''' call and WMI, removal or doubling of quote, slash and comma characters in text, Simplified
''' Chinese conversion of form captions, a regex-checked JSON lookup run by the script control,
''' shell command capture, month length and an ID checksum. The module keeps no fields, so nothing
''' is shared between calls; each member works only on its arguments and the objects passed in. The
''' ODBC helpers form a pair: AddArgs fills a command's positional parameters, then ExecLookup runs
''' it and closes the connection if the query throws. SetGiftImage swaps the picture in a PictureBox
''' and releases the previous one.
''' </summary>
Module vgift_lib

    '取硬碟序號
    '如果硬碟不止一個，請適當改變PHYSICALDRIVE后邊的值（DrvIdx從0開始）

    '取CPU序號

    Declare Sub GetSystemInfo Lib "kernel32" (ByRef lpSystemInfo As SYSTEM_INFO)

    ''' <summary>
    ''' GetSystemInfo fills this structure by memory layout, so the fields must keep this order and
    ''' these sizes; the IntPtr fields follow the pointer width of the running process.
    ''' </summary>
    Public Structure SYSTEM_INFO
        Public dwOemID As OEM_ID '保留 
        ' dwOemID shares its four bytes with wProcessorArchitecture and wReserved, as in the Windows union.
        <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Explicit)> Public Structure OEM_ID
            <Runtime.InteropServices.FieldOffset(0)> Public dwOemID As Integer '保留 
            <Runtime.InteropServices.FieldOffset(0)> Public wProcessorArchitecture As Short '系統可運行于的處理器架構 
            <Runtime.InteropServices.FieldOffset(2)> Public wReserved As Short '保留 
        End Structure
        Public dwPageSize As Integer '頁面大小和由Windows 管理的內存分配（一般是4Kb） 
        Public lpMinimumApplicationAddress As IntPtr '指向最低內存地址的一個指針 
        Public lpMaximumApplicationAddress As IntPtr '指向最高內存地址的一個指針 
        Public dwActiveProcessorMask As IntPtr '一個表示系統中處理器的位掩碼 
        Public dwNumberOrfProcessors As Integer '當前系統中處理器的數量 
        Public dwProcessorType As Integer 'Obsolete CPU 類型 
        Public dwAllocationGranularity As Integer '為虛擬內存分配所用到的起始地址 
        Public wProcessLevel As Short '系統指標 
        Public wProcessorRevision As Short '處理器版本 
    End Structure
    Function GetCPUCode() As String
        Dim sinfo As SYSTEM_INFO
        GetSystemInfo(sinfo)
        ' The Integer is turned into the returned String by implicit conversion, so the result is
        ' the processor type number as text.
        Return sinfo.dwProcessorType
    End Function
    Private Function GetHardDriveCode(ByVal DrvIdx As Byte) As String
        Dim objWMIService As Object = GetObject("winmgmts:")
        Dim classObj As String = "Win32_PhysicalMedia"
        ' For DrvIdx 0 the path is Win32_PhysicalMedia.Tag="\\\\.\\PHYSICALDRIVE0"; the
        ' backslashes are doubled because WMI object paths escape them inside quoted key values.
        Dim instance As String = classObj & ".Tag=""\\\\.\\PHYSICALDRIVE" & DrvIdx & """"
        ' Indexing the instance collection by its full object path selects one drive; a path with
        ' no match makes this late-bound call throw.
        Return objWMIService.InstancesOf(classObj)(instance).SerialNumber.ToString.Trim
    End Function
    Private Function GetMotherBoardCode() As String
        Dim objWMIService As Object = GetObject("winmgmts:")
        Dim classObj As String = "Win32_BaseBoard"
        Dim instance As String = classObj & ".Tag=""Base Board"""
        Return objWMIService.InstancesOf(classObj)(instance).SerialNumber.ToString.Trim
    End Function
    Public Function e_char(ByVal c As String)
        ' Trims the text, then keeps every character except double quote, forward slash, comma,
        ' apostrophe and backslash, so "a,b'c" becomes "abc".
        c = Trim(c)
        Dim ii As Integer
        Dim rc As String = ""
        For ii = 1 To Len(c)
            If Mid(c, ii, 1) <> """" And Mid(c, ii, 1) <> "/" And Mid(c, ii, 1) <> "," And Mid(c, ii, 1) <> "'" And Mid(c, ii, 1) <> "\" Then
                rc = rc & Mid(c, ii, 1)
            End If
        Next

        Return rc
    End Function

    Function exChangSimpLe(ByVal px As Windows.Forms.Control) As Integer
        ' i runs alongside the For Each so each child can be read by index; both advance once per
        ' child and stay in step.
        Dim i As Integer = 0
        px.Text = StrConv(px.Text, VbStrConv.SimplifiedChinese, 2052) '簡體字節轉換 中文
        For Each uitem In px.Controls
            If TypeOf px.Controls(i) Is Windows.Forms.Label Then
                px.Controls(i).Text = StrConv(px.Controls(i).Text, VbStrConv.SimplifiedChinese, 2052) '簡體字節轉換 中文
            End If
            If TypeOf px.Controls(i) Is Windows.Forms.Button Then
                px.Controls(i).Text = StrConv(px.Controls(i).Text, VbStrConv.SimplifiedChinese, 2052) '簡體字節轉換 中文
            End If
            If TypeOf px.Controls(i) Is Windows.Forms.GroupBox Then
                ' Only one nesting level is reached: subexChangSimpLe converts a container's own
                ' Label and Button children but does not descend into further containers.
                subexChangSimpLe(px.Controls(i))
            End If
            If TypeOf px.Controls(i) Is Windows.Forms.Panel Then
                subexChangSimpLe(px.Controls(i))
            End If
            i = i + 1
        Next
        Return 0
    End Function
    Function subexChangSimpLe(ByVal px As Windows.Forms.Control) As Integer
        Dim i As Integer = 0
        px.Text = StrConv(px.Text, VbStrConv.SimplifiedChinese, 2052) '簡體字節轉換 中文
        For Each uitem In px.Controls
            If TypeOf px.Controls(i) Is Windows.Forms.Label Then
                px.Controls(i).Text = StrConv(px.Controls(i).Text, VbStrConv.SimplifiedChinese, 2052) '簡體字節轉換 中文
            End If
            If TypeOf px.Controls(i) Is Windows.Forms.Button Then
                px.Controls(i).Text = StrConv(px.Controls(i).Text, VbStrConv.SimplifiedChinese, 2052) '簡體字節轉換 中文
            End If

            i = i + 1
        Next
        Return 0
    End Function

    Public Function Json(ByVal JSONPath As String, ByVal JSONString As String)
        On Error Resume Next
        Dim objControl As Object
        If JSONString = "" Then
            Json = ""
            Exit Function
        End If
        ' This and the next two replacements reduce valid JSON to structural characters only:
        ' escapes become "@", strings and literals become "]", and opening brackets after a start,
        ' colon or comma are removed.
        Dim jsonText As String = System.Text.RegularExpressions.Regex.Replace(JSONString, "\\(?:[""\\/bfnrt]|u[0-9a-fA-F]{4})", "@")
        jsonText = System.Text.RegularExpressions.Regex.Replace(jsonText, """[^""\\\n\r]*""|true|false|null|-?[0-9]+(?:\.[0-9]*)?(?:[eE][+\-]?[0-9]+)?", "]")
        jsonText = System.Text.RegularExpressions.Regex.Replace(jsonText, "(?:^|:|,)(?:\s*\[)+", "")
        ' Example: {"a":[1,2]} becomes {]:[],]]} and then {]],]]}, which passes; text with
        ' anything left outside brackets, colons, commas and whitespace returns "" without being
        ' evaluated.
        If Not System.Text.RegularExpressions.Regex.IsMatch(jsonText, "^[\],:{}\s]*\z") Then
            Json = ""
            Exit Function
        End If
        objControl = CreateObject("MSScriptControl.ScriptControl")
        objControl.Language = "JScript"
        ' The text is assigned to a JScript variable and JSONPath is appended as an expression on
        ' it, so a path such as a[0] returns 1 for the example above; with On Error Resume Next a
        ' failing Eval raises nothing to the caller.
        Json = objControl.Eval("JSON=" & JSONString & ";JSON." & JSONPath & ";")
        objControl = Nothing
    End Function
    Function runCmd(ByVal strCMD As String) As String
        With New Diagnostics.Process
            With .StartInfo
                .FileName = "cmd.exe"
                .Arguments = "/c " & strCMD
                .UseShellExecute = False
                .RedirectStandardInput = True
                .RedirectStandardOutput = True
                .RedirectStandardError = True
                .CreateNoWindow = True
            End With

            .Start()
            ' Standard error is drained in the background so the child cannot stall on a full
            ' error pipe while ReadToEnd waits on standard output; only the output text is
            ' returned.
            .BeginErrorReadLine()
            runCmd = .StandardOutput.ReadToEnd
            .Close()
        End With
    End Function
    Public Function Last_Date(ByVal b As Date) As Integer
        Dim r As Integer = 1
        ' Month minus one selects the case, so index 0 is January; every month falls in one of the
        ' three cases, so the starting value of 1 is always replaced.
        Select Case DateAndTime.Month(b) - 1
            Case 0, 2, 4, 6, 7, 9, 11
                r = 31
            Case 1
                r = 28
                ' February has 29 days in a leap year.
                If Date.IsLeapYear(DateAndTime.Year(b)) Then r = 29
            Case 3, 5, 8, 10
                r = 30
        End Select
        Return r
    End Function

    Function unFormatNum(ByVal c As String) As String
        '反格式化數字(即去掉千分位的逗號)
        c = Trim(c)
        Dim ii As Integer
        Dim rc As String = ""
        For ii = 1 To Len(c)
            ' Only commas are removed after trimming, so "1,234.50" becomes "1234.50".
            If Mid(c, ii, 1) <> "," Then
                rc = rc & Mid(c, ii, 1)
            End If
        Next
        Return rc
    End Function

    Public Function tTransfer(ByVal c As String)

        '轉換終端機傳上來的文字
        Dim ii As Integer
        Dim rc As String = ""
        For ii = 1 To Len(c)
            ' Each apostrophe or backslash is written twice and every other character copied, so
            ' O'Neil becomes O''Neil.
            Select Case Mid(c, ii, 1)
                Case "'"
                    rc = rc & Mid(c, ii, 1) & "'"
                Case "\"
                    rc = rc & Mid(c, ii, 1) & "\"
                Case Else
                    rc = rc & Mid(c, ii, 1)
            End Select
        Next


        Return rc
    End Function

    Public Function CheckID(ByVal b As String) As Integer
        '檢查身分証字號是否為真,真的話返回1,否則返回0
        If Len(Trim(b)) <> 10 Then Return 0

        Dim sAuthenticode As String
        ' After the length check this pads nothing; it just fixes the trimmed ten characters used
        ' below.
        sAuthenticode = Left(Trim(b) & Space(10), 10)
        Dim bb As Integer
        Dim ID_FIRST As Integer
        Dim cc As Integer
        Dim T1 As Integer
        Dim bbbbb As String
        Dim nn As String = ""

        For bb = 1 To 9
            If bb = 1 Then
                bbbbb = Mid(sAuthenticode, bb, 1)
                ' A first character matching no case leaves ID_FIRST at 0, which gives a
                ' nine-digit string whose missing tenth digit reads as 0 below.
                Select Case bbbbb
                    Case "A"
                        ID_FIRST = 10
                    Case "B"
                        ID_FIRST = 11
                    Case "C"
                        ID_FIRST = 12
                    Case "D"
                        ID_FIRST = 13
                    Case "E"
                        ID_FIRST = 14
                    Case "F"
                        ID_FIRST = 15
                    Case "G"
                        ID_FIRST = 16
                    Case "H"
                        ID_FIRST = 17
                    Case "I"
                        ID_FIRST = 34
                    Case "J"
                        ID_FIRST = 18
                    Case "K"
                        ID_FIRST = 19
                    Case "L"
                        ID_FIRST = 20
                    Case "M"
                        ID_FIRST = 21
                    Case "N"
                        ID_FIRST = 22
                    Case "O"
                        ID_FIRST = 35
                    Case "P"
                        ID_FIRST = 23
                    Case "Q"
                        ID_FIRST = 24
                    Case "R"
                        ID_FIRST = 25
                    Case "S"
                        ID_FIRST = 26
                    Case "T"
                        ID_FIRST = 27
                    Case "U"
                        ID_FIRST = 28
                    Case "V"
                        ID_FIRST = 29
                    Case "W"
                        ID_FIRST = 32
                    Case "X"
                        ID_FIRST = 30
                    Case "Y"
                        ID_FIRST = 31
                    Case "Z"
                        ID_FIRST = 33
                End Select
                ' The letter becomes two digits and characters two to nine are appended, giving
                ' ten digits in nn.
                nn = Trim(Str(ID_FIRST))
            Else
                nn = nn & Mid(sAuthenticode, bb, 1)
            End If
        Next
        cc = 0
        Dim LD_CHECK As Integer = 0
        For bb = 1 To 10
            If bb = 1 Then
                LD_CHECK = Val(Mid(nn, bb, 1))
            Else
                ' Weights run 1, 9, 8, 7, 6, 5, 4, 3, 2, 1; for A123456789, nn is 1012345678 and
                ' the weighted sum is 121.
                LD_CHECK = Val(Mid(nn, bb, 1)) * (11 - bb)
            End If
            cc = cc + LD_CHECK
        Next bb
        If Val(Right(Str(cc), 1)) = 0 Then
            T1 = 0
        Else
            ' The check digit is 10 minus the last digit of the sum, or 0 when that digit is 0;
            ' the sum 121 gives 9, which matches the final 9, so the function returns 1.
            T1 = 10 - Val(Right(Str(cc), 1))
        End If
        If T1 = Val(Right(sAuthenticode, 1)) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ' ODBC binds the "?" marks by position, so the values go in the order of the marks in the SQL.
    ' Each is sent as the text it gave when joined into SQL, and Nothing becomes "".
    Public Sub AddArgs(ByVal cmd As Odbc.OdbcCommand, ByVal ParamArray Args() As Object)
        For Each Arg As Object In Args
            cmd.Parameters.AddWithValue("?", "" & Arg)
        Next
    End Sub

    ' Runs a lookup and closes its connection when the query fails, so later scans are not dropped
    ' as busy by the open-connection check.
    Public Function ExecLookup(ByVal cmd As Odbc.OdbcCommand) As Odbc.OdbcDataReader
        Try
            Return cmd.ExecuteReader
        Catch
            cmd.Connection.Close()
            ' The original exception is rethrown after the close, so the caller still sees the
            ' query failure.
            Throw
        End Try
    End Function

    ' Shows a gift picture in box and disposes the one it replaces, so the bitmap and its file are
    ' let go at once.
    Public Sub SetGiftImage(ByVal box As PictureBox, ByVal img As Image)
        Dim oldImg As Image = box.Image
        box.Image = img
        ' The identity test avoids disposing the image that was just put in the box when the same
        ' one is set again.
        If oldImg IsNot Nothing AndAlso oldImg IsNot img Then oldImg.Dispose()
    End Sub
End Module
