Option Strict Off
Option Explicit On

Imports System
Imports System.Reflection
Imports System.IO
Imports System.Collections
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
<System.Runtime.InteropServices.ComVisible(False)> Friend Class PI

  Inherits LicenseProvider

  Friend Shared A As New Hashtable()
  Friend Shared C As New System.Collections.ArrayList()

  Public Sub New()
  End Sub

  Public Shared Sub D(ByVal asm As [Assembly])
    Dim index As Integer = PI.C.Add(asm)
  End Sub

  Public Shared Sub E(ByVal componentType As Type, ByVal info As AI)
    PI.A.Item(componentType) = info
  End Sub

  Public Shared Function I(ByVal componentType As Type) As AI
    ' A type never passed to E gives Nothing, because a Hashtable returns Nothing for a missing
    ' key; calling E again for a type replaces its AI.
    Return TryCast(PI.A.Item(componentType), AI)
  End Function

  Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
    Try
      Dim info As AI = Nothing

      info = TryCast(PI.A.Item(type), AI)

      ' At design time, the key chosen here is stored in the context so the host can save it for
      ' later runtime requests. A type with no registered AI gets no license.
      If context.UsageMode = LicenseUsageMode.Designtime Then
        If info Is Nothing Then
          Return Nothing
        End If

        ' make sure that Designtime licenses dont have exceptions
        If UI.Y(info.RF) Then
          info.ZD()
        End If

        ' we have a valid key
        Dim licenseKeyDesigntime As String
        If (info.SI) Then
          licenseKeyDesigntime = info.VI()
        Else
          licenseKeyDesigntime = info.RF
        End If

        'For the case of licenseKeyDesigntime = String.Empty, a new Instance of Control will have no KeyString that would be in the Designer so no need to do anything
        context.SetSavedLicenseKey(type, licenseKeyDesigntime)
        Return New OI(info)

      Else

        ' if there is a cached Runtime license "saved" from a designtime request for a saved key
        Dim savedKey As String = context.GetSavedLicenseKey(type, Nothing)
        ' At runtime, a key saved from design time is used directly; the registered assemblies are
        ' searched only when UI.Y(savedKey) is True.
        If Not UI.Y(savedKey) Then
          info.RF = savedKey
        Else

          Dim asm As System.Reflection.Assembly
          For Each asm In PI.C
            Dim resourceName As String
            ' Every matching resource in every registered assembly is read, so when several hold a
            ' key for the type, the last one accepted is kept.
            For Each resourceName In asm.GetManifestResourceNames()
              Dim lowerName As String = resourceName.ToLower()
              If lowerName.EndsWith(EM.C(75884)) Then
                Dim resourceStream As System.IO.Stream = asm.GetManifestResourceStream(resourceName)
                If Not (resourceStream Is Nothing) Then
                  Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                  Dim data() As Object

                  data = TryCast(formatter.Deserialize(resourceStream), System.Object())
                  resourceStream.Close()

                  If Not (data Is Nothing) Then
                    Dim keys As System.Collections.Hashtable
                    ' The resource must deserialize to an object array whose element 1 is a
                    ' Hashtable keyed by assembly-qualified type name; any other shape throws and
                    ' ends in the Catch.
                    keys = CType(data(1), System.Collections.Hashtable)

                    savedKey = TryCast(keys.Item(type.AssemblyQualifiedName), String)

                    If Not UI.Y(savedKey) Then
                      ' we have a valid key
                      info.RF = savedKey
                    End If
                  End If
                End If
              End If
            Next resourceName
          Next asm

        End If

        ' A license is returned even when no key was found; it carries whatever RF already held.
        Return New OI(info)

      End If

    Catch
    End Try

    ' Any exception on either path is swallowed and Nothing is returned.
    Return Nothing

  End Function

End Class
