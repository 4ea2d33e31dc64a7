Imports System.Threading

''' <summary>
''' The event and system calls the licence code makes (create an event, query it, a system
''' metric), done in managed code: events are EventWaitHandles kept in a table by handle and by
''' name, so the same name within this process gives the same event.
''' </summary>
Friend NotInheritable Class TJ

    Private Shared ReadOnly byHandle As New Dictionary(Of IntPtr, EventWaitHandle)
    Private Shared ReadOnly byName As New Dictionary(Of String, EventWaitHandle)

    ''' <summary>
    ''' Creates an event (manual or automatic reset, set or not) and returns its handle; a name
    ''' already created returns the existing event's handle.
    ''' </summary>
    Friend Shared Function AB(ByVal attributes As IntPtr, ByVal manualReset As Int32, ByVal initialState As Int32, ByVal name As String) As IntPtr
        SyncLock byHandle
            Dim handle As EventWaitHandle = Nothing
            If name IsNot Nothing AndAlso byName.TryGetValue(name, handle) Then
                Return handle.SafeWaitHandle.DangerousGetHandle()
            End If
            handle = New EventWaitHandle(initialState <> 0, If(manualReset <> 0, EventResetMode.ManualReset, EventResetMode.AutoReset))
            Dim pointer As IntPtr = handle.SafeWaitHandle.DangerousGetHandle()
            byHandle(pointer) = handle
            If name IsNot Nothing Then byName(name) = handle
            Return pointer
        End SyncLock
    End Function

    ''' <summary>
    ''' Reports in state whether the event is set (1) or not (0), without resetting it; False
    ''' for a handle TJ didn't create. The argument selects what to query: only 1, the state, is
    ''' known.
    ''' </summary>
    Friend Shared Function BB(ByVal handle As IntPtr, ByVal argument As Int32, ByRef state As Int32) As Boolean
        Dim waitHandle As EventWaitHandle = Nothing
        SyncLock byHandle
            If Not byHandle.TryGetValue(handle, waitHandle) Then Return False
        End SyncLock
        If argument <> 1 Then Return False
        Dim isSet As Boolean = waitHandle.WaitOne(0)
        ' WaitOne consumes an automatic-reset event; set it again so the query leaves it as it was.
        If isSet Then waitHandle.Set()
        state = If(isSet, 1, 0)
        Return True
    End Function

    ''' <summary>
    ''' Milliseconds since the system started.
    ''' </summary>
    Friend Shared Function EB() As Integer
        Return Environment.TickCount
    End Function

End Class
