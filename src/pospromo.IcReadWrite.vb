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

    Public Function icWRJLData(ByVal Reader_Port As System.IO.Ports.SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String

        ' No port traffic happens until ReaderReady is set.
        If ReaderReady = False Then
            Return "NULL"
        End If
        Dim Welcomeback As String
        Dim Welcomeback1 As String
        Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
        If Welcomeback = "NULL" Then Return Welcomeback
        ' After this follow-up command the caller gets the literal "ERROR".
        If Welcomeback = "ERROR" Then
            Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
            Return "ERROR"
        End If
        ' The third character of the status reply must be "1" or the card is treated as gone.
        ' Model J sends two commands and returns "NULL" with no alert. Models I, R, D and F alert
        ' and return "ERROR". Any other model falls through.
        If Not Mid(Welcomeback, 3, 1) = "1" Then
            If model = "J" Then
                Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
                Welcomeback = "NULL"
                Return Welcomeback
            ElseIf model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                MsgBox("卡片意外退卡,請重插卡.", vbOKOnly, "機器無卡")
                Welcomeback = "ERROR"
                Return Welcomeback
            End If

        End If
        Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
        If Welcomeback = "NULL" Or Welcomeback = "ERROR" Then Return Welcomeback
        ' The fourth character "1" keeps this loop polling. There is no delay or count limit. Only
        ' a "NULL" or "ERROR" reply, or a reply shorter than four characters, ends it early.
        While Mid(Welcomeback, 4, 1) = "1"
            Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
            If Welcomeback = "NULL" Then Return Welcomeback
            If Welcomeback = "ERROR" Then '讀卡失敗
                Return Welcomeback
            End If
        End While
        ' If the model matches no case, no command is sent, and the status reply from the wait
        ' above is what gets returned.
        Select Case model
            Case "I"

                Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)

                If Welcomeback = "NULL" Then Return Welcomeback
                If Welcomeback = "ERROR" Then '讀卡失敗
                    icWRJLData = "ERROR"
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)

                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    ' Only an "ERROR" from the last recovery command returns here. Otherwise
                    ' execution carries on to the wait and optional eject below.
                    If Welcomeback = "ERROR" Then Return Welcomeback
                Else
                    icWRJLData = "OK"
                End If
            Case "R"
                Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Welcomeback = "NULL" Then Return Welcomeback
                If Welcomeback = "ERROR" Then
                    icWRJLData = "ERROR"
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    If Welcomeback = "ERROR" Then Return Welcomeback
                Else
                    icWRJLData = Welcomeback
                End If

            Case "D"

                Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Welcomeback = "NULL" Then Return Welcomeback
                If Welcomeback = "ERROR" Then
                    icWRJLData = "ERROR"
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)

                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    If Welcomeback = "ERROR" Then Return Welcomeback
                Else
                    icWRJLData = "OK"
                End If

            Case "F"

                Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Welcomeback = "NULL" Then Return Welcomeback
                If Welcomeback = "ERROR" Then
                    icWRJLData = "ERROR"
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)

                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
                    Welcomeback = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", vbOKOnly, "無法讀寫")
                    If Welcomeback = "ERROR" Then Return Welcomeback
                Else
                    icWRJLData = Welcomeback
                End If

        End Select

        ' Waits for the reader to finish the command before any eject is sent.
        Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
        While Mid(Welcomeback1, 4, 1) = "1"
            Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
            If Welcomeback1 = "NULL" Then Return Welcomeback1
            If Welcomeback1 = "ERROR" Then Return Welcomeback1
        End While
        ' Only the value 1 triggers the eject sequence.
        If CEject = 1 Then
            Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
            Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
            ' Each "2,74" command is followed by its own status wait before the next step.
            Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
            Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)

            If Welcomeback1 = "NULL" Then Return Welcomeback1
            If Welcomeback1 = "ERROR" Then Return Welcomeback1
            While Mid(Welcomeback1, 4, 1) = "1"
                Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
                If Welcomeback1 = "NULL" Then Return Welcomeback1
                If Welcomeback1 = "ERROR" Then Return Welcomeback1
            End While
            Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 74)
            Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
            If Welcomeback1 = "NULL" Then Return Welcomeback1
            If Welcomeback1 = "ERROR" Then Return Welcomeback1
            While Mid(Welcomeback1, 4, 1) = "1"
                Welcomeback1 = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & 65)
                If Welcomeback1 = "NULL" Then Return Welcomeback1
                If Welcomeback1 = "ERROR" Then Return Welcomeback1
            End While

        End If
        ' The result set in the Select above ("OK", "ERROR" or the reply) is returned; a model with
        ' no case returns the status reply. The eject sequence writes to Welcomeback1.
        If icWRJLData Is Nothing Then icWRJLData = Welcomeback
        Return icWRJLData
    End Function
End Class
