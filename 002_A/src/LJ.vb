''' <summary>
''' Kind of entry NJ.UB records: A an instant, C the opening of an entry, D the closing of the
''' newest open entry with the same name.
''' </summary>
Friend Enum LJ As Integer
    A = 0
    C = 1
    D = 2
End Enum
