' Replaces the RenleTro thread helpers (ThreadManager, BlockingQueue). They live in RenleTro.Utility,
' which both subclasses import: a namespace named RenleTro.Threading would hide System.Threading in
' the files that import RenleTro. Written from their callers in src/.
Imports System.Threading
Imports RenleTro.Logger

Namespace RenleTro.Utility

    ''' <summary>Owns one worker thread that runs the subclass's ThreadMain until the exit event is set.</summary>
    Public MustInherit Class ThreadManager
        Implements IDisposable

        ''' <summary>Set when the worker must exit; StopEvent is the same event.</summary>
        Protected ThreadExitEvent As New ManualResetEvent(False)
        Protected StopEvent As ManualResetEvent = ThreadExitEvent
        Protected _log As ComponentLog
        Private mThread As Thread

        Protected Sub New()
            _log = New ComponentLog(Me.GetType().Name)
        End Sub

        Public MustOverride ReadOnly Property Name As String

        Protected MustOverride Sub ThreadMain()

        ''' <summary>True while the worker thread runs.</summary>
        Public ReadOnly Property IsEnabled As Boolean
            Get
                Dim t = mThread
                Return t IsNot Nothing AndAlso t.IsAlive
            End Get
        End Property

        ''' <summary>Starts the worker thread (no-op while it runs).</summary>
        Public Sub StartMonitoring()
            If IsEnabled Then Return
            ThreadExitEvent.Reset()
            mThread = New Thread(AddressOf ThreadMain)
            mThread.Name = Name
            mThread.IsBackground = True
            mThread.Start()
        End Sub

        ''' <summary>Asks the worker to exit and waits for it; False when it did not stop in time.</summary>
        Public Function Disable(timeout_ms As Integer) As Boolean
            ThreadExitEvent.Set()
            Dim t = mThread
            If t Is Nothing OrElse t Is Thread.CurrentThread Then Return True
            If Not t.Join(timeout_ms) Then Return False
            mThread = Nothing
            Return True
        End Function

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            Disable(1000)
        End Sub

    End Class

    ''' <summary>Thread-safe FIFO queue with a wait handle that is set while it holds items.</summary>
    Public Class BlockingQueue(Of T)
        Private ReadOnly mItems As New LinkedList(Of T)
        Private ReadOnly mCapacity As Integer
        Private ReadOnly mHasItems As New ManualResetEvent(False)

        Public Sub New()
            Me.New(Integer.MaxValue)
        End Sub

        Public Sub New(capacity As Integer)
            mCapacity = capacity
        End Sub

        Public Sub Enqueue(item As T)
            Enqueue(item, False)
        End Sub

        ''' <summary>Adds an item, at the front when first is True; waits while the queue is full.</summary>
        Public Sub Enqueue(item As T, first As Boolean)
            SyncLock mItems
                While mItems.Count >= mCapacity
                    Monitor.Wait(mItems)
                End While
                If first Then mItems.AddFirst(item) Else mItems.AddLast(item)
                mHasItems.Set()
                Monitor.PulseAll(mItems)
            End SyncLock
        End Sub

        ''' <summary>Takes the oldest item; waits while the queue is empty.</summary>
        Public Function Dequeue() As T
            SyncLock mItems
                While mItems.Count = 0
                    Monitor.Wait(mItems)
                End While
                Dim item = mItems.First.Value
                mItems.RemoveFirst()
                If mItems.Count = 0 Then mHasItems.Reset()
                Monitor.PulseAll(mItems)
                Return item
            End SyncLock
        End Function

        Public ReadOnly Property IsEmpty As Boolean
            Get
                SyncLock mItems
                    Return mItems.Count = 0
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property WaitHandle As WaitHandle
            Get
                Return mHasItems
            End Get
        End Property
    End Class

    Public Module Utility
        Public Function IsNullEmptyOrWhiteSpace(value As String) As Boolean
            Return String.IsNullOrWhiteSpace(value)
        End Function

        Public Function IsNull(value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function
    End Module

End Namespace
