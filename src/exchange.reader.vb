Partial Public Class exchange
    ' Failed-issue log of ReNewRf_Card: a ring of 64 entries (card, member, yyMMdd, HH:mm, "6"),
    ' kept when Class_Special is "01".
    Dim Member_Ptr As Integer
    Dim Member_Data(63, 4) As String
    Dim Class_Special As String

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
        Select Case ReadCardOnly
            Case 2
                CardDES()
            Case 3
                ReNewRf_Card()
            Case 4
                RF_ID()
            Case Else
                RF_Start()
        End Select
    End Sub

    Private Sub cardPolling_OnCardRemoved(ByVal sender As Object, ByVal e As CardPollingEventArg)
        CardRD = False
    End Sub
End Class
