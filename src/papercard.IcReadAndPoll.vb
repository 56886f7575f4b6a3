' Drives a serial-attached IC card reader for the papercard form by sending comma-separated
' command strings through ICreader_DATA and reading its replies, where "NULL" and "ERROR" are
' sentinel answers checked after most calls. icWRJLData reads a status reply, waits while a flag
' in that reply is set, runs one caller-supplied command, waits again and can then run a further
' command sequence. Pollreader_Tick is a timer handler that repeatedly checks for an inserted
' card, hands control to IC_Start when one arrives, and closes the reader when a command gets
' "NULL". Each activation of the form puts focus back on paperno.
Imports System.Data.SqlClient
Imports EZWeb
Imports SrCardReader


Partial Public Class papercard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the command in outbyte under the mode in model; the modes J, I, R, D and F are handled.
    ''' If ReaderReady is false, "NULL" comes back at once without touching the port. The result is
    ''' Str: the reply to outbyte, "ERROR" after a failed command, or a sentinel from any status
    ''' poll. When CEject is 1, extra commands follow, and a sentinel from their polls replaces that
    ''' result.
    ''' </summary>
    Public Function icWRJLData(ByVal Reader_Port As IO.Ports.SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String
        Dim TempStr2 As String, Str As String
        If ReaderReady = False Then Return "NULL"
        ' The reply to "2,65" is read as a status string. A third character of "1" is treated as a
        ' card being present, and a fourth character of "1" is waited out further down.
        Str = ICreader_DATA(Reader_Port, "2," & 65)
        ' "NULL" is returned untouched, while "ERROR" first sends one recovery command and is then
        ' returned.
        If Str = "NULL" Then
            Return Str
        ElseIf Str = "ERROR" Then
            Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
            Return "ERROR"
        End If
        ' Without the third-character flag, J sends two commands and returns "NULL". I, R, D and F
        ' show a message asking the user to reinsert the card and return "ERROR". Any other model
        ' carries on.
        If Not Mid(Str, 3, 1) = "1" Then
            If model = "J" Then
                Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
                Str = "NULL"
                Return Str
            ElseIf model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                MsgBox("卡片意外退卡,請重插卡.", MsgBoxStyle.OkOnly, "機器無卡")
                Str = "ERROR"
                Return Str
            End If

        End If
        Str = ICreader_DATA(Reader_Port, "2," & 65)
        ' Polling repeats for as long as the fourth character is "1", with no count limit. Only a
        ' sentinel reply or a cleared flag leaves the loop, so a reply whose fourth character is
        ' "0" ends it at once.
        Do While Mid(Str, 4, 1) = "1"
            Str = ICreader_DATA(Reader_Port, "2," & 65)
            If Str = "NULL" Then
                Return Str
            ElseIf Str = "ERROR" Then
                Return Str
            End If
        Loop
        Select Case model
            Case "I"
                Str = ICreader_DATA(Reader_Port, outbyte)
                If Str = "NULL" Then
                    Return Str
                ElseIf Str = "ERROR" Then
                    ' After a failed command, a fixed sequence of three commands is sent and the
                    ' user is told to clean the reader. The method returns early only when the
                    ' last of those commands also answers "ERROR"; otherwise it falls through to
                    ' the wait below with Str set to "ERROR".
                    icWRJLData = "ERROR"
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    Str = ICreader_DATA(Reader_Port, "2," & 74)
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Str = "ERROR" Then
                        Return Str
                    End If
                    Str = "ERROR"
                Else
                    icWRJLData = "OK"
                End If
            Case "R"
                Str = ICreader_DATA(Reader_Port, outbyte)
                If Str = "NULL" Then
                    Return Str
                ElseIf Str = "ERROR" Then
                    icWRJLData = "ERROR"
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    Str = ICreader_DATA(Reader_Port, "2," & 74)
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Str = "ERROR" Then
                        Return Str
                    End If
                    Str = "ERROR"
                Else
                    icWRJLData = Str
                End If
            Case "D"
                Str = ICreader_DATA(Reader_Port, outbyte)
                If Str = "NULL" Then
                    Return Str
                ElseIf Str = "ERROR" Then
                    icWRJLData = "ERROR"
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    Str = ICreader_DATA(Reader_Port, "2," & 74)
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Str = "ERROR" Then
                        Return Str
                    End If
                    Str = "ERROR"
                Else
                    icWRJLData = "OK"
                End If
            Case "F"
                Str = ICreader_DATA(Reader_Port, outbyte)
                If Str = "NULL" Then
                    Return Str
                ElseIf Str = "ERROR" Then
                    icWRJLData = "ERROR"
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    Str = ICreader_DATA(Reader_Port, "2," & 74)
                    Str = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Str = "ERROR" Then
                        Return Str
                    End If
                    Str = "ERROR"
                Else
                    icWRJLData = Str
                End If
        End Select

        ' After the command, the code waits again until the fourth status character is no longer
        ' "1". The steps below therefore start only once the reader stops reporting that flag.
        TempStr2 = ICreader_DATA(Reader_Port, "2," & 65)
        Do While Mid(TempStr2, 4, 1) = "1"
            TempStr2 = ICreader_DATA(Reader_Port, "2," & 65)
            If TempStr2 = "NULL" Then
                Return TempStr2
            ElseIf TempStr2 = "ERROR" Then
                Return TempStr2
            End If
        Loop

        ' When CEject is 1, two four-part commands and a "2,74" are sent, then the status is
        ' polled and the flag waited out. The "2,74" and the wait then run once more. Any other
        ' CEject value skips this block.
        If CEject = 1 Then
            TempStr2 = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
            TempStr2 = ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
            TempStr2 = ICreader_DATA(Reader_Port, "2," & 74)
            TempStr2 = ICreader_DATA(Reader_Port, "2," & 65)
            If TempStr2 = "NULL" Then
                Return TempStr2
            ElseIf TempStr2 = "ERROR" Then
                Return TempStr2
            End If
            Do While Mid(TempStr2, 4, 1) = "1"
                TempStr2 = ICreader_DATA(Reader_Port, "2," & 65)
                If TempStr2 = "NULL" Then
                    Return TempStr2
                ElseIf TempStr2 = "ERROR" Then
                    Return TempStr2
                End If
            Loop
            TempStr2 = ICreader_DATA(Reader_Port, "2," & 74)
            TempStr2 = ICreader_DATA(Reader_Port, "2," & 65)
            If TempStr2 = "NULL" Then
                Return TempStr2
            ElseIf TempStr2 = "ERROR" Then
                Return TempStr2
            End If
            Do While Mid(TempStr2, 4, 1) = "1"
                TempStr2 = ICreader_DATA(Reader_Port, "2," & 65)
                If TempStr2 = "NULL" Then
                    Return TempStr2
                ElseIf TempStr2 = "ERROR" Then
                    Return TempStr2
                End If
            Loop
        End If

        ' Str here holds one of three values: the outbyte reply, "ERROR" after a failed command
        ' whose recovery did not end in "ERROR", or, for an unhandled model, the last status reply
        ' from the first wait.
        Return Str
    End Function
    ''' <summary>
    ''' Acts only while VIP_ST is true. A pressed stop turns the timer off, hides InsrtMSG and
    ''' closes the reader. If the reader still is not ready after IcOpenReader, nothing else
    ''' happens, and the timer, still enabled, retries on the next tick.
    ''' </summary>
    Private Sub Pollreader_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            If PressSTOP = True Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                IcCloseReader()
                Return
            End If
            If ReaderReady = False Then
                IcOpenReader()
            End If
            If ReaderReady Then
                ' A detected card ends polling: the timer stops, the prompt hides, the RF poller
                ' is stopped when RF_ST is set, and IC_Start takes over.
                If IcCardIn() Then
                    Pollreader.Enabled = False
                    InsrtMSG.Visible = False
                    If RF_ST = True Then
                        _cardPolling.StopPolling()
                    End If
                    IC_Start()
                    Return
                Else
                    ' The timer stays off while the three commands below are sent. It is turned
                    ' back on, with the prompt shown, only when the last command answers with
                    ' something other than "NULL". A "NULL" from any of them closes the reader and
                    ' leaves polling off.
                    Pollreader.Enabled = False
                End If
                If ICreader_DATA(Reader, "4," & 69 & "," & 71 & "," & 70) = "NULL" Then
                    Pollreader.Enabled = False
                    IcCloseReader()
                    InsrtMSG.Visible = False
                    Return
                End If
                If ICreader_DATA(Reader, "4," & 69 & "," & 82 & "," & 70) = "NULL" Then
                    Pollreader.Enabled = False
                    IcCloseReader()
                    InsrtMSG.Visible = False
                    Return
                End If
                If ICreader_DATA(Reader, "4," & 69 & "," & 71 & "," & 79) = "NULL" Then
                    Pollreader.Enabled = False
                    IcCloseReader()
                    InsrtMSG.Visible = False
                    Return
                Else
                    Pollreader.Enabled = True
                    InsrtMSG.Visible = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on every activation of the form, so switching back to it returns the cursor to paperno.
    ''' </summary>
    Private Sub papercard_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        paperno.Focus()
    End Sub
End Class
