''' <summary>
''' Result of AI.QI (setting a licence key): A the key is the one already set, C the key is
''' rejected (it doesn't parse or its signature doesn't verify), D the key was taken.
''' </summary>
Public Enum ZH As Integer
    A = 0
    C = 1
    D = 2
End Enum
