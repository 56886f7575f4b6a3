Imports System.Threading

''' <summary>
''' Polls one PC/SC reader on a background thread and raises OnCardFound / OnCardRemoved /
''' OnError on the thread that called start (its SynchronizationContext), or directly if it has none.
''' </summary>
Public Class CardPolling
    Public Event OnCardFound As CardStatusChangeDelegate
    Public Event OnCardRemoved As CardStatusChangeDelegate
    Public Event OnError As CardPollingErrorDelegate

    Private _thread As Thread
    ''' <summary>
    ''' Captured in start; Nothing when start runs on a thread without one, and then Raise calls
    ''' handlers directly on the poll thread.
    ''' </summary>
    Private _context As SynchronizationContext
    ' Bumped by start and StopPolling: a poll thread or a queued event of an older session is dropped.
    Private _session As Integer
    ''' <summary>
    ''' Cleared by StopPolling, by a failing start, or by a poll error of the current session only.
    ''' </summary>
    Private _busy As Boolean

    ''' <summary>
    ''' StopPolling runs first so only one poll thread belongs to the current session; Poll unpacks
    ''' the array by position: session, then reader name.
    ''' </summary>
    Public Sub start(ByVal readerName As String)
        Try
            StopPolling()
            _context = SynchronizationContext.Current
            ' StopPolling already bumped the counter, so a restart moves it twice, for example 3
            ' to 5; a thread still holding 3 leaves its loop on its next pass.
            _session = _session + 1
            _busy = True
            _thread = New Thread(AddressOf Poll)
            _thread.IsBackground = True
            _thread.Start(New Object() {_session, readerName})
        Catch ex As Exception
            _busy = False
        End Try
    End Sub

    Public Sub StopPolling()
        _session = _session + 1
        _busy = False
        ' Waits at most one second; skipped on the poll thread itself, where a handler called
        ' without a context would otherwise wait for its own thread.
        If _thread IsNot Nothing AndAlso _thread IsNot Thread.CurrentThread Then _thread.Join(1000)
        _thread = Nothing
    End Sub

    Public Function isBusy() As Boolean
        Return _busy
    End Function

    Private Sub Poll(ByVal arg As Object)
        Dim session As Integer = arg(0)
        Dim state As New SCARD_READERSTATE
        Dim hContext As Integer
        Dim present As Boolean = False
        Dim retCode As Integer
        state.RdrName = arg(1)
        ' UNAWARE makes the first wait return at once with the reader's state, so a card already
        ' in place raises OnCardFound.
        state.RdrCurrState = SCARD_STATE_UNAWARE
        state.ATRValue = New Byte(36) {}
        retCode = SCardEstablishContext(SCARD_SCOPE_USER, 0, 0, hContext)
        Do While retCode = SCARD_S_SUCCESS AndAlso session = _session
            retCode = SCardGetStatusChange(hContext, 100, state, 1)
            If retCode = SCARD_E_TIMEOUT Then
                retCode = SCARD_S_SUCCESS
            ElseIf retCode = SCARD_S_SUCCESS Then
                ' Feeding the event state back, minus CHANGED, makes the next 100 ms wait return
                ' only on a new change.
                state.RdrCurrState = state.RdrEventState And Not SCARD_STATE_CHANGED
                ' Only a flip of PRESENT against the last known state raises: with present False,
                ' an inserted card gives True, which differs, so CARD_FOUND is sent.
                If ((state.RdrEventState And SCARD_STATE_PRESENT) <> 0) <> present Then
                    present = Not present
                    Raise(session, New CardPollingEventArg(state.RdrName, If(present, CARD_STATUS.CARD_FOUND, CARD_STATUS.CARD_NOT_FOUND)))
                End If
            End If
        Loop
        If hContext <> 0 Then SCardReleaseContext(hContext)
        If retCode <> SCARD_S_SUCCESS Then
            ' A stale thread leaves _busy alone; a loop ended by a stop keeps retCode at success
            ' and raises nothing.
            If session = _session Then _busy = False
            Raise(session, New CardPollingErrorEventArg(Pcoin_Data.GetScardErrMsg(retCode), retCode))
        End If
    End Sub

    Private Sub Raise(ByVal session As Integer, ByVal e As EventArgs)
        If _context Is Nothing Then
            Dispatch(New Object() {session, e})
        Else
            _context.Post(AddressOf Dispatch, New Object() {session, e})
        End If
    End Sub

    Private Sub Dispatch(ByVal arg As Object)
        ' Checked again because StopPolling or start may run between Post and this call.
        If arg(0) <> _session Then Exit Sub
        If TypeOf arg(1) Is CardPollingErrorEventArg Then
            RaiseEvent OnError(Me, arg(1))
        ElseIf arg(1).status = CARD_STATUS.CARD_FOUND Then
            RaiseEvent OnCardFound(Me, arg(1))
        Else
            RaiseEvent OnCardRemoved(Me, arg(1))
        End If
    End Sub
End Class

Public Class CardPollingEventArg
    Inherits EventArgs
    Public reader As String
    Public status As CARD_STATUS

    Public Sub New(ByVal reader As String, ByVal status As CARD_STATUS)
        Me.reader = reader
        Me.status = status
    End Sub
End Class

Public Class CardPollingErrorEventArg
    Inherits EventArgs
    Public errorMessage As String
    Public errorCode As Integer

    Public Sub New(ByVal errorMessage As String, ByVal errorCode As Integer)
        Me.errorMessage = errorMessage
        Me.errorCode = errorCode
    End Sub
End Class
