Imports System.IO
Imports System.Xml

#Region "   FILE CONSTRUCTOR ROOM   "

Public Class JC
    Inherits GC


    Private disposed As Boolean = False

    ''' <summary>
    ''' These hold copies of two source flags taken at construction, so later changes to the
    ''' source IC are not seen here.
    ''' </summary>
    Private m_Flag1 As Boolean = False
    Private m_Flag2 As Boolean = False

    Public Sub New(ByVal name As String, ByVal source As IC, ByVal node As System.Xml.XmlNode)

        ' Passes source.TB() as the text argument, then overwrites the base U with
        ' source.UB(). source must not be Nothing.
        MyBase.New(Global.A.DC.f.I, name, source.TB(), node)
        MyBase.U = source.UB()
        ' m_Flag1 comes from QC, which is IC's m_Flag1, and m_Flag2 comes from OC, which is
        ' IC's m_Flag5. WC returns the first and VC the second.
        Me.m_Flag1 = source.QC()
        Me.m_Flag2 = source.OC()
    End Sub

#Region "   Friend Properties ... "

    Public Function VC() As Boolean
        Return m_Flag2
    End Function

    Public Function WC() As Boolean
        Return m_Flag1
    End Function
#End Region


#Region "    DISPOSAL LOGIC ... "

#Region "   Protected Overridable Sub DisposeInnerResources ... "

    ''' <summary>
    ''' Uses the same once-only disposal as IC.NB: release when disposing, mark disposed, and
    ''' always call the base in Finally.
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

#End Region

End Class


Public Class KC
    Inherits GC

    Public Sub New(ByVal name As String, ByVal text As String, ByVal node As System.Xml.XmlNode)
        ' Adds nothing over GC except fixing the kind to DC.f.J.
        MyBase.New(Global.A.DC.f.J, name, text, node)
    End Sub

End Class

#End Region
