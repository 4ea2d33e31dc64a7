''' <summary>
''' Only code in this assembly can build and fill it, through the Friend constructor and fields;
''' handlers read results through the read-only properties.
''' </summary>
Public Class ConfigFileEventArgs : Inherits System.EventArgs
    Friend mException As System.Exception
    Friend mXmlConfigManager As Mc1ProjectXmlConfigManager
    Friend mStartTime As System.DateTime
    Friend mEndTime As System.DateTime
    Friend Sub New()
    End Sub
    Public ReadOnly Property MC1 As Mc1ProjectXmlConfigManager
        Get
            Return mXmlConfigManager
        End Get
    End Property

    ''' <summary>
    ''' Nothing unless the loading code set mException.
    ''' </summary>
    Public ReadOnly Property Exception() As System.Exception
        Get
            Return mException
        End Get
    End Property

End Class
