#Region "   CACHED FILE COLLECTIONS    "

Public Class IC
    Inherits FC

    ''' <summary>
    ''' disposed guards NB, so the release step and the flag change run at most once per
    ''' instance, however many times disposal is requested.
    ''' </summary>
    Private disposed As Boolean = False
    Private m_Text As String = ""
    ''' <summary>
    ''' All six flags and m_Text start at fixed defaults, but the constructor overwrites every
    ''' one of them from the node's attributes.
    ''' </summary>
    Private m_Flag1 As Boolean = False
    Private m_Flag2 As Boolean = False
    Private m_Flag3 As Boolean = False
    Private m_Flag4 As Boolean = False
    Private m_Flag5 As Boolean = False
    Private m_Flag6 As Boolean = False

#Region "   Friend Properties ... "

    ''' <summary>
    ''' The accessor names do not follow field order: OC returns m_Flag5 and QC returns m_Flag1,
    ''' and JC relies on exactly these two.
    ''' </summary>
    Public Function OC() As Boolean
        Return m_Flag5
    End Function

    Public Function PC() As Boolean
        Return m_Flag2
    End Function
    Public Function QC() As Boolean
        Return m_Flag1
    End Function
    Public Function RC() As Boolean

        Return m_Flag3
    End Function
    Public Function SC() As Boolean

        Return m_Flag4
    End Function
    Public Function TC() As Boolean
        Return m_Flag6
    End Function
    Public Function UC() As String

        Return m_Text
    End Function
#End Region

#Region "   Protected Overridable Sub DisposeInnerResources ... "

    ''' <summary>
    ''' Inner objects are released only when disposing is True. The Finally makes MyBase.NB run
    ''' even if the release throws, and a second call skips everything, including the base call.
    ''' </summary>
    Protected Overrides Sub NB(ByVal disposing As Boolean)

        If Not Me.disposed Then
            Try

                If disposing Then

                    ' Release inner objects...
                    Me.ReleaseInnerObjects()
                End If


                Me.disposed = True

            Finally
                MyBase.NB(disposing)
            End Try

        End If

    End Sub

#End Region

#Region " Dispose ... logic support methods / functions "

    Private Sub ReleaseInnerObjects()

    End Sub

#End Region


    Public Sub New(ByVal name As String, ByVal text As String, ByVal node As System.Xml.XmlNode)


        ' The base is built first with kind DC.f.E, and node must not be Nothing because the
        ' attribute reads below use it.
        MyBase.New(Global.A.DC.f.E, name, text, node)

        ' Each OH.EI call gets node.Attributes, a key from OH and a fallback. CD and UC pass
        ' False, while ZC, YC, AD and BD pass True.
        m_Flag5 = OH.EI(node.Attributes, OH.CD, False)
        m_Flag2 = OH.EI(node.Attributes, OH.ZC, True)
        m_Flag1 = OH.EI(node.Attributes, OH.YC, True)
        m_Flag3 = OH.EI(node.Attributes, OH.AD, True)
        m_Flag4 = OH.EI(node.Attributes, OH.BD, True)

        m_Flag6 = OH.EI(node.Attributes, OH.UC, False)
        m_Text = OH.FI(node.Attributes, OH.VC, "", False)
    End Sub

End Class

#End Region
