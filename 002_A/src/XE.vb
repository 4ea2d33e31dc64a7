''' <summary>
''' Mode the License Manager WE opens in: A starts on the explanation panel (start-up through
''' CH.ZE, which may skip the dialog), C goes straight to key entry (Help, through CH.BF).
''' </summary>
Public Enum XE As Integer
    A = 0
    C = 1
End Enum
