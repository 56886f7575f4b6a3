Imports System
Imports System.IO.Ports
Imports System.Data.SqlClient


Partial Public Class memberpromo
    Inherits Form

    '''''I票讀寫資料''''''CEject喰票1,不喰票0''''''
    Public Function icWRJLData(ByVal Reader_Port As SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String
        ' returnData stays Nothing until a branch sets it. The check before the final Return
        ' relies on that to fall back to Mseage.
        Dim returnData As String
        Dim Mseage As String
        ' WriteMseage is kept apart from Mseage so the polls after the Select Case do not
        ' overwrite the reply that the final fallback returns.
        Dim WriteMseage As String
        ' When ReaderReady is False, the port is never touched and the caller gets "NULL".
        If ReaderReady = False Then
            returnData = "NULL"
            Return returnData
        End If
        '先判斷機器是否有卡+++++++++++++++++++++++++
        Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A"))
        If Mseage = "NULL" Then
            returnData = Mseage
            Return returnData
        ElseIf Mseage = "ERROR" Then
            ' On a status error this command is sent, and the value returned is the word
            ' "ERROR".
            Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
            returnData = "ERROR"
            Return returnData
        End If
        '有卡片+++++++++++++++++++++++++
        If Mid(Mseage, 3, 1) <> "1" Then
            ' For J, both replies are discarded and NULL is returned whatever they were. A model
            ' other than J, I, R, D or F passes through this block unchanged and continues to the
            ' poll below.
            If model = "J" Then
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F"))
                Mseage = "NULL"
                returnData = Mseage
                Return returnData
            ElseIf model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                ' MsgBox blocks until the operator closes it, so the caller does not get ERROR
                ' back until then.
                MsgBox("卡片意外退卡,請重插卡.", MsgBoxStyle.OkOnly, "機器無卡")
                Mseage = "ERROR"
                returnData = Mseage
                Return returnData
            End If
        End If
        ' This first poll is checked for NULL or ERROR before the wait below.
        Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A"))
        If Mseage = "NULL" Then
            returnData = Mseage
            Return returnData
        ElseIf Mseage = "ERROR" Then
            returnData = Mseage
            Return returnData
        End If
        ' This wait has no timeout. It ends only when sensor 3 clears or a poll returns NULL or
        ' ERROR.
        While Mid(Mseage, 4, 1) = "1" '表示卡是有在SENSOR(3)
            Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A"))
            If Mseage = "NULL" Then
                returnData = Mseage
                Return returnData
            ElseIf Mseage = "ERROR" Then
                returnData = Mseage
                Return returnData
            End If
        End While

        ' A model with no case here, including J with a card present, sends no outbyte and goes
        ' straight to the sensor wait.
        Select Case model
            Case "I"
                ' outbyte is sent unchanged as the command. This function neither builds nor
                ' checks it.
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Mseage = "NULL" Then
                    returnData = Mseage
                    Return returnData
                ElseIf Mseage = "ERROR" Then
                    ' The error path returns only when the last eject reply is "ERROR". Otherwise
                    ' it goes on to the sensor wait, and the function ends by returning the error result.
                    returnData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    '送卡出來，等待卡片拿出
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("J"))
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Mseage = "ERROR" Then
                        returnData = Mseage
                        Return returnData
                    End If
                Else
                    returnData = "OK"
                End If
            Case "R" '晶片卡
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Mseage = "NULL" Then
                    returnData = Mseage
                    Return returnData
                ElseIf Mseage = "ERROR" Then
                    ' This follows the same error sequence as case I. Of the three follow-up
                    ' replies, only the last is checked, and the message box holds the function
                    ' until it is closed.
                    returnData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("J"))
                    '送卡出來，等待卡片拿出
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Mseage = "ERROR" Then
                        returnData = Mseage
                        Return returnData
                    End If
                Else
                    ' The raw reply to outbyte becomes the result, so callers using R receive what
                    ' the reader sent back.
                    returnData = Mseage
                End If
            Case "D" '磁卡
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Mseage = "NULL" Then
                    returnData = Mseage
                    Return returnData
                ElseIf Mseage = "ERROR" Then
                    returnData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("J"))
                    '送卡出來，等待卡片拿出
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Mseage = "ERROR" Then
                        returnData = Mseage
                        Return returnData
                    End If
                Else
                    ' On success, D reports "OK", like I.
                    returnData = "OK"
                End If
            Case "F" '發票機選購
                Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, outbyte)
                If Mseage = "NULL" Then
                    returnData = Mseage
                    Return returnData
                ElseIf Mseage = "ERROR" Then
                    returnData = "ERROR"
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("J"))
                    '送卡出來，等待卡片拿出
                    Mseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If Mseage = "ERROR" Then
                        returnData = Mseage
                        Return returnData
                    End If
                Else
                    ' Like R, F passes back the reader's reply to outbyte.
                    returnData = Mseage
                End If
        End Select
        ' This first poll is not checked for NULL or ERROR. Those words have "L" and "O" as their
        ' fourth characters, so the loop is skipped and the function goes on to the CEject step
        ' with that value in WriteMseage.
        WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A"))
        While Mid(WriteMseage, 4, 1) = "1"  '表示卡是有在SENSOR(3)
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A"))
            If WriteMseage = "NULL" Then
                returnData = WriteMseage
                Return returnData
            ElseIf WriteMseage = "ERROR" Then
                returnData = WriteMseage
                Return returnData
            End If
        End While
        '卡片有吞卡
        If CEject = 1 Then
            ' Only CEject = 1 runs this block. A value of 0, or any other value, goes straight to
            ' the final return. The replies to the three commands sent here are overwritten
            ' without being checked.
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F"))
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("J"))
            '喰卡     
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A")) '是否有讀到卡
            If WriteMseage = "NULL" Then
                returnData = WriteMseage
                Return returnData
            ElseIf WriteMseage = "ERROR" Then
                returnData = WriteMseage
                Return returnData
            End If
            ' Like the earlier waits, this loop polls with no delay or timeout. It stops only when
            ' the fourth character is not "1" or a poll returns NULL or ERROR.
            While Mid(WriteMseage, 4, 1) = "1" '表示有卡
                WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A")) '是否有讀到卡
                If WriteMseage = "NULL" Then
                    returnData = WriteMseage
                    Return returnData
                ElseIf WriteMseage = "ERROR" Then
                    returnData = WriteMseage
                    Return returnData
                End If
            End While
            '送卡出來，等待卡片拿出
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("J"))
            ' After the "2," & Asc("J") command, the poll-and-wait pattern repeats a third time.
            ' Its result matters only when it is NULL or ERROR.
            WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A"))
            If WriteMseage = "NULL" Then
                returnData = WriteMseage
                Return returnData
            ElseIf WriteMseage = "ERROR" Then
                returnData = WriteMseage
                Return returnData
            End If
            While Mid(WriteMseage, 4, 1) = "1"  '表示卡是有在SENSOR(3)
                WriteMseage = Pcoin_Data.ICreader_DATA(Reader_Port, "2," & Asc("A"))
                If WriteMseage = "NULL" Then
                    returnData = WriteMseage
                    Return returnData
                ElseIf WriteMseage = "ERROR" Then
                    returnData = WriteMseage
                    Return returnData
                End If
            End While
        End If
        '卡片不吞卡
        If returnData Is Nothing Then returnData = Mseage
        ' The result is "NULL", "ERROR", "OK", or a reader reply. That reply is the answer to
        ' outbyte for R and F, or a status string from the fallback.
        Return returnData
    End Function

End Class
