Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading
Imports OmronDriver131.Common

Namespace Omron
''' <summary>
''' What FINSHostLinkCom and HostLinkCom share: the port settings, one HostLinkDataLinkLayer, and
''' requests sent one at a time in the order made. With AsyncMode on, calls return at once and the
''' outcome comes through DataReceived (reads only) or ComError, on the SynchronizingObject's thread
''' when one is set. With it off, calls wait for the reply and return it, or throw a
''' PlcDriverException. A request without a reply fails after ReplyTimeout milliseconds.
''' </summary>
Public MustInherit Class OmronComComponent
    Inherits Component
    Implements IComComponent

    ''' <summary>
    ''' Raised for reads made through ReadAny that succeed while AsyncMode is on. Subscription reads
    ''' go to their own callback instead, and writes raise nothing on success.
    ''' </summary>
    Public Event DataReceived As EventHandler(Of PlcComEventArgs)
    ''' <summary>
    ''' Raised for failed asynchronous requests, with the request's Key as TransactionNumber, and
    ''' for link errors that no pending request claims.
    ''' </summary>
    Public Event ComError As EventHandler(Of PlcComErrorEventArgs)

    ''' <summary>
    ''' One exchange from Submit to Complete. Prepare fills Key or Header and Fins or Frame. Decode
    ''' and Complete set Reply, EndCode and ErrorMessage, and Done releases a synchronous caller.
    ''' </summary>
    Friend Class Request
        Public Address As OmronPlcAddress
        Public IsWrite As Boolean
        Public Sync As Boolean
        ''' <summary>
        ''' The FINS SID in FINSHostLinkCom. HostLinkCom never sets it, so its errors carry
        ''' transaction number 0 and its replies are matched by Header instead.
        ''' </summary>
        Public Key As Integer
        Public Header As String
        Public Fins As FINSFrame
        Public Frame As Byte()
        Public Poll As Subscription
        ''' <summary>
        ''' Stays at MaxValue until Pump's send returns, so the watchdog cannot time out a request
        ''' that is still being sent.
        ''' </summary>
        Public Deadline As DateTime = DateTime.MaxValue
        Public Done As New ManualResetEvent(False)
        Public Reply As PlcComEventArgs
        Public EndCode As String
        Public ErrorMessage As String
    End Class

    ''' <summary>
    ''' A polled read. NextPoll starts at the default DateTime, so a new subscription is read on the
    ''' next watchdog tick. Busy stays set from the tick that queues a read until Complete clears
    ''' it.
    ''' </summary>
    Friend Class Subscription
        Public Address As OmronPlcAddress
        Public PollRate As Integer
        Public Callback As EventHandler(Of PlcComEventArgs)
        Public NextPoll As DateTime
        Public Busy As Boolean
    End Class

    ''' <summary>
    ''' Created by Pump from the m_ fields and dropped by Change, Dispose or a -1 error. Both event
    ''' handlers ignore events whose sender is no longer this layer.
    ''' </summary>
    Private WithEvents Link As HostLinkDataLinkLayer
    ''' <summary>
    ''' Set when the port could not be opened; Pump discards the layer before its next send.
    ''' </summary>
    Private Broken As Boolean
    Private IsDisposed As Boolean
    ''' <summary>
    ''' At most one request is outstanding; Pump sends the next from Waiting only after Finish
    ''' clears this.
    ''' </summary>
    Private InFlight As Request
    Private ReadOnly Waiting As New Queue(Of Request)
    ''' <summary>
    ''' Guards InFlight, Waiting, Link, Broken, IsDisposed and the subscription table; events and
    ''' disposal of old layers happen outside it.
    ''' </summary>
    Private ReadOnly Gate As New Object
    Private ReadOnly Subscriptions As New Dictionary(Of Integer, Subscription)
    Private LastSubscription As Integer
    ''' <summary>
    ''' Fires every 100 ms from construction on. TickGate keeps two ticks from overlapping.
    ''' </summary>
    Private ReadOnly Watchdog As Timer
    Private ReadOnly TickGate As New Object

    Private m_PortName As String = "COM1"
    Private m_BaudRate As Integer = 9600
    Private m_DataBits As Integer = 7
    Private m_Parity As Parity = Parity.Even
    Private m_StopBits As StopBits = StopBits.Two
    Private m_UnitNumber As Byte

    Protected Sub New()
        ' Timeouts and subscription polls depend on this timer alone.
        Watchdog = New Timer(AddressOf Watchdog_Tick, Nothing, 100, 100)
    End Sub

    Protected Sub New(container As IContainer)
        Me.New()
        ' The container then disposes this component along with itself.
        container.Add(Me)
    End Sub

#Region "Settings"
    ''' <summary>"COM1" and the like, or a host name or IP address (any name with a ".") for the
    ''' network path, TCP port 5000.</summary>
    Public Property PortName As String
        Get
            Return m_PortName
        End Get
        Set(value As String)
            Change(m_PortName, value)
        End Set
    End Property
    Public Property BaudRate As Integer
        Get
            Return m_BaudRate
        End Get
        Set(value As Integer)
            Change(m_BaudRate, value)
        End Set
    End Property
    Public Property DataBits As Integer
        Get
            Return m_DataBits
        End Get
        Set(value As Integer)
            Change(m_DataBits, value)
        End Set
    End Property
    Public Property Parity As Parity
        Get
            Return m_Parity
        End Get
        Set(value As Parity)
            Change(m_Parity, value)
        End Set
    End Property
    Public Property StopBits As StopBits
        Get
            Return m_StopBits
        End Get
        Set(value As StopBits)
            Change(m_StopBits, value)
        End Set
    End Property
    ''' <summary>The Host Link unit number, "@00" for 0.</summary>
    Public Property UnitNumber As Byte
        Get
            Return m_UnitNumber
        End Get
        Set(value As Byte)
            Change(m_UnitNumber, value)
        End Set
    End Property

    Public Property AsyncMode As Boolean
    ''' <summary>Words are read and written as four hex digits ("0425") rather than as unsigned
    ''' decimal numbers ("1061"). Bits are always "0" or "1".</summary>
    Public Property TreatDataAsHex As Boolean
    Public Property SynchronizingObject As ISynchronizeInvoke
    Public Property Tag As Object
    Public Property ReplyTimeout As Integer = 2500
    Public Property DisableSubscriptions As Boolean Implements IComComponent.DisableSubscriptions
    ''' <summary>When above 0, the poll rate of every subscription, in milliseconds.</summary>
    Public Property PollRateOverride As Integer

    ''' <summary>A changed setting takes effect with a new data link layer at the next request.</summary>
    Private Sub Change(Of T)(ByRef field As T, value As T)
        ' The new value is read only when Pump builds the next layer. A request in flight on the
        ' dropped layer gets its reply ignored and ends through the watchdog timeout.
        field = value
        Dim old As HostLinkDataLinkLayer
        SyncLock Gate
            old = Link
            Link = Nothing
        End SyncLock
        ' Disposed outside Gate so a slow port close does not block other threads.
        If old IsNot Nothing Then old.Dispose()
    End Sub
#End Region

#Region "Requests"
    Public Function ReadAny(startAddress As String) As String Implements IComComponent.ReadAny
        ' In async mode the array is Nothing, and so is the result.
        Dim values() As String = ReadAny(startAddress, 1)
        Return If(values Is Nothing, Nothing, values(0))
    End Function

    Public Function ReadAny(startAddress As String, numberOfElements As Integer) As String() Implements IComComponent.ReadAny
        Dim r As Request = Submit(New OmronPlcAddress(startAddress, numberOfElements), Nothing, Nothing)
        ' In async mode this is Nothing; the values arrive later through DataReceived.
        Return If(Not r.Sync OrElse r.Reply Is Nothing, Nothing, r.Reply.Values.ToArray)
    End Function

    Public Function WriteData(startAddress As String, dataToWrite As String) As String Implements IComComponent.WriteData
        Return WriteData(New OmronPlcAddress(startAddress, 1), New String() {dataToWrite})
    End Function

    ''' <summary>
    ''' Writes the first address.NumberOfElements values. Returns the end code when AsyncMode is off.
    ''' </summary>
    Public Function WriteData(address As OmronPlcAddress, values() As String) As String
        ' Values past NumberOfElements are ignored, because Submit takes only that many.
        If values Is Nothing OrElse values.Length < address.NumberOfElements Then Throw New PlcDriverException("Fewer values than elements to write at " & address.Address)
        ' In async mode Submit returns before any reply, so this is Nothing.
        Return Submit(address, values, Nothing).EndCode
    End Function

    Public Function Subscribe(plcAddress As String, numberOfElements As Short, pollRate As Integer, callback As EventHandler(Of PlcComEventArgs)) As Integer Implements IComComponent.Subscribe
        ' OmronPlcAddress throws here for a bad address or a count below 1, so nothing is
        ' registered.
        Dim s As New Subscription With {.Address = New OmronPlcAddress(plcAddress, numberOfElements), .PollRate = pollRate, .Callback = callback}
        SyncLock Gate
            ' Ids start at 1 and are never reused after Unsubscribe.
            LastSubscription += 1
            Subscriptions.Add(LastSubscription, s)
            Return LastSubscription
        End SyncLock
    End Function

    Public Function Unsubscribe(id As Integer) As Integer Implements IComComponent.Unsubscribe
        SyncLock Gate
            ' An unknown id does nothing. A read already queued for a removed subscription still
            ' completes and calls its callback.
            Subscriptions.Remove(id)
        End SyncLock
        Return 0
    End Function

    ''' <summary>Builds the request's frame (Fins or Frame) and sets Key or Header.</summary>
    Friend MustOverride Sub Prepare(r As Request, words() As Integer)
    ''' <summary>
    ''' Decides whether a received frame belongs to the request in flight; frames that fail are
    ''' dropped without ending it.
    ''' </summary>
    Friend MustOverride Function IsReplyTo(r As Request, e As PlcComEventArgs) As Boolean
    ''' <summary>Checks the reply and adds the values read; throws PlcDriverException when it fails.</summary>
    Friend MustOverride Sub Decode(r As Request, raw() As Byte, values As List(Of String))

    Private Function Submit(address As OmronPlcAddress, values() As String, poll As Subscription) As Request
        If IsDisposed Then Throw New ObjectDisposedException(Me.GetType.Name)
        ' Subscription polls never block, even when AsyncMode is off.
        Dim r As New Request With {.Address = address, .IsWrite = values IsNot Nothing, .Poll = poll, .Sync = Not AsyncMode AndAlso poll Is Nothing}
        Dim words() As Integer = Nothing
        ' Values are converted before locking, so a bad value throws before anything is queued.
        If values IsNot Nothing Then words = values.Take(address.NumberOfElements).Select(Function(v) ToWord(v, address)).ToArray
        SyncLock Gate
            ' Runs under Gate because FINSHostLinkCom advances its SID counter here. If Prepare
            ' throws, the request is never queued.
            Prepare(r, words)
            Waiting.Enqueue(r)
        End SyncLock
        ' Sends this request at once, or leaves it queued behind the one in flight.
        Pump()
        If r.Sync Then
            ' Released by Complete, which runs after a reply, an error or a watchdog timeout, or
            ' by Dispose.
            r.Done.WaitOne()
            If r.ErrorMessage IsNot Nothing Then Throw New PlcDriverException(r.ErrorMessage)
        End If
        Return r
    End Function

    Friend Function ToText(word As Integer) As String
        ' The word 1061 gives "0425" in hex mode and "1061" otherwise.
        Return If(TreatDataAsHex, word.ToString("X4"), word.ToString)
    End Function

    Private Function ToWord(text As String, address As OmronPlcAddress) As Integer
        ' Blank or whitespace-only text writes 0.
        If String.IsNullOrWhiteSpace(text) Then Return 0
        Dim value As Integer
        Try
            value = If(TreatDataAsHex, Convert.ToInt32(text.Trim, 16), CInt(text.Trim))
        Catch ex As Exception
            Throw New PlcDriverException("Invalid value """ & text & """ for " & address.Address)
        End Try
        ' Accepts -32768 to 65535. The mask turns negatives into their 16-bit form, so -2 becomes
        ' 65534.
        If value < -32768 OrElse value > &HFFFF Then Throw New PlcDriverException("Value " & text & " does not fit a word at " & address.Address)
        Return value And &HFFFF
    End Function

    ''' <summary>Sends the next waiting request when none is in flight.</summary>
    Private Sub Pump()
        Dim r As Request
        Dim l As HostLinkDataLinkLayer
        Dim old As HostLinkDataLinkLayer = Nothing
        SyncLock Gate
            ' Finish calls Pump again after every completion, so the queue drains one request at a
            ' time.
            If IsDisposed OrElse InFlight IsNot Nothing OrElse Waiting.Count = 0 Then Return
            r = Waiting.Dequeue
            InFlight = r
            ' A layer broken by a -1 error is replaced here, at the next send, not in the error
            ' handler.
            If Broken Then old = Link : Link = Nothing : Broken = False
            If Link Is Nothing Then Link = New HostLinkDataLinkLayer With {.BaudRate = m_BaudRate, .PortName = m_PortName, .Parity = m_Parity, .DataBits = m_DataBits, .StopBits = m_StopBits, .UnitNumber = m_UnitNumber}
            l = Link
        End SyncLock
        If old IsNot Nothing Then old.Dispose()
        Try
            ' A send that throws ends the request at once with the exception text, and Finish then
            ' moves on to the next request.
            If r.Fins IsNot Nothing Then l.SendFinsFrame(r.Fins) Else l.SendData(r.Frame)
        Catch ex As Exception
            Finish(r, Nothing, ex.Message)
            Return
        End Try
        ' The timeout counts from the end of the send, so time spent sending is not counted.
        r.Deadline = DateTime.UtcNow.AddMilliseconds(ReplyTimeout)
    End Sub

    Private Sub Finish(r As Request, reply As PlcComEventArgs, errorMessage As String)
        SyncLock Gate
            ' A reply, an error and a timeout can race for the same request; only the first one
            ' ends it, and the others return here.
            If InFlight IsNot r Then Return
            InFlight = Nothing
        End SyncLock
        Try
            Complete(r, reply, errorMessage)
        Finally
            ' Runs in Finally so the queue keeps moving even when a handler called by Complete
            ' throws.
            Pump()
        End Try
    End Sub

    Private Sub Complete(r As Request, reply As PlcComEventArgs, errorMessage As String)
        r.Reply = reply
        r.ErrorMessage = errorMessage
        ' Lets the watchdog queue this subscription's next read.
        If r.Poll IsNot Nothing Then r.Poll.Busy = False
        If r.Sync Then
            ' Synchronous callers get errors as exceptions from Submit, so no event is raised for
            ' them.
            r.Done.Set()
        ElseIf errorMessage IsNot Nothing Then
            ' The message is prefixed with the caller's address text, e.g. "D100: No Response from
            ' PLC".
            Report(ComErrorEvent, New PlcComErrorEventArgs(0, r.Address.Address & ": " & errorMessage, r.Key))
        ElseIf Not r.IsWrite Then
            Report(If(r.Poll Is Nothing, DataReceivedEvent, r.Poll.Callback), reply)
        End If
    End Sub

    Private Sub Report(Of T As EventArgs)(handler As EventHandler(Of T), e As T)
        If handler Is Nothing Then Return
        Dim target As ISynchronizeInvoke = SynchronizingObject
        ' BeginInvoke does not wait for the handler. Without a target, handlers run on the thread
        ' that finished the request: the link's thread, the watchdog's or the submitter's.
        If target IsNot Nothing AndAlso target.InvokeRequired Then
            Try
                target.BeginInvoke(handler, New Object() {Me, e})
            Catch ex As InvalidOperationException
                ' The form is gone; nobody is left to tell.
            End Try
        Else
            handler(Me, e)
        End If
    End Sub
#End Region

#Region "Data link events"
    Private Sub Link_DataReceived(sender As Object, e As PlcComEventArgs) Handles Link.DataReceived
        Dim r As Request
        SyncLock Gate
            r = InFlight
        End SyncLock
        ' A frame that matches nothing leaves the request in flight until a matching reply arrives
        ' or the timeout expires.
        If sender IsNot Link OrElse r Is Nothing OrElse Not IsReplyTo(r, e) Then Return
        Dim reply As New PlcComEventArgs(e.RawData, r.Address.Address, r.Key)
        Dim errorMessage As String = Nothing
        Try
            ' When Decode fails, the reply is still passed on with the error message. A
            ' synchronous caller then throws, and an async one gets ComError.
            Decode(r, e.RawData, reply.Values)
        Catch ex As PlcDriverException
            errorMessage = ex.Message
        End Try
        Finish(r, reply, errorMessage)
    End Sub

    ''' <summary>
    ''' -1 means the port could not be opened: every waiting request fails and the next one starts
    ''' over with a new data link layer. Other errors end the request in flight they belong to.
    ''' </summary>
    Private Sub Link_ComError(sender As Object, e As PlcComErrorEventArgs) Handles Link.ComError
        If sender IsNot Link Then Return
        Dim failed As New List(Of Request)
        SyncLock Gate
            ' The port could not be opened, so the request in flight and every waiting request
            ' fail together.
            If e.TransactionNumber = -1 Then
                Broken = True
                If InFlight IsNot Nothing Then failed.Add(InFlight)
                failed.AddRange(Waiting)
                Waiting.Clear()
                InFlight = Nothing
            ElseIf InFlight IsNot Nothing AndAlso (e.TransactionNumber = 0 OrElse e.TransactionNumber = InFlight.Key) Then
                failed.Add(InFlight)
            End If
        End SyncLock
        If e.TransactionNumber = -1 Then
            For Each r As Request In failed
                ' Complete is used rather than Finish because InFlight is already cleared and the
                ' queue is empty; the next Submit starts a new layer.
                Complete(r, Nothing, e.ErrorMessage)
            Next
            ' With nothing pending, the error is passed on as it came, so the failure is still
            ' reported.
            If failed.Count = 0 Then Report(ComErrorEvent, e)
        ElseIf failed.Count > 0 Then
            ' Finish also sends the next waiting request.
            Finish(failed(0), Nothing, e.ErrorMessage)
        Else
            Report(ComErrorEvent, e)
        End If
    End Sub

    ''' <summary>Every 100 ms: times out the request in flight and sends due subscription reads.</summary>
    Private Sub Watchdog_Tick(state As Object)
        If Not Monitor.TryEnter(TickGate) Then Return
        Try
            Dim r As Request
            Dim due As New List(Of Subscription)
            SyncLock Gate
                r = InFlight
                For Each s As Subscription In Subscriptions.Values
                    ' With PollRateOverride 200, a subscription made with rate 1000 is read every
                    ' 200 ms.
                    Dim rate As Integer = If(PollRateOverride > 0, PollRateOverride, s.PollRate)
                    If Not DisableSubscriptions AndAlso Not s.Busy AndAlso DateTime.UtcNow >= s.NextPoll Then
                        s.Busy = True
                        ' The interval counts from when the read is queued, not from when its
                        ' reply arrives.
                        s.NextPoll = DateTime.UtcNow.AddMilliseconds(rate)
                        due.Add(s)
                    End If
                Next
            End SyncLock
            ' A timeout ends the request like an error: a synchronous caller throws, and an async
            ' request raises ComError.
            If r IsNot Nothing AndAlso DateTime.UtcNow > r.Deadline Then Finish(r, Nothing, "No Response from PLC")
            For Each s As Subscription In due
                ' Each poll is queued behind any pending requests and never blocks this thread.
                Submit(s.Address, Nothing, s)
            Next
        Catch ex As Exception
            ' A disposed component or a failed poll; the next tick tries again.
        Finally
            Monitor.Exit(TickGate)
        End Try
    End Sub
#End Region

    ''' <summary>Closes the port and stops the sender thread; waiting synchronous calls fail.</summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Later calls skip straight to the base class.
        If disposing AndAlso Not IsDisposed Then
            Dim old As HostLinkDataLinkLayer
            Dim left As New List(Of Request)
            SyncLock Gate
                ' Once this is set under Gate, Submit throws and Pump sends nothing more.
                IsDisposed = True
                old = Link
                Link = Nothing
                If InFlight IsNot Nothing Then left.Add(InFlight)
                left.AddRange(Waiting)
                Waiting.Clear()
                InFlight = Nothing
            End SyncLock
            ' After this, no timeouts or polls run, so released requests cannot be completed
            ' again.
            Watchdog.Dispose()
            ' Only synchronous callers are woken, and they throw. Pending async requests and polls
            ' end with no event.
            For Each r As Request In left.Where(Function(x) x.Sync)
                r.ErrorMessage = "The driver was disposed"
                r.Done.Set()
            Next
            ' The port is closed after the waiting callers are released.
            If old IsNot Nothing Then old.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
