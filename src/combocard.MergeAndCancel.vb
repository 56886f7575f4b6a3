' Clears the card and member fields and starts or stops card reading from two buttons. Stopping
' halts RF polling or flags the VIP loop, then enables the read button that matches ReadCardOnly.
' Reading stamps LogTime and LogDay and restarts polling on cbReader.
Imports System.Data.SqlClient
Imports ALDERIX.LibConnect
Imports System.Threading
Imports SrCardReader
Imports clv
Imports System.IO.Ports

Partial Public Class combocard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both buttons call this first so no value from the previous card lingers.
    ''' </summary>
    Public Sub ClearDATA()
        kindclass.Text = ""
        brano.Text = ""
        isudate.Text = ""
        memberno.Text = ""
        sbranch.Text = ""
        member_no.Text = ""
        card_no.Text = ""
        Flag.Text = ""
        kindno.Text = ""
        storeno.Text = ""
        cardno.Text = ""
        credit.Text = ""
        ticket.Text = ""
        level.Text = ""
        point.Text = ""
        redate.Text = ""
        total.Text = ""
        addtick.Text = ""
        newtick.Text = ""

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Call ClearDATA()
        InsrtMSG.Visible = False
        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then PressSTOP = True
        ' Mode 2 re-enables Button5 and any other mode re-enables Button8, so one read button is
        ' active.
        If ReadCardOnly = 2 Then
            Button5.Enabled = True
            Button8.Enabled = False
        Else
            Button5.Enabled = False
            Button8.Enabled = True
        End If
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Call ClearDATA()
        ' Each part is padded to two digits: hour 9 gives Str " 9", Trim "9", "009", Right "09".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today()))) + "-" + Strings.Right("00" & Trim(Str(Month(Today()))), 2) + "-" + Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today()))), 2)
        InsrtMSG.Visible = True
        ReadCardOnly = 1
        If RF_ST = True Then _cardPolling.StopPolling()
        PressSTOP = True
        If _cardPolling Is Nothing Then
            Exit Sub
        Else
            ' A busy poller is stopped before start so it is not started twice.
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()
                _cardPolling.start(cbReader)
            Else
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                ' PressSTOP was set above to halt the VIP loop; clearing it and enabling
                ' Pollreader lets that loop run again.
                PressSTOP = False
                Pollreader.Enabled = True
            End If
        End If
    End Sub

End Class
