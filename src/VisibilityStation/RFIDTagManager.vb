Namespace VisibilityStation
''' <summary>
''' Manages the addition and deletion of RFID tags reported by the RFID reader to ensure that
''' the RFID reader is not reporting duplicate tags.
''' </summary>
Public Class RFIDTagManager

    ''' <summary>
    ''' The purge runs every 60 s, so a record can stay in the register for up to 60 s after
    ''' IsExpired first reports true.
    ''' </summary>
    Private Const TimerInterval_ms As Integer = 60000
    Private mTagTimeout_ms As Integer
    Private mTagTimeoutRegister As SortedDictionary(Of String, TagRecord)
    ''' <summary>
    ''' Scratch list of expired keys. It exists because the SortedDictionary cannot be changed while
    ''' it is being enumerated.
    ''' </summary>
    Private mTagOldTimeoutRegister As List(Of String)
    Private mTimerThread As System.Threading.Timer
    Private mTimeoutLockObj As New Object

    ''' <summary>
    ''' Creates a new instance of the RFIDTagManager object.
    ''' </summary>
    ''' <param name="TagTimeout_ms">Period of time (in ms) since last acquisition to mark a tag
    ''' as new.</param>
    ''' <remarks></remarks>
    Public Sub New(TagTimeout_ms As Integer)
        Me.TagTimeout_ms = TagTimeout_ms
        Me.mTagTimeoutRegister = New SortedDictionary(Of String, TagRecord)()
        Me.mTagOldTimeoutRegister = New List(Of String)()
        ' The first tick fires 60 s after construction. Ticks run on a thread-pool thread, which
        ' is why the register is locked.
        Me.mTimerThread = New Threading.Timer(AddressOf Timout_Tick, Nothing, TimerInterval_ms, TimerInterval_ms)
    End Sub

    ''' <summary>
    ''' Period of time (in ms) since last acquisition to mark a tag as new.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property TagTimeout_ms As Integer
        Get
            Return Me.mTagTimeout_ms
        End Get
        Set(ByVal value As Integer)
            Me.mTagTimeout_ms = value
        End Set
    End Property

    ''' <summary>
    ''' Removes a tag from the internal tag manager.
    ''' </summary>
    ''' <param name="TagId">Tag id to remove.</param>
    ''' <returns>Returns the value true if the tag was removed from the tag manager or returns
    ''' the value false if the tag was not removed.</returns>
    ''' <remarks></remarks>
    Public Function Remove(TagId As String) As Boolean
        Dim result As Boolean = False
        Try
            SyncLock (Me.mTimeoutLockObj)
                result = Me.mTagTimeoutRegister.Remove(TagId)
            End SyncLock
        Catch ex As Exception
            LogError(ex.ToString())
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Timeout timer's logic to flush out older tagIDs.
    ''' </summary>
    ''' <param name="state">Timer thread state.</param>
    ''' <remarks></remarks>
    Private Sub Timout_Tick(state As Object)
        Try
            ' Uses the same lock as UpsertTag, so a tag cannot be refreshed between its expiry
            ' check and its removal.
            SyncLock (Me.mTimeoutLockObj)
                For Each vKeyValuePair As KeyValuePair(Of String, TagRecord) In Me.mTagTimeoutRegister
                    ' TagTimeout_ms is read on every tick, so changing it also affects records
                    ' already in the register.
                    If vKeyValuePair.Value.IsExpired(Me.TagTimeout_ms) Then
                        Me.mTagOldTimeoutRegister.Add(vKeyValuePair.Key)
                    End If
                Next

                For Each vKey As String In Me.mTagOldTimeoutRegister
                    Me.mTagTimeoutRegister.Remove(vKey)
                Next

                ' Emptied so the next tick only removes the keys it collects itself.
                Me.mTagOldTimeoutRegister.Clear()
            End SyncLock
        Catch ex As Exception
            LogError(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Upserts (insert or update) a tag in the RFIDTagManager.
    ''' </summary>
    ''' <param name="TagId">Tag Id to upsert.</param>
    ''' <returns>Returns an indication of whether the tagId was added or updated.</returns>
    ''' <remarks></remarks>
    Public Function UpsertTag(TagId As String) As Integer
        Dim result As Integer
        Try
            ' Zero is returned only when an exception was logged.
            result = 0
            SyncLock (Me.mTimeoutLockObj)
                If Me.mTagTimeoutRegister.ContainsKey(TagId) Then
                    ' The record has expired but has not been purged yet. It is refreshed in place
                    ' and the call returns 1.
                    If Me.mTagTimeoutRegister(TagId).IsExpired(Me.TagTimeout_ms) Then
                        result = 1
                        Me.mTagTimeoutRegister(TagId).Update()
                    Else
                        result = 2
                    End If
                Else
                    Me.mTagTimeoutRegister.Add(TagId, New TagRecord(TagId))
                    result = 1
                End If
            End SyncLock
        Catch ex As Exception
            LogError(ex.ToString())
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Registers a read of the tag and returns how many times it has been read: 1 for a new tag or
    ''' one whose record has expired, then 2, 3 and so on for repeated reads within the timeout.
    ''' </summary>
    Public Function GetReadCount(TagId As String) As Integer
        SyncLock (Me.mTimeoutLockObj)
            Dim record As TagRecord = Nothing
            If Me.mTagTimeoutRegister.TryGetValue(TagId, record) AndAlso Not record.IsExpired(Me.TagTimeout_ms) Then
                record.Update()
            Else
                record = New TagRecord(TagId)
                Me.mTagTimeoutRegister(TagId) = record
            End If
            Return record.ReadCount
        End SyncLock
    End Function

End Class
End Namespace
