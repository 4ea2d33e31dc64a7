#Region " Imports "

Imports System
Imports System.IO
Imports System.Reflection
#End Region

#Region " Class cmcgRes2 "
''' <summary>
''' Loads pictures and icons embedded in this assembly by joining the fixed root namespace and the
''' caller's file name into a manifest resource name, and lists every embedded resource name. The
''' two loaders are shared, while the list function needs an instance.
''' </summary>
Public Class cmcgRes2

#Region " Private Constants "
	Private Const myProjectRootNameSpace As String = "Telsavex.mc.Res"
#End Region

    Public Shared Function mcGetResourceImage(ByVal fileNameWithExt As String) As System.Drawing.Image
        Dim resStream As Stream
        Dim imageName As String
        If (fileNameWithExt.Length = 0) Then Return Nothing
        ' For example, "logo.png" becomes "Telsavex.mc.Res.logo.png", and the lookup is
        ' case-sensitive.
        imageName = myProjectRootNameSpace + "." + fileNameWithExt
        ' An unknown name gives no stream, so the next line throws.
        resStream = Assembly.GetExecutingAssembly().GetManifestResourceStream(imageName)
        Return System.Drawing.Image.FromStream(resStream)
    End Function

    Public Shared Function mcGetResourceIcon(ByVal fileNameWithExt As String) As System.Drawing.Icon
        Dim resStream As Stream
        Dim imageName As String
        If (fileNameWithExt.Length = 0) Then Return Nothing
        ' Built the same way as image names.
        imageName = myProjectRootNameSpace + "." + fileNameWithExt
        resStream = Assembly.GetExecutingAssembly().GetManifestResourceStream(imageName)
        Using resStream
            Return New System.Drawing.Icon(resStream)
        End Using
    End Function

    ' this can be used in any class if properly Referenced to this DLL
    Public Function mcGetResourcesList() As Array
        ' The returned names already carry the root namespace prefix.
        Return (System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceNames)
    End Function

	End Class
#End Region
