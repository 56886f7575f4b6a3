Partial Public Class eater
    ''' <summary>
    ''' Creates the RF poller and joins its events; the screen starts polling when it needs a card.
    ''' </summary>
    Sub InitReader(ByVal reader As String)
        cbReader = reader
        RfReaderName = reader
        _cardPolling = New CardPolling
        AddHandler _cardPolling.OnCardFound, AddressOf cardPolling_OnCardFound
        AddHandler _cardPolling.OnCardRemoved, AddressOf cardPolling_OnCardRemoved
        AddHandler _cardPolling.OnError, AddressOf cardPolling_OnError
        AddHandler FormClosed, Sub() _cardPolling.StopPolling() ' the poller ends with its screen
    End Sub

    ' A card on the RF reader runs the card routine of the current mode, as the IC poller does.
    Private Sub cardPolling_OnCardFound(ByVal sender As Object, ByVal e As CardPollingEventArg)
        CardRD = True
        connActive = True
        RfReaderName = cbReader
        If CKID = 1 Then
            ClearDATA()
            Check_IDcard()
        Else
            RF_Start()
        End If
    End Sub

    Private Sub cardPolling_OnCardRemoved(ByVal sender As Object, ByVal e As CardPollingEventArg)
        CardRD = False
    End Sub

    Private Sub cardPolling_OnError(ByVal sender As Object, ByVal e As CardPollingErrorEventArg)
        MessageBox.Show(e.errorMessage)
    End Sub

    Function IcOpenReader() As Integer
        Return IcLinkOpen(Reader, IC_Port, ReaderReady, PressSTOP)
    End Function

    Function IcCloseReader() As Integer
        Return IcLinkClose(Reader, ReaderReady)
    End Function

    ' Pollreader stays off; the caller turns it back on.
    Function IcCardIn() As Boolean
        Pollreader.Enabled = False
        Return IcLinkCardIn(Reader, PressSTOP)
    End Function
End Class
