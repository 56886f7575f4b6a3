' Talks to a card reader over a serial port. After an ID card is read, it looks the card up
' through ODBC and prepares the form for the next entry. icWRJLData sends every command as a text
' string through ICreader_DATA and treats the answers "NULL" and "ERROR" as failures. Before and
' after its main command, it polls status with "2,65" (Asc("A") is 65) until the fourth character
' of the answer is no longer "1". ICcheckID calls icWRJLData in model "F" without eject, validates
' the answer, queries the userid table, and sets IDoK, User1, Limitqty and the focused field from
' Fun_Key.
Imports System.Data.Odbc
Imports System.IO.Ports

Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one guarded reader exchange: status check, busy wait, the outbyte command for models I,
    ''' R, D and F, another busy wait, then an optional eject when CEject is 1. Any "NULL" or
    ''' "ERROR" answer along the way ends the call with that string.
    ''' </summary>
    Function icWRJLData(ByVal Reader_Port As SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String
        Dim CheckData, chkss As String

        ' Stays the result when ReaderReady is False, so callers get "NULL" without any command
        ' being sent.
        icWRJLData = "NULL"

        If ReaderReady = False Then Exit Function

        CheckData = ICreader_DATA(Reader_Port, "2," & Asc("A"))

        If CheckData = "NULL" Then
            icWRJLData = CheckData
            Exit Function
        End If
        If CheckData = "ERROR" Then
            ' Sends "4,69,82,79" after a failed status read; its answer is discarded and "ERROR"
            ' is returned.
            CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
            icWRJLData = "ERROR"
            Exit Function
        End If

        ' Mid is 1-based. An answer shorter than three characters gives "" here, which also takes
        ' this branch.
        If Mid(CheckData, 3, 1) <> "1" Then
            If model = "J" Then
                CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F"))

                CheckData = "NULL"
                icWRJLData = CheckData
                Exit Function
            ElseIf model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                MsgBox("卡片意外退卡,請重插卡.", MsgBoxStyle.OkOnly, "機器無卡")
                CheckData = "ERROR"
                icWRJLData = CheckData
                Exit Function
            End If
        End If

        ' This first answer is not tested for "NULL" or "ERROR". Their fourth characters are "L"
        ' and "O", so the loop does not run and the Select still sends outbyte. An answer shorter
        ' than four characters also ends the loop, because Mid returns "".
        CheckData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
        Do While Mid(CheckData, 4, 1) = "1"
            CheckData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            If CheckData = "NULL" Then
                icWRJLData = CheckData
                Exit Function
            End If
            If CheckData = "ERROR" Then
                icWRJLData = CheckData
                Exit Function
            End If
        Loop

        ' Each case sends outbyte once. On "ERROR" it sends "4,69,82,79", "2,74" and "4,69,82,70",
        ' shows a message and returns "ERROR".
        Select Case model

            Case "I" ''ID卡單頁讀取
                CheckData = ICreader_DATA(Reader_Port, outbyte)

                If CheckData = "NULL" Then
                    icWRJLData = CheckData
                    Exit Function
                End If
                If CheckData = "ERROR" Then
                    ' The value "ERROR" set here is returned whatever the recovery commands
                    ' answer.
                    icWRJLData = "ERROR"
                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    CheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If CheckData = "ERROR" Then
                        icWRJLData = CheckData
                        Exit Function
                    End If
                    Exit Function
                Else
                    icWRJLData = "OK"
                End If
            Case "R" ''ID卡單頁雷同讀取
                CheckData = ICreader_DATA(Reader_Port, outbyte)

                If CheckData = "NULL" Then
                    icWRJLData = CheckData
                    Exit Function
                End If
                ' Same recovery as model I. On success, model R stores the reader's answer rather
                ' than "OK".
                If CheckData = "ERROR" Then
                    icWRJLData = "ERROR"
                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    CheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If CheckData = "ERROR" Then
                        icWRJLData = CheckData
                        Exit Function
                    End If
                    Exit Function
                Else
                    icWRJLData = CheckData
                End If
            Case "D" ''ID卡雷同寫入
                CheckData = ICreader_DATA(Reader_Port, outbyte)

                If CheckData = "NULL" Then
                    icWRJLData = CheckData
                    Exit Function
                End If

                If CheckData = "ERROR" Then
                    icWRJLData = "ERROR"
                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    CheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))

                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If CheckData = "ERROR" Then
                        icWRJLData = CheckData
                        Exit Function
                    End If
                    Exit Function
                Else
                    icWRJLData = "OK"
                End If
            Case "F" ''ID卡雷同寫入
                CheckData = ICreader_DATA(Reader_Port, outbyte)

                If CheckData = "NULL" Then
                    icWRJLData = CheckData
                    Exit Function
                End If

                If CheckData = "ERROR" Then
                    icWRJLData = "ERROR"
                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    CheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))

                    CheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")
                    If CheckData = "ERROR" Then
                        icWRJLData = CheckData
                        Exit Function
                    End If
                    Exit Function
                Else
                    icWRJLData = CheckData
                End If

        End Select

        ' The second busy wait uses chkss so that CheckData still holds the answer to outbyte for
        ' the final return.
        chkss = ICreader_DATA(Reader_Port, "2," & Asc("A"))
        Do While Mid(chkss, 4, 1) = "1"
            chkss = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            If chkss = "NULL" Then
                icWRJLData = chkss
                Exit Function
            End If
            If chkss = "ERROR" Then
                icWRJLData = chkss
                Exit Function
            End If
        Loop

        ' Only CEject = 1 ejects. It sends "4,69,82,70" and "4,69,71,70", then sends "2,74" twice,
        ' waiting for the busy flag to clear after each one.
        If CEject = 1 Then
            chkss = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
            chkss = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F"))
            chkss = ICreader_DATA(Reader_Port, "2," & Asc("J"))
            chkss = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            If chkss = "NULL" Then
                icWRJLData = chkss
                Exit Function
            End If
            If chkss = "ERROR" Then
                icWRJLData = chkss
                Exit Function
            End If
            Do While Mid(chkss, 4, 1) = "1"
                chkss = ICreader_DATA(Reader_Port, "2," & Asc("A"))
                If chkss = "NULL" Then
                    icWRJLData = chkss
                    Exit Function
                End If
                If chkss = "ERROR" Then
                    icWRJLData = chkss
                    Exit Function
                End If
            Loop
            chkss = ICreader_DATA(Reader_Port, "2," & Asc("J"))
            chkss = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            If chkss = "NULL" Then
                icWRJLData = chkss
                Exit Function
            End If
            If chkss = "ERROR" Then
                icWRJLData = chkss
                Exit Function
            End If
            Do While Mid(chkss, 4, 1) = "1"
                chkss = ICreader_DATA(Reader_Port, "2," & Asc("A"))
                If chkss = "NULL" Then
                    icWRJLData = chkss
                    Exit Function
                End If
                If chkss = "ERROR" Then
                    icWRJLData = chkss
                    Exit Function
                End If
            Loop
        End If

        icWRJLData = CheckData
    End Function
    ''' <summary>
    ''' Reads the inserted card, accepts it only when the check on its answer yields "D", and then
    ''' sends "2,74". It looks up the trimmed ID from SelData(..., 12, 12) and switches the form
    ''' into the entry mode chosen by Fun_Key. Both rejection paths set Pollreader.Enabled to True
    ''' and stop _cardPolling when RF_ST is True.
    ''' </summary>
    Sub ICcheckID()
        ' Builds the outbyte "2,70" (Asc("F") is 70), with CEject 0 so the card is not ejected by
        ' icWRJLData. Only "ERROR" is caught below; a "NULL" result goes on to the SelData check.
        ResData = icWRJLData(Reader, "F", 0, "2," & Asc("F"))
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Pollreader.Enabled = True
            If RF_ST = True Then
                _cardPolling.StopPolling()
            End If
            Exit Sub
        End If
        If SelData("C", ResData, 3, 1) <> "D" Then
            MsgBox("非ID卡", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Pollreader.Enabled = True
            If RF_ST = True Then
                _cardPolling.StopPolling()
            End If
            Exit Sub
        End If
        ' Sent on the success path as well, before the database lookup, just as on both rejection
        ' paths.
        ICreader_DATA(Reader, "2," & Asc("J"))
        Dim cardid As String
        cardid = Trim(SelData("C", ResData, 12, 12))
        WinConn = New OdbcConnection(WinGiftStr)
        ' Exit Sub inside the Try still runs the Finally block, so the connection is closed there
        ' even on the early-exit paths. Closing an OdbcConnection that is already closed is
        ' allowed.
        Try
        WinConn.Open()
        ' ODBC binds "?" markers by position, not by name, so the parameter name "id" is not used
        ' for matching. The parameter order must follow the markers.
        SQL = "select * from userid where id=? order by id"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("id", cardid)
        rs = WinConnCom.ExecuteReader()
        If rs.Read Then
            IDoK = 1
            User1 = rs("name")
            Limitqty = rs("bonus")
            ' F6 opens machno for entry, F5 asks which card kind to use, and any other key opens
            ' vticket for a ticket value.
            Select Case Fun_Key

                Case "F6"

                    machno.ReadOnly = False
                    machno.Text = ""
                    machine.Text = ""
                    machno.Focus()

                Case "F5"
                    Msg.Text = "1. 彩票T卡   2. Bonus B 卡    0.取消"
                    Dim Xre As String
                    Xre = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2")
                    Do While 1 = 1
                        ' Non-numeric input maps to -1 and shows the prompt again. A cancelled
                        ' InputBox returns an empty string, which is not numeric, so it also
                        ' repeats. Numbers other than 0, 1 and 2, such as 3, repeat too, while
                        ' "1.0" converts to 1 and is accepted.
                        Select Case If(IsNumeric(Xre), CDbl(Xre), -1)
                            Case 0
                                Exit Do
                            Case 1
                                Cardkind = "T"
                                vticket.ReadOnly = False
                                vticket.Text = ""
                                vticket.Focus()
                                Exit Do
                            Case 2
                                Cardkind = "B"
                                Exit Do
                            Case Else
                                Xre = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2")
                        End Select
                    Loop
                    ' Xre is a string compared with a number through implicit conversion. When Xre
                    ' is "1", neither block runs, and the focus set on vticket in case 1 stays.
                    If Xre = 0 Then
                        IDoK = 0
                        vticket.ReadOnly = True
                        vticket.Text = 0
                        rs.Close()
                        WinConn.Close()
                        ' Leaves the form through the escape button's click handler after clearing
                        ' IDoK and locking vticket.
                        escbutton.PerformClick()
                        Exit Sub

                    End If
                    If Xre = 2 Then
                        machno.ReadOnly = False
                        machno.Text = ""
                        machine.Text = ""
                        machno.Focus()
                    End If

                Case Else

                    vticket.ReadOnly = False
                    vticket.Text = ""
                    vticket.Focus()

            End Select


        Else
            ' No row matched the card ID, so the card is refused, the ticket field is reset to 0,
            ' and the same escape path is taken after a localized message.
            IDoK = 0
            vticket.ReadOnly = True
            vticket.Text = 0
            rs.Close()
            WinConn.Close()

            MsgBox("ID" & GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            escbutton.PerformClick()

            Exit Sub
        End If
        rs.Close()

        WinConn.Close()

        ' Shown only after a matching row has been read and the chosen field has been prepared.
        Msg.Text = "ID" & GLanguage.GLang(userlogin.Area_Loca, "msgremove")
        Finally
            ' rs is tested before closing because the reader may not have been opened, or may have
            ' been closed already on an early path.
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            WinConn.Close()
        End Try
    End Sub


End Class
