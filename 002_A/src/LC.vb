Imports System.Xml

Public Class LC
    Implements IDisposable

    Private disposed As Boolean = False
    Protected C As String = ""
    Protected D As String = ""
    Protected E As String = ""

#Region "   Properties ... "

    Public Function I() As String
        Return Me.C
    End Function

    Public Function J() As String
        Return D
    End Function

    Public Function M() As String
        Return E
    End Function

#End Region

#Region "   Methods... "

    ''' <summary>
    ''' Fills D from OH.ZH with key OH.HB and fallback "", and fills E from OH.CJ. C is left as
    ''' it was.
    ''' </summary>
    Public Sub N(ByVal node As XmlNode)
        D = OH.ZH(node, OH.HB, "")
        E = OH.CJ(node)
    End Sub

#End Region

#Region "   Dispose Support Methods "

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.O(True)
    End Sub

    ''' <summary>
    ''' The release runs at most once and only when disposing is True; disposed is set even when
    ''' disposing is False.
    ''' </summary>
    Protected Sub O(ByVal disposing As Boolean)
        If Not Me.disposed Then
            Try
                If disposing Then
                    Me.ReleaseInnerObjects()
                End If
                Me.disposed = True
            Finally
            End Try
        End If
    End Sub

    Private Sub ReleaseInnerObjects()
        ' After disposal J returns Nothing, while M returns an empty string.
        D = Nothing
        E = ""
    End Sub

#End Region

End Class
