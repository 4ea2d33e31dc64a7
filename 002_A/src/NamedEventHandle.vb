Imports System.Runtime.InteropServices

''' <summary>
''' A WaitHandle whose Handle is the pointer returned by TJ.AB.
''' </summary>
Friend Class NamedEventHandle
    Inherits System.Threading.WaitHandle

    ' Wraps a Win32 event object

    ' constructor equivalent to CreateEvent
    Friend Sub New(ByVal manualReset As Integer, ByVal initialState As Integer)
        ' No event name is passed on.
        Me.New(manualReset, initialState, Nothing)
    End Sub

    Friend Sub New(ByVal manualReset As Integer, ByVal initialState As Integer, ByVal eventName As String)
        Dim I As IntPtr = TJ.AB(IntPtr.Zero, CType(manualReset, Int32), CType(initialState, Int32), eventName)
        Handle = I
    End Sub

    Friend Sub New(ByVal manualReset As Integer, ByVal initialState As Integer, ByVal eventName As String, ByRef createdNew As Boolean)
        createdNew = False
        Dim I As IntPtr = TJ.AB(IntPtr.Zero, CType(manualReset, Int32), CType(initialState, Int32), eventName)
        ' Read right after TJ.AB, before any other call; createdNew is false only when this error
        ' is 183.
        Dim lastError As Integer = Marshal.GetLastWin32Error()
        createdNew = (lastError <> 183)
        Handle = I
    End Sub

    Friend Function Query() As Integer
        Return Query(1)
    End Function

    Friend Function Query(ByVal argument As Integer) As Integer
        Dim D As Integer = 0
        ' Passes the handle and argument to TJ.BB and returns the value it writes into D; a False
        ' result raises a plain Exception.
        Dim I As Boolean = TJ.BB(Handle, CType(argument, Int32), D)
        If Not I Then
            Throw New Exception
        End If
        Return D
    End Function


End Class
