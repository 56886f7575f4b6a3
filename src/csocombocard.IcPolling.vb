' On each timer tick, when VIP_ST is set, this handler polls an IC card reader, opens it when not
' ready and hands an inserted card to IC_ComBo or IC_Zero. If no card is present, three reader
' queries decide whether polling continues with the insert prompt shown or the reader closes.
Imports System.IO.Ports
Imports VBClasses
Imports System.Media
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports SrCardReader
Partial Public Class csocombocard
    Inherits System.Windows.Forms.Form

#Region "check coin"
    Private Sub Pollreader_Tick(sender As System.Object, e As System.EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            If PressSTOP = True Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                IcCloseReader()
            Else
                ' ReaderReady is checked again after the open attempt, so a card check runs on
                ' this tick only if it now reads True.
                If ReaderReady = False Then
                    IcOpenReader()
                End If
                If ReaderReady = True Then
                    If IcCardIn() = True Then
                        ' The timer is stopped before the card is handled, so later ticks don't
                        ' run during processing.
                        Pollreader.Enabled = False
                        InsrtMSG.Visible = False
                        If RF_ST = True Then
                            _cardPolling.StopPolling()
                        End If

                        ' A value of 1 selects IC_ComBo, and any other value selects IC_Zero.
                        If ReadCardOnly = 1 Then
                            IC_ComBo()
                        Else
                            IC_Zero()
                        End If
                    Else
                        Pollreader.Enabled = False
                        ' The queries run in order and stop at the first "NULL" reply, which
                        ' closes the reader. Only when none replies "NULL" does polling resume.
                        If Pcoin_Data.ICreader_DATA(Reader, "4," & 69 & "," & 71 & "," & 70) = "NULL" Then
                            Pollreader.Enabled = False
                            IcCloseReader()
                            InsrtMSG.Visible = False
                        ElseIf Pcoin_Data.ICreader_DATA(Reader, "4," & 69 & "," & 82 & "," & 70) = "NULL" Then
                            Pollreader.Enabled = False
                            IcCloseReader()
                            InsrtMSG.Visible = False
                        ElseIf Pcoin_Data.ICreader_DATA(Reader, "4," & 69 & "," & 71 & "," & 79) = "NULL" Then
                            Pollreader.Enabled = False
                            IcCloseReader()
                            InsrtMSG.Visible = False
                        Else
                            Pollreader.Enabled = True
                            InsrtMSG.Visible = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

#End Region

End Class
