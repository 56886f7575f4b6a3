' Runs one read or write exchange with a card reader on a serial port and reports the outcome as a
' string. The single method first checks the form's ReaderReady flag. It then sends
' comma-separated command strings through Pcoin_Data.ICreader_DATA and inspects single characters
' of each status reply. The steps run in a fixed order: check that the third status character is
' "1", poll until the fourth is no longer "1", send the caller's outbyte command for the given
' model, poll again, and optionally run an eject sequence. The literal replies "NULL" and "ERROR"
' end most steps early and are passed back to the caller.
Imports VB = Microsoft.VisualBasic
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports ALDERIX.cardj901.CardMateProtocol
Imports SrCardReader
Imports SrCardReader.CMD_Class
Imports System.Data.SqlClient
Imports QRCoder

Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For model, "I" and "D" report success as "OK", "R" and "F" return the reader's reply, and
    ''' "J" is handled only when the status check fails. CEject must equal exactly 1 for the closing
    ''' sequence to run, and outbyte is sent as given.
    ''' </summary>
    Public Function icWRJLData(ByVal Reader_Port As System.IO.Ports.SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String

        ' This returns before any serial traffic, so the caller gets the same "NULL" whether the
        ' reader is not ready or the reader itself answered "NULL".
        If ReaderReady = False Then
            Return "NULL"
        End If
        Dim Mseage As String
        Dim WriteMseage As String
        Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
        If Mseage = "NULL" Then Return Mseage
        ' After this follow-up command the caller gets the literal "ERROR".
        If Mseage = "ERROR" Then
            Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
            Return "ERROR"
        End If
        ' Mid returns an empty string for a reply shorter than three characters, so such a reply
        ' also takes this branch. For any model other than J, I, R, D or F, nothing happens here
        ' and the method continues.
        If Not Mid(Mseage, 3, 1) = "1" Then
            If model = "J" Then
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
                Mseage = "NULL"
                Return Mseage
            ElseIf model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                MsgBox("卡片意外退卡,請重插卡.", vbOKOnly, "機器無卡")
                Mseage = "ERROR"
                Return Mseage
            End If

        End If
        ' The status is queried afresh instead of reusing the first reply. Polling has no count
        ' limit and stops only when the fourth character changes or NULL or ERROR arrives: a reply
        ' "xx10" keeps looping, while "xx00" moves on.
        Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
        If Mseage = "NULL" Or Mseage = "ERROR" Then Return Mseage
        While Mid(Mseage, 4, 1) = "1"
            Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
            If Mseage = "NULL" Then Return Mseage
            If Mseage = "ERROR" Then '讀卡失敗
                Return Mseage
            End If
        End While
        Select Case model
            Case "I"

                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)

                If Mseage = "NULL" Then Return Mseage
                If Mseage = "ERROR" Then '讀卡失敗
                    ' Assigning to the function name stores the result without returning. After
                    ' the recovery commands and message box, the method still runs the closing
                    ' poll and eject steps and ends with "ERROR", unless the last recovery reply
                    ' is itself "ERROR".
                    icWRJLData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)

                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    If Mseage = "ERROR" Then Return Mseage
                Else
                    icWRJLData = "OK"
                End If
            Case "R"
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Mseage = "NULL" Then Return Mseage
                If Mseage = "ERROR" Then
                    icWRJLData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    If Mseage = "ERROR" Then Return Mseage
                Else
                    icWRJLData = Mseage
                End If

            Case "D"

                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Mseage = "NULL" Then Return Mseage
                If Mseage = "ERROR" Then
                    icWRJLData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)

                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    If Mseage = "ERROR" Then Return Mseage
                Else
                    icWRJLData = "OK"
                End If

            Case "F"

                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Mseage = "NULL" Then Return Mseage
                If Mseage = "ERROR" Then
                    icWRJLData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)

                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    If Mseage = "ERROR" Then Return Mseage
                Else
                    icWRJLData = Mseage
                End If

        End Select

        ' This first reply is not checked. A "NULL" or "ERROR" reply has "L" or "O" as its fourth
        ' character, so the loop is skipped and the method goes on.
        WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
        While Mid(WriteMseage, 4, 1) = "1"
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
            If WriteMseage = "NULL" Then Return WriteMseage
            If WriteMseage = "ERROR" Then Return WriteMseage
        End While
        If CEject = 1 Then
            ' The replies to these three commands are overwritten unchecked. Only the status polls
            ' can end the method early, and such a return discards the result already stored in
            ' icWRJLData.
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)

            If WriteMseage = "NULL" Then Return WriteMseage
            If WriteMseage = "ERROR" Then Return WriteMseage
            While Mid(WriteMseage, 4, 1) = "1"
                WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
                If WriteMseage = "NULL" Then Return WriteMseage
                If WriteMseage = "ERROR" Then Return WriteMseage
            End While
            ' The same command and status poll are repeated once more before the stored result is
            ' returned.
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
            If WriteMseage = "NULL" Then Return WriteMseage
            If WriteMseage = "ERROR" Then Return WriteMseage
            While Mid(WriteMseage, 4, 1) = "1"
                WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
                If WriteMseage = "NULL" Then Return WriteMseage
                If WriteMseage = "ERROR" Then Return WriteMseage
            End While

        End If
        ' The result set in the Select above ("OK", "ERROR" or the reply) is returned; a model with
        ' no case returns the status reply. The eject sequence writes to WriteMseage.
        If icWRJLData Is Nothing Then icWRJLData = Mseage
        Return icWRJLData
    End Function
End Class
