Friend Class BJ
  Private Const Certainty As Integer = 12
  Private mParams As DJ
  Private Shared ReadOnly DefaultExponent As PH = PH.PD(65537L)
  Public Sub New()
  End Sub

  Friend Sub E(ByVal parameters As CJ)
    If TypeOf parameters Is DJ Then
      mParams = CType(parameters, DJ)
    Else
      mParams = New DJ(DefaultExponent, parameters.I, parameters.J, Certainty)
    End If
  End Sub

  Friend Function I() As YI
    ' An odd J gives the extra bit to p: J=1025 gives pBits 513 and qBits 512, while J=1024 gives
    ' 512 each.
    Dim pBits As Integer = (mParams.J + 1) \ 2
    Dim qBits As Integer = mParams.J - pBits
    Dim p As PH, q As PH, n As PH, exponent As PH
    Dim pSub1 As PH, qSub1 As PH, phi As PH, d As PH, dP As PH, dQ As PH, qInv As PH

    exponent = mParams.M
    ' Repeats until a candidate p passes all three checks. The number of tries has no bound.
    Do
      p = New PH(pBits, 1, mParams.I)
      If Not p.KC(exponent).Equals(PH.O) Then
        If p.CC(mParams.N) Then
          If exponent.ZB(p.HD(PH.O)).Equals(PH.O) Then
            Exit Do
          End If
        End If
      End If
    Loop
    ' q is redrawn when it equals p or fails the same checks as p.
    Do
      q = New PH(qBits, 1, mParams.I)
      If q.Equals(p) Then
        Continue Do
      End If
      If q.KC(exponent).Equals(PH.O) Then
        Continue Do
      End If
      If Not q.CC(mParams.N) Then
        Continue Do
      End If
      If Not exponent.ZB(q.HD(PH.O)).Equals(PH.O) Then
        Continue Do
      End If
      n = p.QC(q)
      ' The loop exits only when n.UB equals J; otherwise p becomes p.IC(q) and a new q is drawn.
      If n.UB = mParams.J Then
        Exit Do
      End If
      p = p.IC(q)
    Loop
    ' n was computed before this swap. phi serves only as the temporary for the swap.
    If p.WB(q) < 0 Then
      phi = p
      p = q
      q = phi
    End If
    pSub1 = p.HD(PH.O)
    qSub1 = q.HD(PH.O)
    phi = pSub1.QC(qSub1)
    d = exponent.LC(phi)
    dP = d.BD(pSub1)
    dQ = d.BD(qSub1)
    qInv = q.LC(p)
    Return New YI(New EJ(False, n, exponent), New FJ(n, exponent, d, p, q, dP, dQ, qInv))
  End Function

End Class
