' Drives a serial smart-card reader to read or write a card and uses the result to look up an ID
' card holder in a database. icWRJLData sends commands through ICreader_DATA. It polls the reader
' status until the card is ready, sends the caller's command for a given model, recovers from
' reader errors, and can optionally eject the card. ICcheckID calls icWRJLData in model "F" and
' checks the card type. It then queries the userid table and sets the shared form state (IDoK,
' User1, Limitqty) and which text box takes input next. On any failure it restarts card polling.
Partial Public Class eater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each reader command is a comma-separated count followed by ASCII codes, so 2 &amp; "," &amp;
    ''' Asc("A") becomes "2,65". On success the value returned is the last Icread from the model's
    ''' own command, not the value assigned to the function name. "NULL" and "ERROR" are passed
    ''' through as sentinels.
    ''' </summary>
    Function icWRJLData(ByVal Reader_Port As IO.Ports.SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String '晶片卡讀寫記錄
        Dim Icread As String
        Dim IcState As String
        If ReaderReady = False Then
            Return "NULL"
        End If
        ' The first status read decides everything after it. A "NULL" reply returns at once, and
        ' an "ERROR" reply sends the E,R,O sequence before reporting "ERROR".
        Icread = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
        If Icread = "NULL" Then '卡機異常
            Return Icread
        End If
        If Icread = "ERROR" Then '卡機異常
            Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O")) ' "E", R, O

            Return "ERROR"

        End If
        ' Mid is 1-based, so a status of "0110" has "1" as its third character. When that position
        ' is not "1", model "J" sends two commands and returns "NULL". Models I/R/D/F show a
        ' reinsert message and return "ERROR", and any other model carries on.
        If Not Mid(Icread, 3, 1) = "1" Then '2:卡片更新
            If model = "J" Then
                Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) 'E, R, F
                Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) 'E, G, F
                Icread = "NULL"
                Return Icread
            ElseIf model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                MsgBox("卡片意外退卡,請重插卡.", , "機器無卡")
                Icread = "ERROR"
                Return Icread
            End If
        End If
        'Get Card
        Icread = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
        ' Polls with no retry limit while the fourth status character is "1". It only stops early
        ' on a "NULL" or "ERROR" reply.
        Do While (Mid(Icread, 4, 1) = "1")
            Icread = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
            If Icread = "NULL" Then
                Return Icread
            ElseIf Icread = "ERROR" Then
                Return Icread
            End If
        Loop
        ' Any model other than I/R/D/F sends no outbyte, so Icread stays the last status reply.
        Select Case model
            Case "I"
                ' The four cases differ only in the value assigned on success. "I" and "D" assign
                ' "OK", while "R" and "F" assign the raw reply.
                Icread = ICreader_DATA(Reader_Port, outbyte) '2:卡片更新1,
                If Icread = "NULL" Then
                    Return Icread
                ElseIf Icread = "ERROR" Then
                    icWRJLData = "ERROR"
                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    Icread = ICreader_DATA(Reader_Port, 2 & "," & Asc("J"))

                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")

                    If Icread = "ERROR" Then
                        Return Icread
                    End If
                    Return "ERROR"
                Else
                    icWRJLData = "OK"
                End If
            Case "R"
                Icread = ICreader_DATA(Reader_Port, outbyte) '2:卡片更新1,
                If Icread = "NULL" Then
                    Return Icread
                ElseIf Icread = "ERROR" Then
                    icWRJLData = "ERROR"
                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    Icread = ICreader_DATA(Reader_Port, 2 & "," & Asc("J"))

                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")

                    If Icread = "ERROR" Then
                        Return Icread
                    End If
                    Return "ERROR"
                Else
                    icWRJLData = Icread
                End If
            Case "D"
                Icread = ICreader_DATA(Reader_Port, outbyte) '2:卡片更新1,
                If Icread = "NULL" Then
                    Return Icread
                ElseIf Icread = "ERROR" Then
                    icWRJLData = "ERROR"
                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    Icread = ICreader_DATA(Reader_Port, 2 & "," & Asc("J"))

                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")

                    If Icread = "ERROR" Then
                        Return Icread
                    End If
                    Return "ERROR"
                Else
                    icWRJLData = "OK"
                End If
            Case "F"
                Icread = ICreader_DATA(Reader_Port, outbyte) '2:卡片更新1,
                If Icread = "NULL" Then
                    Return Icread
                ElseIf Icread = "ERROR" Then
                    icWRJLData = "ERROR"
                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                    Icread = ICreader_DATA(Reader_Port, 2 & "," & Asc("J"))

                    Icread = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))

                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")

                    If Icread = "ERROR" Then
                        Return Icread
                    End If
                    Return "ERROR"
                Else
                    icWRJLData = Icread
                End If
        End Select
        ' After the model command, waits again for the fourth status character to leave "1" before
        ' any eject steps are sent.
        IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
        Do While (Mid(IcState, 4, 1) = "1")
            IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
            If IcState = "NULL" Then
                Return IcState
            ElseIf IcState = "ERROR" Then
                Return IcState
            End If
        Loop
        ' Only CEject = 1 ejects. It sends E,R,F and E,G,F, then twice sends "2,J" and waits for
        ' the status to clear. Icread from the model command is still what gets returned.
        If CEject = 1 Then
            IcState = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
            IcState = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F"))
            IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("J"))
            IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
            If IcState = "NULL" Then
                Return IcState
            ElseIf IcState = "ERROR" Then
                Return IcState
            End If
            Do While (Mid(IcState, 4, 1) = "1")
                IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
                If IcState = "NULL" Then
                    Return IcState
                ElseIf IcState = "ERROR" Then
                    Return IcState
                End If
            Loop
            IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("J"))
            IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
            If IcState = "NULL" Then
                Return IcState
            ElseIf IcState = "ERROR" Then
                Return IcState
            End If
            Do While (Mid(IcState, 4, 1) = "1")
                IcState = ICreader_DATA(Reader_Port, 2 & "," & Asc("A"))
                If IcState = "NULL" Then
                    Return IcState
                ElseIf IcState = "ERROR" Then
                    Return IcState
                End If
            Loop


        End If

        Return Icread
    End Function


    Sub ICcheckID()
        ' Model "F" with CEject 0 keeps the card in the reader. The outbyte "2," & Asc("F") is the
        ' command actually sent in the "F" case.
        ResData = icWRJLData(Reader, "F", 0, 2 & "," & Asc("F")) '2:卡片更新1,

        ' On failure, sends "2,J" and re-enables both the Pollreader timer and _cardPolling so the
        ' next card can be detected.
        If ResData = "ERROR" Or ResData = "NULL" Then
            MsgBox("讀卡有誤", , "Error")

            Call ICreader_DATA(Reader, 2 & "," & Asc("J"))
            Pollreader.Enabled = True
            _cardPolling.start(cbReader)

            Exit Sub
        End If

        ' The card counts as an ID card only when SelData returns "D" for position 3, length 1 of
        ' the reply.
        If SelData("C", ResData, 3, 1) <> "D" Then
            MsgBox("非ID卡", , "Error")

            Call ICreader_DATA(Reader, 2 & "," & Asc("J"))
            Pollreader.Enabled = True
            _cardPolling.start(cbReader)

            Exit Sub
        End If
        WinConn = New System.Data.Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' ODBC binds parameters by position to "?", so the name "@id" has no effect. The id is the
        ' trimmed 12-character field SelData takes from position 12.
        SQL = "select * from userid where id=? order by id"
        WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@id", Trim(SelData("C", ResData, 12, 12)))
        rs = WinConnCom.ExecuteReader()

        If rs.Read() Then
            ' A match sets IDoK to 1 and loads the holder's name and bonus limit. After F6,
            ' machine-number entry is opened. After any other key, ticket entry is opened.
            IDoK = 1
            User1 = rs("name")
            Limitqty = rs("bonus")

            If Fun_Key = "F6" Then
                machno.ReadOnly = Not True
                machno.Text = ""
                machine.Text = ""
                machno.Focus()
            Else
                machno.ReadOnly = True
                vticket.ReadOnly = Not True
                vticket.Text = ""
                vticket.Focus()
            End If


        Else
            ' When no row matches, the reader and connection are closed here because the early
            ' Return skips the shared close below. escbutton.PerformClick then runs the form's
            ' cancel handling.
            IDoK = 0
            vticket.ReadOnly = True
            vticket.Text = 0
            rs.Close()
            WinConn.Close()

            MsgBox("ID" & GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            escbutton.PerformClick()
            Return
        End If
        rs.Close()
        WinConn.Close()
        Msg.Text = "ID" & GLang(userlogin.Area_Loca, "msgremove")

    End Sub

End Class
