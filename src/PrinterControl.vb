Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Keeps a raw TCP connection to the label printer on a worker thread of its own, reconnecting
''' every few seconds while it is down, and sends the queued label formats in order. Its events are
''' raised on that thread.
''' </summary>
Public Class PrinterControl

    ''' <summary>
    ''' Stopped is the value before Start and after Run ends; Initializing at the worker's start;
    ''' Idle after a connect or once the queue drains while connected; PrintingLabel while a label
    ''' is being sent; Faulted after a failed connect, a lost connection or a failed send.
    ''' </summary>
    Public Enum CtrlState
        Initializing
        Idle
        PrintingLabel
        Stopped
        Faulted
    End Enum

    Public Delegate Sub ConnectionStatusChangedDelegate(ByVal obj As PrinterControl, ByVal connected As Boolean)
    Public Delegate Sub StateChangeDelegate(ByVal obj As PrinterControl, ByVal state As CtrlState)
    Public Delegate Sub LabelPrintedDelegate(ByVal obj As PrinterControl, ByVal succeed As Boolean, ByVal info As String)
    Public Delegate Sub PrintQueueEmptyDelegate(ByVal obj As PrinterControl)

    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
    Public Event StateChange As StateChangeDelegate
    Public Event LabelPrinted As LabelPrintedDelegate
    Public Event PrintQueueEmpty As PrintQueueEmptyDelegate

    ''' <summary>
    ''' All in milliseconds. One connect attempt may take up to 2000; between passes of Run the
    ''' worker waits 3000 while disconnected and 250 while connected, so a queued label waits at
    ''' most about 250 ms once the printer is connected.
    ''' </summary>
    Private Const ConnectTimeout As Integer = 2000
    Private Const RetryInterval As Integer = 3000
    Private Const PollInterval As Integer = 250

    Private ReadOnly m_Config As SatoConfig
    Private ReadOnly m_Queue As New Queue(Of String)
    ''' <summary>
    ''' Only Shutdown sets it and nothing resets it, so a later Start ends its loop after the first
    ''' pass.
    ''' </summary>
    Private ReadOnly m_StopRequested As New ManualResetEvent(False)
    Private m_Thread As Thread
    ''' <summary>
    ''' Nothing whenever there is no connection; IsConnected reads only this, and only the worker
    ''' thread assigns it.
    ''' </summary>
    Private m_Client As TcpClient
    Private m_State As CtrlState = CtrlState.Stopped

    Public Sub New(ByVal config As SatoConfig)
        If config.UseSerialPort Then Throw New NotSupportedException("Only network label printers are supported.")
        m_Config = config
    End Sub

    Public ReadOnly Property IsConnected As Boolean
        Get
            Return m_Client IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property IsRunning As Boolean
        Get
            Return m_Thread IsNot Nothing AndAlso m_Thread.IsAlive
        End Get
    End Property

    Public Sub Start()
        ' A background thread does not keep the process alive at exit if Shutdown was never
        ' called.
        m_Thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "PrinterControl"}
        m_Thread.Start()
    End Sub

    ''' <summary>Queues a label format; the worker sends it.</summary>
    Public Sub SendLabelFormat(ByVal labelFormat As String)
        ' The worker dequeues from the same queue on its own thread, so both sides lock it.
        SyncLock m_Queue
            m_Queue.Enqueue(labelFormat)
        End SyncLock
    End Sub

    ''' <summary>Asks the worker to stop, without waiting.</summary>
    Public Sub Shutdown()
        m_StopRequested.Set()
    End Sub

    ''' <summary>True once the worker has ended.</summary>
    Public Function WaitForShutdown(ByVal milliseconds As Integer) As Boolean
        ' True at once if Start was never called, since there is no thread to wait for.
        Return m_Thread Is Nothing OrElse m_Thread.Join(milliseconds)
    End Function

    Public Function ShutdownWithWait(ByVal milliseconds As Integer) As Boolean
        Shutdown()
        Return WaitForShutdown(milliseconds)
    End Function

    Private Sub Run()
        SetState(CtrlState.Initializing)
        ' Each pass connects if needed, sends everything queued, then checks for a closed peer;
        ' WaitOne returns True as soon as Shutdown sets the event, otherwise it times out and the
        ' loop goes round again.
        Do
            If m_Client Is Nothing Then Connect()
            SendQueue()
            ' A readable socket with nothing to read means the printer closed the connection.
            If m_Client IsNot Nothing AndAlso m_Client.Client.Poll(0, SelectMode.SelectRead) AndAlso m_Client.Available = 0 Then
                Disconnect()
            End If
        Loop Until m_StopRequested.WaitOne(If(m_Client Is Nothing, RetryInterval, PollInterval))
        If m_Client IsNot Nothing Then m_Client.Close()
        m_Client = Nothing
        SetState(CtrlState.Stopped)
    End Sub

    Private Sub Connect()
        Dim client As New TcpClient
        Try
            ' Wait returns False if the connect has not finished within ConnectTimeout, and a
            ' refused or failed connect surfaces as an AggregateException; in both cases the
            ' unused client is closed below.
            If client.ConnectAsync(m_Config.Address, SatoConfig.Port).Wait(ConnectTimeout) Then
                m_Client = client
                SetState(CtrlState.Idle)
                RaiseEvent ConnectionStatusChanged(Me, True)
                Exit Sub
            End If
        Catch ex As AggregateException
            ' Refused or unreachable: the worker tries again after RetryInterval.
        End Try
        client.Close()
        ' Repeated failed attempts raise StateChange only once, as SetState ignores an unchanged
        ' state.
        SetState(CtrlState.Faulted)
    End Sub

    Private Sub Disconnect()
        m_Client.Close()
        m_Client = Nothing
        ' The client is cleared before the events, so a handler that reads IsConnected already
        ' sees False.
        SetState(CtrlState.Faulted)
        RaiseEvent ConnectionStatusChanged(Me, False)
    End Sub

    Private Sub SendQueue()
        Dim sent As Boolean = False
        Do
            Dim labelFormat As String
            ' The lock covers only the dequeue, not the network write, so SendLabelFormat never
            ' waits on the printer.
            SyncLock m_Queue
                If m_Queue.Count = 0 Then Exit Do
                labelFormat = m_Queue.Dequeue()
            End SyncLock
            sent = True
            SetState(CtrlState.PrintingLabel)
            Try
                ' A label dequeued while disconnected is reported as failed and dropped, not put
                ' back in the queue.
                If m_Client Is Nothing Then Throw New IOException("The printer is not connected.")
                ' Encoding.ASCII turns any non-ASCII character into "?".
                Dim data() As Byte = Encoding.ASCII.GetBytes(labelFormat)
                m_Client.GetStream().Write(data, 0, data.Length)
                RaiseEvent LabelPrinted(Me, True, String.Format("{0} bytes sent to {1}:{2}", data.Length, m_Config.Address, SatoConfig.Port))
            Catch ex As Exception
                RaiseEvent LabelPrinted(Me, False, ex.Message)
                ' After a failed write the connection is closed, so the labels left in this pass
                ' also fail, and Run tries to reconnect on its next pass.
                If m_Client IsNot Nothing Then Disconnect() Else SetState(CtrlState.Faulted)
            End Try
        Loop
        ' PrintQueueEmpty is raised only after a pass that took at least one label, not on every
        ' idle poll; Idle is restored only if the connection survived, otherwise the state stays
        ' Faulted.
        If sent Then
            RaiseEvent PrintQueueEmpty(Me)
            If m_Client IsNot Nothing Then SetState(CtrlState.Idle)
        End If
    End Sub

    Private Sub SetState(ByVal state As CtrlState)
        If state = m_State Then Exit Sub
        m_State = state
        RaiseEvent StateChange(Me, state)
    End Sub

End Class
