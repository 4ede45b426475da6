' Stands in for the maker's RenleTro support library (bounded blocking queue).
Namespace RenleTro.Threading
    Public Class BlockingQueue(Of T)
        Private ReadOnly mItems As New Queue(Of T)
        Private ReadOnly mCapacity As Integer
        Private ReadOnly mNotEmpty As New System.Threading.ManualResetEvent(False)

        Public Sub New(capacity As Integer)
            mCapacity = capacity
        End Sub

        Public Sub Enqueue(item As T)
            SyncLock mItems
                While mItems.Count >= mCapacity
                    System.Threading.Monitor.Wait(mItems)
                End While
                mItems.Enqueue(item)
                mNotEmpty.Set()
                System.Threading.Monitor.PulseAll(mItems)
            End SyncLock
        End Sub

        Public Sub PushBack(item As T)
            Enqueue(item)
        End Sub

        Public Function Dequeue() As T
            SyncLock mItems
                While mItems.Count = 0
                    System.Threading.Monitor.Wait(mItems)
                End While
                Dequeue = mItems.Dequeue()
                If mItems.Count = 0 Then mNotEmpty.Reset()
                System.Threading.Monitor.PulseAll(mItems)
            End SyncLock
        End Function

        Public ReadOnly Property Count As Integer
            Get
                SyncLock mItems
                    Return mItems.Count
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Count = 0
            End Get
        End Property

        ' Signalled while the queue holds items.
        Public ReadOnly Property NotEmptyHandle As System.Threading.WaitHandle
            Get
                Return mNotEmpty
            End Get
        End Property

        Public ReadOnly Property Available As System.Threading.WaitHandle
            Get
                Return mNotEmpty
            End Get
        End Property
    End Class
End Namespace
