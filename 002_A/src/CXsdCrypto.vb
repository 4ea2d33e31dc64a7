Option Explicit On 

Imports System
Imports System.Resources
Imports System.Security.Cryptography

Friend Class CJ

    Private _rng As RNGCryptoServiceProvider
    Private _keySize As Integer

    Friend Sub New(ByVal rng As RNGCryptoServiceProvider, ByVal keySize As Integer)
        If (rng Is Nothing) Then
            Throw New ArgumentNullException(EM.C(76707))
        End If
        ' Zero and negative sizes are rejected, and there is no upper bound.
        If (keySize < 1) Then
            Throw New ArgumentException(EM.C(76720), EM.C(76787))
        End If
        _rng = rng
        _keySize = keySize
    End Sub

    Friend ReadOnly Property I() As RNGCryptoServiceProvider
        Get
            Return _rng
        End Get
    End Property

    Friend ReadOnly Property J() As Integer
        Get
            Return _keySize
        End Get
    End Property

End Class

''' <summary>
''' Adds a PH value and an integer exponent to the base generator and size. Unlike the base
''' arguments, these two are stored without any check.
''' </summary>
Friend Class DJ
    Inherits CJ

    Private ReadOnly _RSA As PH
    Private ReadOnly _exp As Integer

    Friend Sub New(ByVal RSA As PH, ByVal rng As RNGCryptoServiceProvider, ByVal keySize As Integer, ByVal Exp As Integer)
        MyBase.New(rng, keySize)
        _RSA = RSA
        _exp = Exp
    End Sub

    Friend ReadOnly Property M() As PH
        Get
            Return _RSA
        End Get
    End Property

    Friend ReadOnly Property N() As Integer
        Get
            Return _exp
        End Get
    End Property

End Class

''' <summary>
''' Pairs two PH parts with the private flag handed to AJ. The parts are exposed both as the
''' fields C and D and as the properties U and V.
''' </summary>
Friend Class EJ
    Inherits AJ

    Friend ReadOnly C As PH
    Friend ReadOnly D As PH

    Friend Sub New(ByVal isPrivate As Boolean, ByVal firstPart As PH, ByVal secondPart As PH)
        MyBase.New(isPrivate)
        C = firstPart
        D = secondPart
    End Sub

    Friend ReadOnly Property U() As PH
        Get
            Return C
        End Get
    End Property

    Friend ReadOnly Property V() As PH
        Get
            Return D
        End Get
    End Property


    ''' <summary>
    ''' Writes data at offset as a two-byte length in BitConverter byte order, followed by the
    ''' bytes, and returns the next free offset. For example, a 5-byte array at offset 3 fills
    ''' bytes 3 to 9 and returns 10. The target must already have room, and CShort throws
    ''' OverflowException for data longer than 32767 bytes.
    ''' </summary>
    Friend Shared Function W(ByVal data As Byte(), ByVal target As Byte(), ByVal offset As Integer) As Integer
        Dim lengthBytes As Byte() = New Byte(1) {}

        lengthBytes = BitConverter.GetBytes(CShort(data.Length))
        lengthBytes.CopyTo(target, offset)
        offset += 2
        data.CopyTo(target, offset)
        offset += data.Length
        Return offset
    End Function

    ''' <summary>
    ''' Reads back what W wrote: the two-byte length at offset, then that many bytes. It
    ''' advances the caller's offset past both, so consecutive calls walk consecutive fields.
    ''' </summary>
    Friend Shared Function Y(ByVal source As Byte(), ByRef offset As Integer) As Byte()
        Dim length As Integer = BitConverter.ToInt16(source, offset)
        Dim result As Byte()

        offset = offset + 2
        result = New Byte(length - 1) {}
        Array.Copy(source, offset, result, 0, length)
        offset = offset + length
        Return result
    End Function

    ''' <summary>
    ''' Offset 3 skips the three header bytes that FJ.AB and FJ.BB write before the first length
    ''' prefix. The result is always marked non-private.
    ''' </summary>
    Friend Shared Function Z(ByVal data As Byte()) As EJ
        Dim offset As Integer = 3
        Dim firstPart As Byte() = EJ.Y(data, offset)
        Dim secondPart As Byte() = EJ.Y(data, offset)
        Return New EJ(False, New PH(1, firstPart), New PH(1, secondPart))
    End Function

End Class
