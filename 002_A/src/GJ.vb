' Block cipher wrapper around an HJ engine: D creates the engine lazily and sets direction and
' key, E reports the block size, and J runs one block through the engine's M, O and N steps. The
' shared N and O split whole arrays into blocks of E() bytes and concatenate each block's output.
' M generates a YI prime through BJ, using randomness from RNGCryptoServiceProvider and the given
' integer.
Imports System.Collections

Class GJ

#Region " Members "
    Private engine As HJ
#End Region

#Region " Constructor "

    Public Sub New()
    End Sub


#End Region

#Region " Property Methods: get "

    Friend ReadOnly Property C() As String
        Get
            Return EM.C(76916)
        End Get
    End Property

#End Region

#Region " Functions "
    '
    Friend Sub D(ByVal A As Boolean, ByVal C As ZI)
        If (engine Is Nothing) Then
            engine = New HJ()
        End If
        engine.E(A, C)
    End Sub

    Friend Function E() As Integer
        Return engine.I()
    End Function
    '
    Friend Function I() As Integer
        Return engine.J()
    End Function
    '
    Friend Function J(ByVal A As Byte(), ByVal C As Integer, ByVal D As Integer) As Byte()
        ' Calling J before D is rejected explicitly here.
        If (engine Is Nothing) Then
            Throw New System.InvalidOperationException(EM.C(76923))
        End If
        'Encryption,    decryption
        Return engine.N(engine.O(engine.M(A, C, D)))
    End Function

#Region " static methods "

    Friend Shared Function M(ByVal A As Integer) As YI

        Dim generator As BJ = New BJ()

        generator.E(New CJ(New System.Security.Cryptography.RNGCryptoServiceProvider(), A))

        'Generate a prime number.
        Dim prime As YI = generator.I()
        Return prime

    End Function

    Friend Shared Function N(ByVal A As Byte(), ByVal C As Byte()) As Byte()
        'Encrypt the data in the array data according to the key.

        Dim cipher As New GJ()
        Dim BIkey As ZI

        ' A zero first byte selects EJ.Z to parse the key, and any other value selects FJ.Z; an
        ' empty key array throws IndexOutOfRangeException.
        If C(0) = 0 Then
            BIkey = EJ.Z(C)
        Else
            BIkey = FJ.Z(C)
        End If

        'Init as encryption
        cipher.D(True, BIkey)

        'Get block size
        Dim blockSize As Integer = cipher.E()
        '
        Dim al As New ArrayList()

        'Process each block
        Dim ix As Integer = 0
        Do While (ix < A.Length)
            ' The last block may be shorter: 10 bytes with block size 4 give blocks at 0, 4 and 8
            ' of lengths 4, 4 and 2.
            Dim blockLength As Integer = Math.Min(blockSize, A.Length - ix)
            al.AddRange(cipher.J(A, ix, blockLength))
            ix += blockSize
        Loop
        '
        'Return result as Byte array
        Return CType(al.ToArray(GetType(Byte)), Byte())

    End Function

    Friend Shared Function O(ByVal A As Byte(), ByVal C As Byte()) As Byte()

        Dim cipher As New GJ()
        Dim BIkey As ZI

        ' Same key selection and block loop as N, with the cipher set to decrypt.
        If C(0) = 0 Then
            BIkey = EJ.Z(C)
        Else
            BIkey = FJ.Z(C)
        End If

        'Init as decryption
        cipher.D(False, BIkey)

        'Get block size
        Dim blockSize As Integer = cipher.E()
        '
        Dim al As New ArrayList()

        'Process each block
        Dim ix As Integer = 0
        Do While (ix < A.Length)
            Dim blockLength As Integer = Math.Min(blockSize, A.Length - ix)
            al.AddRange(cipher.J(A, ix, blockLength))
            ix += blockSize
        Loop

        'Return result as a Byte array
        Return CType(al.ToArray(GetType(Byte)), Byte())

    End Function
#End Region

#End Region

End Class
