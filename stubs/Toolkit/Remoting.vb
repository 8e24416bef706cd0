' Stand-in for the vendor DTM toolkit's call queues (MIDETRA.DTM.Remoting): they marshal delegate
' calls onto the thread of a GUI control through its ISynchronizeInvoke.
Imports System.ComponentModel

Namespace MIDETRA.DTM.Remoting
  Public Class CDelegateAsyncCallQueue
    Private ReadOnly m_Target As ISynchronizeInvoke
    Private ReadOnly m_Queue As New List(Of KeyValuePair(Of [Delegate], Object()))
    ''' <summary>Milliseconds a queued call waits before it is run on the target thread.</summary>
    Public QueueLatency As Integer

    Public Sub New(ByVal aTarget As ISynchronizeInvoke)
      m_Target = aTarget
    End Sub

    Public Function MarshalRequired() As Boolean
      Return m_Target.InvokeRequired
    End Function

    Public Function EventIsQueued(ByVal aDelegate As [Delegate], ByVal aArgs As Object()) As Boolean
      SyncLock m_Queue
        For Each entry As KeyValuePair(Of [Delegate], Object()) In m_Queue
          If entry.Key.Equals(aDelegate) AndAlso SameArgs(entry.Value, aArgs) Then Return True
        Next
      End SyncLock
      Return False
    End Function

    Private Shared Function SameArgs(ByVal a As Object(), ByVal b As Object()) As Boolean
      If a.Length <> b.Length Then Return False
      For i As Integer = 0 To a.Length - 1
        If Not Object.Equals(a(i), b(i)) Then Return False
      Next
      Return True
    End Function

    Public Sub QueueSubDelegate(ByVal aDelegate As [Delegate], ByVal aArgs As Object())
      SyncLock m_Queue
        m_Queue.Add(New KeyValuePair(Of [Delegate], Object())(aDelegate, aArgs))
      End SyncLock
      Dim latency As Integer = QueueLatency
      If latency > 0 Then
        Dim timer As System.Threading.Timer = Nothing
        timer = New System.Threading.Timer(Sub(state)
                                             timer.Dispose()
                                             PostFlush()
                                           End Sub, Nothing, latency, System.Threading.Timeout.Infinite)
      Else
        PostFlush()
      End If
    End Sub

    Private Sub PostFlush()
      Try
        m_Target.BeginInvoke(New MethodInvoker(AddressOf Flush), Nothing)
      Catch ex As InvalidOperationException
        ' The control is gone: nothing can run on its thread any more.
      End Try
    End Sub

    ''' <summary>Runs every queued call now, on the calling thread.</summary>
    Public Sub Flush()
      Dim calls As KeyValuePair(Of [Delegate], Object())()
      SyncLock m_Queue
        calls = m_Queue.ToArray()
        m_Queue.Clear()
      End SyncLock
      For Each entry As KeyValuePair(Of [Delegate], Object()) In calls
        entry.Key.DynamicInvoke(entry.Value)
      Next
    End Sub

    ''' <summary>Runs every queued call on the target thread and waits for them.</summary>
    Public Sub FlushSynchronized()
      If m_Target.InvokeRequired Then
        m_Target.Invoke(New MethodInvoker(AddressOf Flush), Nothing)
      Else
        Flush()
      End If
    End Sub

    Public Sub Clear()
      SyncLock m_Queue
        m_Queue.Clear()
      End SyncLock
    End Sub
  End Class

  Public Class CDelegateSyncCallQueue
    Private ReadOnly m_Target As ISynchronizeInvoke
    Private m_Cleared As Boolean

    Public Sub New(ByVal aTarget As ISynchronizeInvoke)
      m_Target = aTarget
    End Sub

    Public ReadOnly Property MarshalRequired() As Boolean
      Get
        Return m_Target.InvokeRequired
      End Get
    End Property

    ''' <summary>Runs the call on the target thread, waits, and returns its result.</summary>
    Public Function InvokeSynchronizeThread(ByVal aDelegate As [Delegate], ByVal aArgs As Object()) As Object
      If m_Cleared Then Return Nothing
      If m_Target.InvokeRequired Then Return m_Target.Invoke(aDelegate, aArgs)
      Return aDelegate.DynamicInvoke(aArgs)
    End Function

    Public Sub Clear()
      m_Cleared = True
    End Sub
  End Class
End Namespace
