''' <summary>
''' Validity of an AI licence record, read through AI.TD. Only Valid lets the program start; every
''' other value names the first rule the record failed.
''' </summary>
Public Enum YH As Integer
    ''' <summary>No licence key is set.</summary>
    NotLicensed = 0
    ''' <summary>The record passed every rule.</summary>
    Valid = 1
    ''' <summary>The key text or the signed payload does not parse.</summary>
    Invalid = 2
    ''' <summary>The signature does not verify with the product's public key.</summary>
    SignatureInvalid = 3
    ''' <summary>The record was issued for another machine fingerprint.</summary>
    MachineMismatch = 4
    ''' <summary>The record's start date lies ahead.</summary>
    NotYetValid = 5
    ''' <summary>The record's end date has passed.</summary>
    Expired = 6
    ''' <summary>A day or use counter of the usage record has run out.</summary>
    UsageExceeded = 7
    ''' <summary>The clock reads earlier than dates the usage record has seen.</summary>
    ClockChanged = 8
End Enum
