Partial Public Class rfeditmember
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
        RF_Start()
    End Sub

    Private Sub cardPolling_OnCardRemoved(ByVal sender As Object, ByVal e As CardPollingEventArg)
        CardRD = False
    End Sub

    Private Sub cardPolling_OnError(ByVal sender As Object, ByVal e As CardPollingErrorEventArg)
        MessageBox.Show(e.errorMessage)
    End Sub
End Class
