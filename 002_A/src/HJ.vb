Class HJ
    ' EJ is public key, FJ is private key of a key pair

#Region " Members "
    Private key As EJ

    Private forEncryption As Boolean
    Private bitSize As Integer
#End Region

#Region " Constructor "
    Public Sub New()
    End Sub

#End Region

#Region " Functions "
    Friend Sub E(ByVal A As Boolean, ByVal C As ZI)

        key = CType(C, EJ)
        forEncryption = A

        bitSize = key.U.UB

    End Sub

    '
    ' Returns the maximum size, in bytes, of an input block.
    ' 
    ' return maximum size, in bytes, of an input block
    '
    Friend Function I() As Integer

        ' bitSize - 1 prevents possible overflow if key size = 2^k
        If (forEncryption) Then
            Return (bitSize - 1) \ 8
        Else
            Return (bitSize + 7) \ 8
        End If

    End Function

    ' Returns the maximum size, in bytes, of an output block.
    '
    ' return maximum size, in bytes, of an output block
    '
    Friend Function J() As Integer

        If (forEncryption) Then
            Return (bitSize + 7) \ 8
        Else
            Return (bitSize - 1) \ 8
        End If

    End Function

    ' Process a single block.
    ' 
    ' parameter: in  the input bytes.
    ' parameter: inOff offset into the input to start processing
    ' parameter: inLen the length of the input to process
    ' return the block as a PH.
    '
    Friend Function M(ByVal A As Byte(), ByVal C As Integer, ByVal D As Integer) As PH

        Dim blockSize As Integer
        If Not (forEncryption) Then
            '  decryption
            blockSize = I()
        Else
            '  encryption
            blockSize = (bitSize - 1 + 7) \ 8
        End If

        Dim F As Byte()
        If (C <> 0 OrElse D <> A.Length) Then
            F = New Byte(D - 1) {}
            Array.Copy(A, C, F, 0, D)
        Else
            F = A
        End If
        Dim BHinput As New PH(1, F)
        Return BHinput
    End Function

    ' Return a byte array from the given PH value.
    ' 
    ' param result the value to be converted.
    ' return a byte array representing the value PH.    
    Friend Function N(ByVal A As PH) As Byte()
        Dim output As Byte()
        output = A.LD()

        If (forEncryption) Then

            Dim length As Integer = Me.J()

            '
            ' Check a signature or an encryption
            '
            If (output.Length < length) Then
                Dim tmp As Byte() = New Byte(length - 1) {}
                output.CopyTo(tmp, tmp.Length - output.Length)
                output = tmp
            End If

        End If

        Return output
    End Function

    ' Create a PH for the input values.
    ' 
    ' param in the value from the PH conversion method.
    ' return a PH instance.
    '
    Friend Function O(ByVal A As PH) As PH
        Dim result As PH

        If TypeOf key Is FJ Then

            Dim BIprv As FJ = CType(key, FJ)
            '
            Dim p As PH = BIprv.HB
            Dim q As PH = BIprv.IB
            Dim dP As PH = BIprv.JB
            Dim dQ As PH = BIprv.KB
            Dim qInv As PH = BIprv.LB
            '  start of decryption formula
            Dim mP As PH = A.BD(p).OC(dP, p)
            Dim mQ As PH = A.BD(q).OC(dQ, q)
            Dim h As PH = mP.HD(mQ)
            h = h.QC(qInv)
            h = h.KC(p)
            Dim combined As PH = h.QC(q)
            combined = combined.OB(mQ)
            result = combined
        Else

            '  the normal case
            '  result = data ** key(exponent) mod key(modulus)
            result = A.OC(key.V, key.U)
        End If

        Return result

    End Function

#End Region

End Class
