Imports System.Threading

''' <summary>
''' One queued call: the pool runs m_pDelegate with m_pInput and keeps the return value in
''' m_oOutput (Nothing when the call threw).
''' </summary>
Public Class ThreadPoolWorkItem
    Public m_sName As String
    Public m_pDelegate As [Delegate]
    Public m_pInput As Object()
    Public m_oOutput As Object
End Class

''' <summary>
''' A small pool of worker threads. Every call queued with InsertWorkItem runs on a worker and
''' comes back exactly once through ExtractWorkItem.
''' </summary>
Public Class XYThreadPool
    Private ReadOnly m_oLock As New Object
    Private ReadOnly m_qPending As New Queue(Of ThreadPoolWorkItem)
    Private ReadOnly m_qFinished As New Queue(Of ThreadPoolWorkItem)
    Private m_iThreadCount As Integer
    ''' <summary>
    ''' Raised by StopThreadPool: workers of an older start end, and results they finish later
    ''' are dropped.
    ''' </summary>
    Private m_iGeneration As Integer

    ''' <summary>
    ''' Starts minThreads workers, or more up to maxThreads but never above 16: the calls mostly
    ''' wait on the network.
    ''' </summary>
    Public Sub StartThreadPool(ByVal minThreads As Integer, ByVal maxThreads As Integer)
        SyncLock m_oLock
            m_iThreadCount = Math.Max(minThreads, Math.Min(maxThreads, 16))
            For i As Integer = 1 To m_iThreadCount
                Dim t As New Thread(AddressOf WorkerLoop)
                t.IsBackground = True
                t.Start(m_iGeneration)
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' Ends the workers and drops every queued and finished item.
    ''' </summary>
    Public Sub StopThreadPool()
        SyncLock m_oLock
            m_iGeneration += 1
            m_iThreadCount = 0
            m_qPending.Clear()
            m_qFinished.Clear()
            Monitor.PulseAll(m_oLock)
        End SyncLock
    End Sub

    Public Function GetThreadCount() As Integer
        Return m_iThreadCount
    End Function

    Public Sub InsertWorkItem(ByVal name As String, ByVal method As [Delegate], ByVal inputs() As Object, ByVal flag As Boolean)
        SyncLock m_oLock
            m_qPending.Enqueue(New ThreadPoolWorkItem With {.m_sName = name, .m_pDelegate = method, .m_pInput = inputs})
            Monitor.PulseAll(m_oLock)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns the next finished item, or Nothing while none is finished.
    ''' </summary>
    Public Function ExtractWorkItem() As ThreadPoolWorkItem
        SyncLock m_oLock
            If m_qFinished.Count = 0 Then
                Monitor.Wait(m_oLock, 10)
                If m_qFinished.Count = 0 Then Return Nothing
            End If
            Return m_qFinished.Dequeue()
        End SyncLock
    End Function

    Private Sub WorkerLoop(ByVal startGeneration As Object)
        Dim generation As Integer = CInt(startGeneration)
        Do
            Dim item As ThreadPoolWorkItem
            SyncLock m_oLock
                While m_qPending.Count = 0 AndAlso generation = m_iGeneration
                    Monitor.Wait(m_oLock)
                End While
                If generation <> m_iGeneration Then Exit Do
                item = m_qPending.Dequeue()
            End SyncLock
            Try
                item.m_oOutput = item.m_pDelegate.DynamicInvoke(item.m_pInput)
            Catch ex As Exception
            End Try
            SyncLock m_oLock
                If generation <> m_iGeneration Then Exit Do
                m_qFinished.Enqueue(item)
                Monitor.PulseAll(m_oLock)
            End SyncLock
        Loop
    End Sub
End Class
