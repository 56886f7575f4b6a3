''' <summary>
''' Event handler signatures for card polling errors, card status changes and APDU transmission.
''' </summary>
Public Delegate Sub CardPollingErrorDelegate(ByVal sender As Object, ByVal e As CardPollingErrorEventArg)

Public Delegate Sub CardStatusChangeDelegate(ByVal sender As Object, ByVal e As CardPollingEventArg)

Public Delegate Sub TransmitApduDelegate(ByVal sender As Object, ByVal e As TransmitApduEventArg)
