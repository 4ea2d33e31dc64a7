' Stand-in for the licence-key entry points of the Xceed SmartUI and Zip component libraries:
' the program sets a key on each before it creates any of their controls.
Namespace Xceed.SmartUI
    Public NotInheritable Class Licenser
        Public Shared Property LicenseKey As String
    End Class
End Namespace

Namespace Xceed.Zip
    Public NotInheritable Class Licenser
        Public Shared Property LicenseKey As String
    End Class
End Namespace
