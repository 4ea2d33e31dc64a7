Option Strict On
Option Explicit On

Imports System
Imports System.Resources
Imports System.Security.Cryptography

''' <summary>
''' Private variant of EJ with eight PH parts. AB packs all eight and BB packs only the two base
''' parts into length-prefixed blobs. Z reads eight parts back, and FB parses a key blob with a
''' fixed header.
''' </summary>
Friend Class FJ
    Inherits EJ

    Private ReadOnly _Q As PH
    Private ReadOnly _DQ As PH
    Private ReadOnly _IQ As PH
    Private ReadOnly _D As PH
    Private ReadOnly _P1 As PH
    Private ReadOnly _Q1 As PH

    ''' <summary>
    ''' The base class receives the first and third arguments as C and D. The second argument
    ''' goes to _Q, and the remaining arguments map to the fields in order.
    ''' </summary>
    Friend Sub New(ByVal p As PH, ByVal q As PH, ByVal DP As PH, ByVal dq As PH, ByVal iq As PH, ByVal D As PH, ByVal p1 As PH, ByVal q1 As PH)
        MyBase.New(True, p, DP)
        _Q = q
        _DQ = dq
        _IQ = iq
        _D = D
        _P1 = p1
        _Q1 = q1
    End Sub

    ''' <summary>
    ''' Layout: byte 0 is 1, bytes 1 and 2 hold _IQ.UB as an Int16, and then come eight
    ''' length-prefixed parts in the order C, D, _Q, _DQ, _IQ, _D, _P1, _Q1.
    ''' </summary>
    Friend Function AB() As Byte()
        Dim part1 As Byte() = MyBase.C.LD
        Dim part2 As Byte() = MyBase.D.LD
        Dim part3 As Byte() = _Q.LD
        Dim part4 As Byte() = _DQ.LD
        Dim part5 As Byte() = _IQ.LD
        Dim part6 As Byte() = _D.LD
        Dim part7 As Byte() = _P1.LD
        Dim part8 As Byte() = _Q1.LD
        ' New Byte(n) allocates n+1 elements, so 18 plus the data gives 3 header bytes, 8
        ' two-byte prefixes and the data exactly. For example, eight 64-byte parts make 19+512
        ' = 531 bytes.
        Dim result As Byte() = New Byte(18 + part1.Length + part2.Length + part3.Length + part4.Length + part5.Length + part6.Length + part7.Length + part8.Length) {}

        result(0) = 1
        Dim bts As Byte() = BitConverter.GetBytes(CType(_IQ.UB, Int16))
        bts.CopyTo(result, 1)
        Dim position As Integer = 3
        position = EJ.W(part1, result, position)
        position = EJ.W(part2, result, position)
        position = EJ.W(part3, result, position)
        position = EJ.W(part4, result, position)
        position = EJ.W(part5, result, position)
        position = EJ.W(part6, result, position)
        position = EJ.W(part7, result, position)
        position = EJ.W(part8, result, position)
        Return result
    End Function

    ''' <summary>
    ''' Same header with type byte 0, followed by only C and D. The 7 extra bytes are the 3
    ''' header bytes plus two 2-byte prefixes.
    ''' </summary>
    Friend Function BB() As Byte()
        Dim part1 As Byte() = MyBase.C.LD
        Dim part2 As Byte() = MyBase.D.LD
        Dim result As Byte() = New Byte(6 + part1.Length + part2.Length) {}
        result(0) = 0
        Dim bts As Byte() = BitConverter.GetBytes(CType(_IQ.UB, Int16))
        bts.CopyTo(result, 1)
        Dim position As Integer = 3
        position = EJ.W(part1, result, position)
        position = EJ.W(part2, result, position)
        Return result
    End Function

    ''' <summary>
    ''' Skips the three header bytes without reading them, then hands the eight parts to the
    ''' constructor in the order they were read.
    ''' </summary>
    Friend Shared Function Z(ByVal data As Byte()) As FJ
        Dim offset As Integer = 3
        Dim part1 As Byte() = EJ.Y(data, offset)
        Dim part2 As Byte() = EJ.Y(data, offset)
        Dim part3 As Byte() = EJ.Y(data, offset)
        Dim part4 As Byte() = EJ.Y(data, offset)
        Dim part5 As Byte() = EJ.Y(data, offset)
        Dim part6 As Byte() = EJ.Y(data, offset)
        Dim part7 As Byte() = EJ.Y(data, offset)
        Dim part8 As Byte() = EJ.Y(data, offset)
        Return New FJ(New PH(1, part1), New PH(1, part2), New PH(1, part3), New PH(1, part4), New PH(1, part5), New PH(1, part6), New PH(1, part7), New PH(1, part8))
    End Function

    ''' <summary>
    ''' Assembles four bytes least significant first. For example, 00 04 00 00 gives 1024, and a
    ''' top byte of &amp;H80 or more gives a negative result.
    ''' </summary>
    Private Shared Function ReadInt32(ByVal data As Byte(), ByVal index As Integer) As Int32
        Return CInt(data(index + 3)) << 24 Or CInt(data(index + 2)) << 16 Or CInt(data(index + 1)) << 8 Or data(index)
    End Function

    ''' <summary>
    ''' Unsigned form of the same assembly, used for comparing the four-byte marker.
    ''' </summary>
    Private Shared Function ReadUInt32(ByVal data As Byte(), ByVal index As Integer) As UInt32
        Return CType(data(index + 3), UInt32) << 24 Or CType(data(index + 2), UInt32) << 16 Or CType(data(index + 1), UInt32) << 8 Or data(index)
    End Function

    Private Shared Function TrimLeadingZeros(ByVal data As Byte()) As Byte()
        Dim index As Integer

        ' search for the first non-null byte
        For index = 0 To data.Length - 1

            If data(index) <> 0 Then

                ' Copy the significant bytes to a new array.
                Dim trimmed As Byte() = New Byte(data.Length - index - 1) {}

                Buffer.BlockCopy(data, index, trimmed, 0, trimmed.Length)
                Return trimmed
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Checks four header bytes and a four-byte marker at offset+8 against fixed values. It
    ''' then reads the bit length at offset+12 and a 4-byte exponent at offset+16. Every field
    ''' is stored least significant byte first, so each is reversed after copying.
    ''' </summary>
    Friend Shared Function FB(ByVal blob As Byte(), ByVal offset As Integer) As FJ

        If blob Is Nothing Then
            Throw New ArgumentNullException(EM.C(76804))
        End If

        If offset >= blob.Length Then
            Throw New ArgumentException(EM.C(76813))
        End If

        Try
            If blob(offset) <> &H7 OrElse (blob(offset + 1) <> &H2) OrElse (blob(offset + 2) <> &H0) OrElse (blob(offset + 3) <> &H0) OrElse (ReadUInt32(blob, offset + 8) <> &H32415352UI) Then
                Throw New CryptographicException(EM.C(76850))
            End If

            Dim bitLength As Int32 = ReadInt32(blob, offset + 12)
            Dim exponent As Byte() = New Byte(3) {}
            Buffer.BlockCopy(blob, offset + 16, exponent, 0, 4)
            Array.Reverse(exponent)
            Dim position As Integer = offset + 20
            ' For example, 1024 bits give keyLength 128 and halfLength 64. The modulus starts
            ' at offset+20, and the five half-length fields end at offset+468.
            Dim keyLength As Integer = (bitLength >> 3)

            Dim modulus As Byte() = New Byte(keyLength - 1) {}
            Buffer.BlockCopy(blob, position, modulus, 0, keyLength)
            Array.Reverse(modulus)
            position += keyLength

            Dim halfLength As Integer = (keyLength >> 1)

            Dim prime1 As Byte() = New Byte(halfLength - 1) {}
            Buffer.BlockCopy(blob, position, prime1, 0, halfLength)
            Array.Reverse(prime1)
            position += halfLength

            Dim prime2 As Byte() = New Byte(halfLength - 1) {}
            Buffer.BlockCopy(blob, position, prime2, 0, halfLength)
            Array.Reverse(prime2)
            position += halfLength

            Dim exponent1 As Byte() = New Byte(halfLength - 1) {}
            Buffer.BlockCopy(blob, position, exponent1, 0, halfLength)
            Array.Reverse(exponent1)
            position += halfLength

            Dim exponent2 As Byte() = New Byte(halfLength - 1) {}
            Buffer.BlockCopy(blob, position, exponent2, 0, halfLength)
            Array.Reverse(exponent2)
            position += halfLength

            Dim coefficient As Byte() = New Byte(halfLength - 1) {}
            Buffer.BlockCopy(blob, position, coefficient, 0, halfLength)
            Array.Reverse(coefficient)
            position += halfLength

            Dim privateExponent As Byte() = New Byte(keyLength - 1) {}
            If (position + keyLength <= blob.Length) Then
                Buffer.BlockCopy(blob, position, privateExponent, 0, keyLength)
                Array.Reverse(privateExponent)
            End If

            ' Through the constructor, the modulus becomes C and privateExponent becomes D.
            ' The exponent becomes GB, prime1 and prime2 become HB and IB, exponent1 and
            ' exponent2 become JB and KB, and the coefficient becomes LB.
            Return New FJ(New PH(1, modulus), New PH(1, exponent), New PH(1, privateExponent), New PH(1, prime1), New PH(1, prime2), New PH(1, exponent1), New PH(1, exponent2), New PH(1, coefficient))
        Catch ex As Exception
            Throw New CryptographicException(EM.C(76889), ex)
        End Try


    End Function


    ReadOnly Friend Property GB() As PH
        Get
            Return _Q
        End Get
    End Property

    ReadOnly Friend Property HB() As PH
        Get
            Return _DQ
        End Get
    End Property

    ReadOnly Friend Property IB() As PH
        Get
            Return _IQ
        End Get
    End Property

    ReadOnly Friend Property JB() As PH
        Get
            Return _D
        End Get
    End Property

    ReadOnly Friend Property KB() As PH
        Get
            Return _P1
        End Get
    End Property

    ReadOnly Friend Property LB() As PH
        Get
            Return _Q1
        End Get
    End Property

End Class
