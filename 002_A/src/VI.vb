Imports System.IO

''' <summary>
''' Stream wrapper that passes reads, writes and seeks to the stream it wraps but leaves it open
''' when the wrapper is closed, so NJ's XML writer and reader can close their wrapper while the
''' caller keeps using the stream.
''' </summary>
Friend Class VI
    Inherits Stream

    Private ReadOnly inner As Stream

    Friend Sub New(ByVal stream As Stream)
        If stream Is Nothing Then Throw New ArgumentNullException("stream")
        inner = stream
    End Sub

    Public Overrides ReadOnly Property CanRead As Boolean
        Get
            Return inner.CanRead
        End Get
    End Property

    Public Overrides ReadOnly Property CanSeek As Boolean
        Get
            Return inner.CanSeek
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite As Boolean
        Get
            Return inner.CanWrite
        End Get
    End Property

    Public Overrides ReadOnly Property Length As Long
        Get
            Return inner.Length
        End Get
    End Property

    Public Overrides Property Position As Long
        Get
            Return inner.Position
        End Get
        Set(ByVal value As Long)
            inner.Position = value
        End Set
    End Property

    Public Overrides Sub Flush()
        inner.Flush()
    End Sub

    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Return inner.Read(buffer, offset, count)
    End Function

    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As SeekOrigin) As Long
        Return inner.Seek(offset, origin)
    End Function

    Public Overrides Sub SetLength(ByVal value As Long)
        inner.SetLength(value)
    End Sub

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        inner.Write(buffer, offset, count)
    End Sub

    ''' <summary>
    ''' Flushes the wrapped stream and leaves it open.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso inner.CanWrite Then inner.Flush()
        MyBase.Dispose(disposing)
    End Sub

End Class
