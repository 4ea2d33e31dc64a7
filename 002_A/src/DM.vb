Imports System.IO

''' <summary>
''' The string table's decryption step. No decoder ships: O hands the stream's bytes on as they are.
''' </summary>
Friend Module DM

    Public Function O(ByVal key As Integer, ByVal input As Stream) As Byte()
        Using buffer As New MemoryStream
            input.CopyTo(buffer)
            Return buffer.ToArray()
        End Using
    End Function

End Module
