''' <summary>
''' Represents a cryptographic key pair.
''' </summary>
''' <remarks></remarks>
Friend Class YI
    Private ReadOnly mPrivateKey As AJ ' Holds the private key.
    Private ReadOnly mPublicKey As AJ ' Holds the public key.


    Friend Sub New(ByVal privateKey As AJ, ByVal publicKey As AJ)
        If privateKey.S Then
            Throw New ArgumentException(EM.C(76555), EM.C(76598))
        End If
        If publicKey.S = False Then
            Throw New ArgumentException(EM.C(76629), EM.C(76674))
        End If

        Me.mPrivateKey = privateKey
        Me.mPublicKey = publicKey
    End Sub


    ''' <summary>
    ''' Gets the public key
    ''' </summary>
    ''' <remarks></remarks>
    Friend ReadOnly Property E() As AJ
        Get
            Return Me.mPublicKey
        End Get
    End Property

    ''' <summary>
    ''' Gets the private key
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property D() As AJ
        Get
            Return Me.mPrivateKey
        End Get
    End Property

End Class
