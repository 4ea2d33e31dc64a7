Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms

Public Class ControlString
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        initControl()

    End Sub

    ''' <summary>
    ''' Set from the string table at construction without updating the text box, which keeps its
    ''' designer text until Title is assigned.
    ''' </summary>
    Private _Title As String
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal Value As String)
            _Title = Value
            textTitle()
        End Set
    End Property

    Private Sub initControl()
        ' 747 is a byte offset into the packed table, not an entry number.
        _Title = StringsRes.GetString(747)
    End Sub

    Private Sub textTitle()
        myCtrlStrTitle.Text = _Title
    End Sub

End Class
