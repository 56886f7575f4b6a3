' Drives a serial IC card reader and checks an ID card against the database. Every reader exchange
' is a text command sent through ICreader_DATA, and a reply of "NULL" or "ERROR" is passed back up
' unchanged. icWRJLData checks reader status and card presence, waits while the reader reports
' busy, sends one caller-supplied command, runs a recovery sequence if that command fails, and can
' run a closing sequence. ICcheckID calls it with model "F", requires a "D" marker in the reply,
' and looks the card's ID up in the userid table. It then shares the outcome through form fields
' such as IDoK, User1, Limitqty and Cardkind, and opens machine or ticket entry according to
' Fun_Key.
Imports System.Data.Odbc
Partial Public Class csoeater
    Inherits System.Windows.Forms.Form


    Public Function icWRJLData(ByVal Reader_Port As System.IO.Ports.SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String

        dim kCheckData As String = ""
        dim ReadData As String = ""

        ' "NULL" is what the caller gets when ReaderReady is False.
        icWRJLData = "NULL"
        if ReaderReady = false then
            Exit Function
        end if
       ' 初始化
        kCheckData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
        if kCheckData = "NULL" then
           icWRJLData = kCheckData
           Exit Function
        end if
        if kCheckData="ERROR"then
           ' The reply to this command is ignored, and the result is "ERROR" whatever it is.
           kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
            icWRJLData = "ERROR"
            Exit Function
        end if
       
        ' A status whose third character is not "1" is handled as no card. Model J quietly sends
        ' two commands and returns "NULL", while models I, R, D and F show the reinsert-card
        ' message and return "ERROR". Any other model carries on.
        if mid(kCheckData,3,1)<>"1" then
            if model="J" then
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F"))
                kCheckData = "NULL"
                icWRJLData = kCheckData : Exit Function
             else If model="I" or model="R" or model="D" or model="F"  then
                MsgBox ("卡片意外退卡,請重插卡.", MsgBoxStyle.OkOnly, "機器無卡")
                kCheckData="ERROR" :icWRJLData = kCheckData:Exit Function
            end if
        end if
	    ' Status is read again and polled until its fourth character is no longer "1", so outbyte
	    ' is sent only after that. A "NULL" or "ERROR" seen inside the loop ends the function.
	    kCheckData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
        do while (mid(kCheckData,4,1)="1" ) 
            kCheckData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            if kCheckData="NULL" then
                icWRJLData=kCheckData :Exit Function
            end if
            if kCheckData="ERROR" then
                icWRJLData=kCheckData :Exit Function
            end if
        loop
        ' A model outside I, R, D and F sends no command here and returns the last status reply.
        select case model
        Case "I"
            kCheckData = ICreader_DATA(Reader_Port, outbyte)
            if kCheckData="NULL" then icWRJLData = kCheckData:Exit Function
            ' On failure the reader gets E,R,O, then J, then E,R,F, and the cleaning message is
            ' shown. If that last command did not itself return "ERROR", kCheckData is forced to
            ' "ERROR", so the final line still returns "ERROR" after the waits below.
            if kCheckData="ERROR"then
                icWRJLData = "ERROR"
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                kCheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                mSgbox ( "卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly,"無法讀寫")
                if kCheckData="ERROR" then icWRJLData = kCheckData:Exit Function
                kCheckData = "ERROR"
            else
                icWRJLData = "OK"
            end if

        Case "R"
            kCheckData = ICreader_DATA(Reader_Port, outbyte)
            if kCheckData="NULL" then icWRJLData = kCheckData:Exit Function
            if kCheckData="ERROR"then
                icWRJLData = "ERROR"
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                kCheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                mSgbox ( "卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly,"無法讀寫")
                if kCheckData="ERROR" then icWRJLData = kCheckData:Exit Function
                kCheckData = "ERROR"
            else
                icWRJLData = kCheckData 
            end if

        Case "D"
            kCheckData = ICreader_DATA(Reader_Port, outbyte)
            if kCheckData="NULL" then icWRJLData = kCheckData:Exit Function
            if kCheckData="ERROR"then
                icWRJLData = "ERROR"
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                kCheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                mSgbox ( "卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly,"無法讀寫")
                if kCheckData="ERROR" then icWRJLData = kCheckData:Exit Function
                kCheckData = "ERROR"
            else
                icWRJLData = "OK"
            end if

        Case "F"
            kCheckData = ICreader_DATA(Reader_Port, outbyte)
            if kCheckData="NULL" then icWRJLData = kCheckData:Exit Function
            if kCheckData="ERROR"then
                icWRJLData = "ERROR"
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("O"))
                kCheckData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
                kCheckData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
                mSgbox ( "卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly,"無法讀寫")
                if kCheckData="ERROR" then icWRJLData = kCheckData:Exit Function
                kCheckData = "ERROR"
            else
                icWRJLData = kCheckData 
            end if
        end select

	    ' The post-command wait uses ReadData, which leaves the outbyte reply in kCheckData for
	    ' the final result.
	    ReadData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
        do while (mid(ReadData,4,1)="1" ) 
	    ReadData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            if ReadData="NULL" then
                icWRJLData = ReadData : Exit Function
            end if
            if ReadData="ERROR" then
                icWRJLData = ReadData : Exit Function
            end if
         loop

        ' With CEject = 1 the reader gets E,R,F, E,G,F and J, then a busy wait, then J again and
        ' another busy wait. Only the status polls are checked for "NULL" and "ERROR", not the
        ' replies to those commands.
        If CEject = 1 Then
            ReadData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F"))
            ReadData = ICreader_DATA(Reader_Port, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F"))
            ReadData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
            ReadData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            if ReadData="NULL" then  icWRJLData = ReadData:Exit Function
            if ReadData="ERROR" then icWRJLData = ReadData : Exit Function
            do while (mid(ReadData,4,1)="1" ) 	    				
                ReadData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
                if ReadData="NULL" then  icWRJLData = ReadData:Exit Function
                if ReadData="ERROR" then icWRJLData = ReadData : Exit Function
            loop

            ReadData = ICreader_DATA(Reader_Port, "2," & Asc("J"))
            ReadData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
            if ReadData="NULL" then icWRJLData = ReadData:Exit Function 
            if ReadData="ERROR" then icWRJLData = ReadData :Exit Function
            do while (mid(ReadData,4,1)="1" ) 	    				
			    ReadData = ICreader_DATA(Reader_Port, "2," & Asc("A"))
                if ReadData="NULL" then icWRJLData = ReadData:Exit Function 
                if ReadData="ERROR" then icWRJLData = ReadData :Exit Function
            loop
        end if
       icWRJLData = kCheckData
    end function
    ''' <summary>
    ''' Reads the inserted card as an ID card and, on a database match, records the user and opens
    ''' the next input field for the pressed function key.
    ''' </summary>
    Public Sub ICcheckID()
        Dim Rdata As String
        Dim ID As String
        ' CEject is 0, so icWRJLData skips its closing command sequence.
        ResData = icWRJLData(Reader, "F", 0,"2," & Asc("F"))
        ' Both rejections send J, turn Pollreader back on, stop _cardPolling when RF_ST is True,
        ' and return without opening the database.
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤", , "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Pollreader.Enabled = True
            If RF_ST = True Then
                _cardPolling.StopPolling()
            End If
        ElseIf SelData("C", ResData, 3, 1) <> "D" Then
            MsgBox("非ID卡", , "Error")
            ICreader_DATA(Reader, "2," & Asc("J"))
            Pollreader.Enabled = True
            If RF_ST = True Then
                _cardPolling.StopPolling()
            End If
        Else
            ICreader_DATA(Reader, "2," & Asc("J"))
            ' The ID used for the lookup is SelData's result for positions 12 and 12, trimmed of
            ' spaces.
            ID = Trim(SelData("C", ResData, 12, 12))
            WinConn = New OdbcConnection(WinGiftStr)
            ' Finally runs on every exit path, including the Exit Sub branches that have already
            ' closed rs and WinConn. With no Catch, an exception reaches the caller only after
            ' these closes.
            Try
            WinConn.Open()
            ' ODBC binds "?" placeholders by position, so the "@id" name does not affect binding;
            ' only the order of added parameters matters.
            SQL = "select * from userid " & _
                "where id=? " & _
                "order by id"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@id", ID)
            rs = WinConnCom.ExecuteReader()
            ' Only the first matching row is read; IDoK = 1 marks the ID as accepted for the rest
            ' of the form.
            If rs.Read Then
                IDoK = 1
                User1 = rs("name")
                Limitqty = rs("bonus")
                Select Case Fun_Key
                  Case "F6"
                      machno.ReadOnly = False
                      machno.Text = ""
                      machine.Text = ""
                      machno.Focus()
                  Case "F5"
                        Msg.Text = "1. 彩票T卡   2. Bonus B 卡    0.取消"
                        Rdata = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2")
                        Do While True
                        ' Cancel yields "", which maps to 0. Non-numeric text maps to -1, and any
                        ' number other than 0, 1 or 2 also falls to Case Else and prompts again.
                        ' For example, "abc" becomes -1 and "3" becomes 3, and both repeat the
                        ' prompt.
                        Select Case If(IsNumeric(Rdata), CDbl(Rdata), If(Rdata = "", 0, -1))
                            Case 0
                                Exit Do
                            Case 1
                                '彩票卡號不改變 
                                Cardkind = "T"
                                vticket.ReadOnly = False
                                vticket.Text = "" : vticket.Focus()
                                Exit Do
                            Case 2
                                Cardkind = "B"
                                Exit Do
                            Case Else
                                Rdata = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2")
                        End Select
                    Loop
                    ' Only 0 or the Cancel button cancels. Choice 1 has already opened ticket entry, and 2 opens
                    ' machine entry.
                    If Rdata = "" OrElse Rdata = 0 Then
                        ' Cancelling undoes the match: IDoK returns to 0, the ticket field is
                        ' locked at 0, and escbutton's click handler runs.
                        IDoK = 0
                        vticket.ReadOnly = True
                        vticket.Text = 0
                        rs.Close()
                        WinConn.Close()
                        escbutton.PerformClick()
                        Exit Sub
                    ElseIf Rdata = 2 Then
                        machno.ReadOnly = False
                        machno.Text = ""
                        machine.Text = ""
                        machno.Focus()
                    End If
                ' For any other function key, ticket entry opens straight away with no card-kind
                ' prompt.
                Case Else
                    vticket.ReadOnly = False
                    vticket.Text = "" : vticket.Focus()
                End Select
            Else
                ' When no row matches, the same reset as a cancel is done, and an error text is
                ' shown from GLang for the user's area.
                IDoK = 0
                vticket.ReadOnly = True
                vticket.Text = 0
                rs.Close()
                WinConn.Close()
                MsgBox("ID" & GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                escbutton.PerformClick()
                Exit Sub
            End If
            rs.Close()
            WinConn.Close()
            ' The status line shows "ID" followed by the GLang text for key "msgremove".
            Msg.Text = "ID" & GLang(userlogin.Area_Loca, "msgremove")
            Finally
                If rs IsNot Nothing Then rs.Close()
                WinConn.Close()
            End Try
        End If
    End Sub

End Class
