Imports System.Numerics
Imports System.Security.Cryptography

''' <summary>
''' Immutable big integer for the RSA parts (BJ makes keys, HJ runs the block operation, EJ and
''' FJ hold the parts). The arithmetic is done by System.Numerics.BigInteger.
''' </summary>
Friend NotInheritable Class PH

    Private ReadOnly value As BigInteger

    ''' <summary>
    ''' The value 1.
    ''' </summary>
    Friend Shared ReadOnly O As PH = New PH(BigInteger.One)

    Private Sub New(ByVal v As BigInteger)
        value = v
    End Sub

    ''' <summary>
    ''' Sign and big-endian magnitude: sign 0 gives zero, a negative sign the negative value.
    ''' </summary>
    Friend Sub New(ByVal sign As Integer, ByVal magnitude As Byte())
        Dim little(magnitude.Length) As Byte
        For index As Integer = 0 To magnitude.Length - 1
            little(magnitude.Length - 1 - index) = magnitude(index)
        Next
        Dim v As New BigInteger(little)
        If sign = 0 Then
            v = BigInteger.Zero
        ElseIf sign < 0 Then
            v = BigInteger.Negate(v)
        End If
        value = v
    End Sub

    ''' <summary>
    ''' A random probable prime of exactly bitLength bits, tested with certainty rounds.
    ''' </summary>
    Friend Sub New(ByVal bitLength As Integer, ByVal certainty As Integer, ByVal random As RNGCryptoServiceProvider)
        If bitLength < 2 Then Throw New ArgumentException("bitLength")
        Dim byteCount As Integer = (bitLength + 7) \ 8
        Dim topBits As Integer = bitLength - (byteCount - 1) * 8
        Dim buffer(byteCount - 1) As Byte
        Do
            random.GetBytes(buffer)
            ' Keep only bitLength bits and set the top bit, so the length is exact, and the
            ' lowest bit, so the candidate is odd.
            buffer(0) = CByte(buffer(0) And ((1 << topBits) - 1))
            buffer(0) = CByte(buffer(0) Or (1 << (topBits - 1)))
            buffer(byteCount - 1) = CByte(buffer(byteCount - 1) Or 1)
            Dim candidate As New PH(1, buffer)
            If candidate.CC(certainty) Then
                value = candidate.value
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' The value of a Long.
    ''' </summary>
    Friend Shared Function PD(ByVal v As Long) As PH
        Return New PH(New BigInteger(v))
    End Function

    ''' <summary>
    ''' Number of bits without the sign: 0 for zero, 8 for 255, 9 for 256.
    ''' </summary>
    Friend ReadOnly Property UB() As Integer
        Get
            Dim v As BigInteger = BigInteger.Abs(value)
            Dim bits As Integer = 0
            While v > BigInteger.Zero
                v >>= 1
                bits += 1
            End While
            Return bits
        End Get
    End Property

    ''' <summary>
    ''' Probable-prime test (Miller-Rabin) with certainty rounds, at least one.
    ''' </summary>
    Friend Function CC(ByVal certainty As Integer) As Boolean
        Dim n As BigInteger = BigInteger.Abs(value)
        If n < 2 Then Return False
        Dim smallPrimes() As Integer = {2, 3, 5, 7, 11, 13, 17, 19, 23, 29, 31, 37}
        For Each sp As Integer In smallPrimes
            If n = sp Then Return True
            If n Mod sp = 0 Then Return False
        Next
        Dim d As BigInteger = n - 1
        Dim s As Integer = 0
        While d.IsEven
            d >>= 1
            s += 1
        End While
        Dim rounds As Integer = Math.Max(1, certainty)
        Dim bytes() As Byte = n.ToByteArray()
        Using rng As New RNGCryptoServiceProvider()
            For round As Integer = 1 To rounds
                rng.GetBytes(bytes)
                bytes(bytes.Length - 1) = CByte(bytes(bytes.Length - 1) And &H7F)
                ' A witness between 2 and n - 3.
                Dim a As BigInteger = BigInteger.Remainder(New BigInteger(bytes), n - 4) + 2
                Dim x As BigInteger = BigInteger.ModPow(a, d, n)
                If x.IsOne OrElse x = n - 1 Then Continue For
                Dim passed As Boolean = False
                For r As Integer = 1 To s - 1
                    x = BigInteger.ModPow(x, 2, n)
                    If x = n - 1 Then
                        passed = True
                        Exit For
                    End If
                Next
                If Not passed Then Return False
            Next
        End Using
        Return True
    End Function

    ''' <summary>Sum.</summary>
    Friend Function OB(ByVal other As PH) As PH
        Return New PH(value + other.value)
    End Function

    ''' <summary>Difference.</summary>
    Friend Function HD(ByVal other As PH) As PH
        Return New PH(value - other.value)
    End Function

    ''' <summary>Product.</summary>
    Friend Function QC(ByVal other As PH) As PH
        Return New PH(value * other.value)
    End Function

    ''' <summary>
    ''' Remainder with the sign of this value (truncated division).
    ''' </summary>
    Friend Function BD(ByVal divisor As PH) As PH
        Return New PH(BigInteger.Remainder(value, divisor.value))
    End Function

    ''' <summary>
    ''' Modulus: always between 0 and modulus - 1.
    ''' </summary>
    Friend Function KC(ByVal modulus As PH) As PH
        Dim r As BigInteger = BigInteger.Remainder(value, modulus.value)
        If r.Sign < 0 Then r += modulus.value
        Return New PH(r)
    End Function

    ''' <summary>
    ''' This value to the power exponent, modulo modulus.
    ''' </summary>
    Friend Function OC(ByVal exponent As PH, ByVal modulus As PH) As PH
        Dim baseValue As BigInteger = KC(modulus).value
        Return New PH(BigInteger.ModPow(baseValue, exponent.value, modulus.value))
    End Function

    ''' <summary>
    ''' Greatest common divisor.
    ''' </summary>
    Friend Function ZB(ByVal other As PH) As PH
        Return New PH(BigInteger.GreatestCommonDivisor(value, other.value))
    End Function

    ''' <summary>
    ''' Inverse modulo modulus; throws ArithmeticException when there is none.
    ''' </summary>
    Friend Function LC(ByVal modulus As PH) As PH
        Dim m As BigInteger = modulus.value
        Dim a As BigInteger = KC(modulus).value
        Dim oldR As BigInteger = a, r As BigInteger = m
        Dim oldS As BigInteger = BigInteger.One, s As BigInteger = BigInteger.Zero
        While Not r.IsZero
            Dim q As BigInteger = BigInteger.Divide(oldR, r)
            Dim t As BigInteger = oldR - q * r
            oldR = r
            r = t
            t = oldS - q * s
            oldS = s
            s = t
        End While
        If Not oldR.IsOne Then Throw New ArithmeticException("not invertible")
        Return New PH(oldS).KC(modulus)
    End Function

    ''' <summary>
    ''' The larger of the two values.
    ''' </summary>
    Friend Function IC(ByVal other As PH) As PH
        Return If(value >= other.value, Me, other)
    End Function

    ''' <summary>
    ''' -1, 0 or 1 as this value is below, equal to or above other.
    ''' </summary>
    Friend Function WB(ByVal other As PH) As Integer
        Return value.CompareTo(other.value)
    End Function

    ''' <summary>
    ''' Big-endian magnitude without a sign byte or leading zeros (one zero byte for zero).
    ''' </summary>
    Friend Function LD() As Byte()
        Dim little() As Byte = BigInteger.Abs(value).ToByteArray()
        Dim length As Integer = little.Length
        While length > 1 AndAlso little(length - 1) = 0
            length -= 1
        End While
        Dim result(length - 1) As Byte
        For index As Integer = 0 To length - 1
            result(index) = little(length - 1 - index)
        Next
        Return result
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As PH = TryCast(obj, PH)
        Return other IsNot Nothing AndAlso value.Equals(other.value)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return value.GetHashCode()
    End Function

    Public Overrides Function ToString() As String
        Return value.ToString()
    End Function

End Class
