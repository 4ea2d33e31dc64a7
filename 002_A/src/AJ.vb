Friend Class AJ
  Inherits ZI
  ''' <summary>
  ''' The flag is stored in a read-only field, so S returns this same value.
  ''' </summary>
  Friend Sub New(ByVal privateKey As Boolean)
    mPrivateKey = privateKey
  End Sub
  Friend ReadOnly Property S() As Boolean
    Get
      Return mPrivateKey
    End Get
  End Property
  Private ReadOnly mPrivateKey As Boolean
End Class
