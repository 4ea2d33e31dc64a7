' Kind-C item whose disposal runs its own cleanup and then always reaches the base cleanup.
Option Explicit On

Imports System.Xml

Public Class EC
    Inherits DC

#Region " Members "
    Private disposed As Boolean = False
#End Region

#Region " Overrides "

    Sub New(ByVal A As String, ByVal C As String, ByVal D As Xml.XmlNode)
        MyBase.New(DC.f.C, A, C, D)
    End Sub

    Protected Overrides Sub NB(ByVal A As Boolean)
        If Not (disposed) Then
            Try
                '  free shared (managed) resources
                If (A) Then freeManagedObjects()

                disposed = True
            Finally
                ' In Finally, so DC's fields are reset even if the local cleanup throws.
                MyBase.NB(A)
            End Try
        End If
    End Sub

    Private Sub freeManagedObjects()
    End Sub

#End Region

End Class
