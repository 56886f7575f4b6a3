' Polls an IC card reader on a timer while VIP_ST is set, opening it if needed and waiting for a
' card. On insertion it stops the timer, stops RF polling if RF_ST is set, and calls IC_ComBo or
' IC_Zero depending on ReadCardOnly.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Net.Mail
Imports GenCode128
Imports QRCoder
Imports SrCardReader
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports EZWeb

Partial Public Class combocard
    Inherits System.Windows.Forms.Form

    Private Sub Pollreader_Tick(sender As Object, e As EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            ' PressSTOP takes priority: it stops the timer and closes the reader before any card
            ' check.
            If PressSTOP = True Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                IcCloseReader()
            Else
                If ReaderReady = False Then
                    ' A successful open is tested again in the same tick, so a card present now is
                    ' detected without waiting for the next tick.
                    IcOpenReader()
                End If
                If ReaderReady = True Then
                    If IcCardIn() = True Then
                        Pollreader.Enabled = False
                        InsrtMSG.Visible = False
                        If RF_ST = True Then
                            _cardPolling.StopPolling()
                        End If
                        If ReadCardOnly = 1 Then
                            IC_ComBo()
                        Else
                            IC_Zero()
                        End If
                    Else
                        ' The timer stays off while the reader is queried and is re-enabled only
                        ' if no query returns "NULL".
                        Pollreader.Enabled = False
                        ' The query is "4," plus ASCII codes, e.g. E, G, F give "4,69,71,70".
                        ' Queries run in order, and the first "NULL" closes the reader and skips
                        ' the rest.
                        If ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) = "NULL" Then
                            Pollreader.Enabled = False
                            IcCloseReader()
                            InsrtMSG.Visible = False
                        ElseIf ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) = "NULL" Then
                            Pollreader.Enabled = False
                            IcCloseReader()
                            InsrtMSG.Visible = False
                        ElseIf ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("O")) = "NULL" Then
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

End Class
