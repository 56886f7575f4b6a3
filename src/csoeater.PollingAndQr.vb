' Polls a card reader on a timer and handles scanned QR input for member checks. While VIP_ST is
' set, each Pollreader tick opens the reader if needed and looks for a card. A found card stops
' the timer and any RF polling, then goes to member creation or to IC_Start. With no card, the
' timer stays off until three reader commands succeed. Pressing Enter in QrCode with empty text
' re-arms this card wait; otherwise the scan goes to Post_Data.
Imports QRCoder
Imports System.Drawing.Imaging
Imports SrCardReader

Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

    Private Sub Pollreader_Tick(sender As Object, e As EventArgs) Handles Pollreader.Tick

        ' 如果查验通过、则监测IC是否已经放置到阅读位置
        If VIP_ST Then

            ' The stop request is checked before any reader access, so a stop closes the reader
            ' without polling again.
            If PressSTOP Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                IcCloseReader()
                Exit Sub
            End If

            If Not ReaderReady Then
                IcOpenReader()
            End If


            ' If opening left ReaderReady false, the tick ends with the timer still enabled and
            ' the next tick retries.
            If ReaderReady Then

                ' IC卡版本

                If IcCardIn() Then
                    ' The timer goes off first, so no further ticks fire while the card is
                    ' handled.
                    Pollreader.Enabled = False
                    InsrtMSG.Visible = False
                    If RF_ST Then
                        _cardPolling.StopPolling()
                    End If


                    If CKID = 1 Then
                        ClearDATA()
                        ICcheckID()   '  建立会员
                    Else
                        IC_Start()
                    End If
                Else
                    ' The timer stays off while the reader commands run and comes back on only if
                    ' all three succeed.
                    Pollreader.Enabled = False

                    ' The hex literals join as decimal text, so this sends "4,69,71,70". Any
                    ' "NULL" reply closes the reader and ends polling.
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & &H45 & "," & &H47 & "," & &H46) = "NULL" Then

                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If

                    If Pcoin_Data.ICreader_DATA(Reader, "4," & &H45 & "," & &H52 & "," & &H46) = "NULL" Then '启动ID卡检测

                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If

                    If Pcoin_Data.ICreader_DATA(Reader, "4," & &H45 & "," & &H47 & "," & &H4F) = "NULL" Then  '检查ID卡位置时

                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If

                    Pollreader.Enabled = True
                    InsrtMSG.Visible = True 'vip check proceed
                End If
            End If

        End If
    End Sub

    Private Sub QrCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles QrCode.KeyPress

        ' Character 13 is Enter, which ends a scan.
        If Asc(e.KeyChar) = 13 Then
            Panel3.Visible = False

            ' An empty scan switches to waiting for a card: it locks the function group, makes
            ' vticket read-only and restarts polling.
            If QrCode.Text = "" Then  '' 扫描时无内容
                InsrtMSG.Text = "請放上會員卡"
                InsrtMSG.Visible = True
                PressSTOP = False
                f8button.Enabled = True
                fungroup.Enabled = False
                vticket.ReadOnly = True
                If RF_ST Then
                    ' Polling starts only when it is not already busy, so it is never started
                    ' twice.
                    If Not _cardPolling.isBusy() Then
                        _cardPolling.start(cbReader)
                    End If
                End If
                PressSTOP = False
                Pollreader.Enabled = True
                Exit Sub
            End If

            Post_Data()

        End If
    End Sub

End Class
