Option Strict Off
Option Explicit On
Imports System.ComponentModel

''' <summary>
''' License issued by PI.GetLicense. Its key comes from the wrapped AI and its disposal is forwarded
''' there, and PI hands the same AI to every license for a type.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Friend Class OI

  Inherits License

  Private info As AI
  Public Sub New(ByVal licenseInfo As AI)
    info = licenseInfo
  End Sub
  Public Overrides ReadOnly Property LicenseKey() As String
    Get
      Return info.RF
    End Get
  End Property
  Public Overrides Sub Dispose()
    info.MD()
  End Sub
  Public ReadOnly Property C() As AI
    Get
      Return info
    End Get
  End Property

End Class
