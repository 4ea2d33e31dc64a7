Option Strict On

Imports System.Drawing
Imports System.Windows.Forms

#Region "   PassPhraseRequestForm    "

Friend Class PJ

    ''' <summary>
    ''' Text placed into both the message and the caption formats when the form loads, so set it
    ''' through N before showing the form.
    ''' </summary>
    Friend I As String = EM.C(79858)

    Public Sub New()
        Me.InitializeComponent()
    End Sub

#Region "   Event Handlers ... "

    Private Sub PJ_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim messageFormat As String = EM.C(79023)
        Me.lblMessage.Text = String.Format(messageFormat, I)
        Dim captionFormat As String = EM.C(79655)
        Me.Text = String.Format(captionFormat, I)
        Try
            ' The images are fetched inside a Try, so a failure in UI.U or in the cast leaves
            ' the buttons with text only.
            Me.btnOK.Image = CType(UI.U(EM.C(79734)), Image)
            Me.btnCancel.Image = CType(UI.U(EM.C(79797)), Image)
        Catch
        End Try
    End Sub

#End Region

#Region "   Instance Members ... "

    Public Property N As String
        Get
            Return I
        End Get
        Set(ByVal value As String)
            I = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the form modally and returns True only when it closes with DialogResult.OK. btnOK
    ''' or Enter (through AcceptButton) gives OK, while btnCancel or Escape gives Cancel.
    ''' </summary>
    Public Function O(ByVal owner As IWin32Window) As Boolean
        Dim result As DialogResult = ShowDialog(owner)
        Return Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Function

#End Region

End Class
#End Region
