Public Class UControlQueryToolComment
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' InitIntern runs after InitializeComponent but only sets the field, so the text box stays
    ''' empty until CommentOfTextNode is assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Init Vars
        InitIntern()
    End Sub

    Private m_CommentOfTextNode As String
    Public Property CommentOfTextNode() As String
        Get
            ' Returns the stored field, not myCtrlStrText.Text.
            Return Me.m_CommentOfTextNode
        End Get
        Set(ByVal Value As String)
            Me.m_CommentOfTextNode = Value
            ' This is the only step that copies the comment into the text box.
            ReFillToGUI()
        End Set
    End Property

    ' Initialize vars we do not need to fill from GUI
    Private Sub InitIntern()
        Me.m_CommentOfTextNode = "default comment"
    End Sub

    ' Put all vars to GUI
    Private Sub ReFillToGUI()
        Me.myCtrlStrText.Text = Me.m_CommentOfTextNode
    End Sub


End Class
