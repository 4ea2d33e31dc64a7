''' <summary>
''' What an AI licence is bound to, set through AI.DJ: A nothing, C the user, D the machine (CH
''' uses D). It picks the parts of the base fingerprint AI.LD and where the stored settings live.
''' </summary>
Public Enum XH As Integer
    A = 0
    C = 1
    D = 2
End Enum
