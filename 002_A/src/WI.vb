Imports System.Security.Cryptography
Imports System.Text


''' <summary>
''' Cryptography helper
''' </summary>
''' <remarks></remarks>
Friend Class WI

    ''' <summary>
    ''' Computes the hash of a string.
    ''' </summary>
    ''' <param name="text">The text to hash.</param>
    ''' <param name="algorithm">The algorithm identifier.</param>
    ''' <returns>The computed hash value.</returns>
    ''' <remarks></remarks>
    Friend Shared Function A(ByVal text As String, ByVal algorithm As UInteger) As Byte()
        If UI.Y(text) Then Return Nothing
        Dim data() As Byte = System.Text.Encoding.UTF8.GetBytes(text)
        Return WI.A(data, algorithm)
    End Function

    ''' <summary>
    ''' Computes the hash of a byte array.
    ''' </summary>
    ''' <param name="data">The data to hash.</param>
    ''' <param name="algorithm">The algorithm identifier.</param>
    ''' <returns>The computed hash value.</returns>
    ''' <remarks></remarks>
    Friend Shared Function A(ByVal data() As Byte, ByVal algorithm As UInteger) As Byte()
        Return WI.A(New Byte()() {data}, algorithm)
    End Function

    ''' <summary>
    ''' Computes the hash.
    ''' </summary>
    ''' <param name="blocks">A set of byte arrays to hash in order.</param>
    ''' <param name="algorithm">The algorithm identifier (SHA-1 or MD5).</param>
    ''' <returns>The computed hash value.</returns>
    ''' <remarks></remarks>
    Friend Shared Function A(ByVal blocks()() As Byte, ByVal algorithm As UInteger) As Byte()
        Dim hash() As Byte = Nothing

        If algorithm = 32772UI Then
            Using hasher As System.Security.Cryptography.HashAlgorithm = System.Security.Cryptography.SHA1.Create()
                For Each block In blocks
                    Dim written = hasher.TransformBlock(block, 0, block.Length, block, 0)
                Next
                Dim finalBlock = hasher.TransformFinalBlock(blocks(0), 0, 0)
                hash = hasher.Hash()
            End Using
        Else
            Dim md5 As New XI
            hash = New Byte(15) {}
            For Each block As Byte() In blocks
                md5.MB(block, 0, block.Length)
            Next
            md5.RB(hash, 0)
        End If

        Return hash
    End Function

    ''' <summary>
    ''' Verifies the signed data of the source and passes the payload on to it
    ''' </summary>
    ''' <param name="source"></param>
    ''' <param name="key">Key with which to check the signature</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function C(ByVal source As AI, ByVal key() As Byte) As Boolean
        Const RawKeyBits As Integer = 64
        Dim keyBits As Integer = E(key)

        Dim raw() As Byte = Nothing
        Try
            raw = If(keyBits <> RawKeyBits, Convert.FromBase64String(source.CB), UI.IB(source.CB))
        Catch ex As FormatException
            Throw New Exception(EM.C(76069), ex)
        End Try

        Dim payloadLength As Integer = raw.Length - keyBits \ 8

        Dim payload As Byte() = New Byte(payloadLength - 1) {}
        Buffer.BlockCopy(raw, 0, payload, 0, payloadLength)
        Dim signature As Byte() = New Byte(raw.Length - payloadLength - 1) {}
        Buffer.BlockCopy(raw, payloadLength, signature, 0, signature.Length)

        Dim valid As Boolean = WI.C(payload, signature, key)
        If valid Then
            source.TI(payload)
        Else
            Throw New Exception(EM.C(76283))

        End If
        Return valid
    End Function

    ''' <summary>
    ''' Verifies that the data matches the signature using the key
    ''' </summary>
    ''' <param name="data">The data to check.</param>
    ''' <param name="signature">The signature to check the data against.</param>
    ''' <param name="key">Key to use to check the signature.</param>
    ''' <returns>True if the signature is legit.</returns>
    ''' <remarks></remarks>
    Friend Shared Function C(ByVal data() As Byte, ByVal signature() As Byte, ByVal key() As Byte) As Boolean
        Dim expected() As Byte = GJ.O(signature, key)
        Dim hash() As Byte = Nothing

        If WI.E(key) <= 128 Then
            hash = WI.M(data)
        Else
            hash = WI.A(data, 32771UI) ' md5
        End If

        Dim index As Integer
        For index = 0 To hash.Length - 1
            If Not (hash(index) = 0) Then Exit For
            hash(index) = CByte(index + 1)
        Next

        Dim valid As Boolean = UI.VB(expected, 0, hash, 0, hash.Length)
        Return valid
    End Function


    ''' <summary>
    ''' Generates a random key of the specified length.
    ''' </summary>
    ''' <param name="length">The key length, in bytes.</param>
    ''' <returns>A random key without zero bytes.</returns>
    ''' <remarks></remarks>
    Friend Shared Function D(ByVal length As Integer) As Byte()
        Dim key() As Byte = New Byte(length - 1) {}
        Using rng As New RNGCryptoServiceProvider()
            rng.GetNonZeroBytes(key)
        End Using
        Return key
    End Function


    ''' <summary>
    ''' Gets the size in bits from the beginning of a formatted key block
    ''' </summary>
    ''' <param name="key">The key block.</param>
    ''' <returns>The size in bits.</returns>
    ''' <remarks></remarks>
    Friend Shared Function E(ByVal key() As Byte) As Integer
        Return BitConverter.ToInt16(key, 1) * 2
    End Function

    ''' <summary>
    ''' Joins two byte arrays and converts them to a base64 string.
    ''' </summary>
    ''' <param name="first">The first part.</param>
    ''' <param name="second">The second part.</param>
    ''' <returns>Base64 string of both parts.</returns>
    Friend Shared Function I(ByVal first() As Byte, ByVal second() As Byte) As String
        Dim combined() As Byte = New Byte(((first.Length + second.Length) - 1)) {}
        first.CopyTo(combined, 0)
        second.CopyTo(combined, first.Length)
        Return Convert.ToBase64String(combined)
    End Function


    Friend Shared Function J(ByVal first() As Byte, ByVal second() As Byte) As String
        Dim combined() As Byte = New Byte(((first.Length + second.Length) - 1)) {}
        first.CopyTo(combined, 0)
        second.CopyTo(combined, first.Length)
        Dim text As String = UI.NB(combined)
        text = UI.YB(text, EM.C(705), 4)
        Return text
    End Function


    ''' <summary>
    ''' Builds a 7-byte value from every second byte of the MD5 hash of the key.
    ''' </summary>
    ''' <param name="key">The key with which to compute the hash.</param>
    ''' <returns>A 7-byte value.</returns>
    ''' <remarks></remarks>
    Private Shared Function M(ByVal key() As Byte) As Byte()
        Dim hash() As Byte = WI.A(key, 32771UI)

        Dim count As Integer
        Dim index As Integer
        Dim result(6) As Byte
        count = 0

        For index = 0 To hash.Length - 1 - 2 Step 2
            result(count) = hash(index)
            count += 1
        Next index

        Return result
    End Function

    ''' <summary>
    ''' Generates the signature value
    ''' </summary>
    ''' <param name="key">The key.</param>
    ''' <param name="data">The data to be hashed.</param>
    ''' <returns>The signature value.</returns>
    Friend Shared Function N(ByVal key() As Byte, ByVal data() As Byte) As Byte()
        Dim hash() As Byte = Nothing

        If WI.E(key) <= 128 Then
            hash = WI.M(data)
        Else
            hash = WI.A(data, 32771UI) ' md5
        End If

        Dim index As Integer
        For index = 0 To hash.Length - 1
            If Not (hash(index) = 0) Then Exit For
            hash(index) = CByte(index + 1)
        Next

        Dim result As Byte() = GJ.N(hash, key)

        Return result
    End Function

    ''' <summary>
    ''' Reads the given data and returns the value built from it.
    ''' </summary>
    ''' <param name="data">The data to read.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function O(ByVal data() As Byte) As Byte()
        Dim info As FJ = FJ.Z(data)
        Return info.BB()
    End Function
End Class
