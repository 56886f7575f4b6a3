' Polls a card reader on a timer while VIP_ST is set, and lets Enter in the QR box either start
' that polling (empty text) or call Post_Data. Both handlers share the flags PressSTOP, RF_ST and
' ReaderReady and the Pollreader timer. The key handler clears PressSTOP and enables the timer.
' Each tick opens the reader if needed; when a card is found it stops the timer and, if RF_ST is
' set, the second poller, then branches on CKID. Setting PressSTOP makes the next tick stop
' polling and close the reader.
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Threading
Imports QRCoder
Imports System.Drawing.Imaging
Imports System.Net.Mail

Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form

#Region "IC卡事件"


    Private Sub Pollreader_Tick(sender As Object, e As EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            ' PressSTOP is checked before any reader access, so a stop request always wins over a
            ' card already present.
            If PressSTOP = True Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                IcCloseReader()
                Exit Sub
            End If

            If ReaderReady = False Then
                IcOpenReader()
            End If

            If ReaderReady = True Then
                If IcCardIn() = True Then
                    ' The timer is stopped before the card is handled, so a slow handler cannot be
                    ' re-entered by the next tick.
                    Pollreader.Enabled = False
                    InsrtMSG.Visible = False
                    If RF_ST = True Then
                        _cardPolling.StopPolling()
                    End If

                    ' When CKID is 1, data is cleared before ICcheckID; any other value goes to
                    ' IC_Start.
                    If CKID = 1 Then
                        ClearDATA()
                        ICcheckID()
                    Else
                        IC_Start()
                    End If

                Else
                    ' The timer is off while three reader queries run. It comes back on only if
                    ' none returns "NULL"; the first "NULL" closes the reader and ends polling.
                    Pollreader.Enabled = False
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & CStr(69) & "," & CStr(71) & "," & CStr(70)) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & CStr(69) & "," & CStr(82) & "," & CStr(70)) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & CStr(69) & "," & CStr(71) & "," & CStr(79)) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    Pollreader.Enabled = True
                    InsrtMSG.Visible = True
                End If

            End If
        End If
    End Sub

#End Region

    Private Sub QrCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles QrCode.KeyPress


        ' Key code 13 is Enter; other keys do nothing here.
        If Asc(e.KeyChar) = 13 Then
            Panel3.Visible = False
            If QrCode.Text = "" Then
                InsrtMSG.Text = "請放上會員卡"
                InsrtMSG.Visible = True
                PressSTOP = False
                f8button.Enabled = True
                fungroup.Enabled = False
                vticket.ReadOnly = True
                If RF_ST = True Then
                    ' The isBusy check keeps start from being called while that poller is already
                    ' running.
                    If Not _cardPolling.isBusy() Then
                        _cardPolling.start(cbReader)
                    End If
                End If
                PressSTOP = False
                Pollreader.Enabled = True
            Else
                Call Post_Data()
            End If


        End If
    End Sub

End Class
