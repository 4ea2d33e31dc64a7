Partial Public Class WC
    ''' <summary>
    ''' Raised only from a button click, never when Alignment is set in code, so code that sets
    ''' Alignment itself gets no notification.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As WC)
    ''' <summary>
    ''' Backing value for Alignment; RadioButtonClick writes it directly instead of going through
    ''' the setter.
    ''' </summary>
    Private mContentAlignment As ContentAlignment
    Public Property Alignment() As ContentAlignment
        Get
            Return mContentAlignment
        End Get
        Set(ByVal newValue As ContentAlignment)
            mContentAlignment = newValue
            ' Checking one radio button inside the group box unchecks the others, so at most one
            ' of the nine appears pressed.
            Me.InvalidateAlignment()
        End Set
    End Property
    Public Sub New()
        Me.iInitializeComponent()
        Me.InitializeMembers()
    End Sub

    ''' <summary>
    ''' Each Tag links a button to its alignment, and RadioButtonClick reads it back, so every
    ''' button listed in that handler needs a ContentAlignment Tag set here.
    ''' </summary>
    Private Sub InitializeMembers()
        Me.myCtrl1bl.Tag = ContentAlignment.BottomLeft
        Me.myCtrl2bc.Tag = ContentAlignment.BottomCenter
        Me.myCtrl3br.Tag = ContentAlignment.BottomRight
        Me.myCtrl4ml.Tag = ContentAlignment.MiddleLeft
        Me.myCtrl5mc.Tag = ContentAlignment.MiddleCenter
        Me.myCtrl6mr.Tag = ContentAlignment.MiddleRight
        Me.myCtrl7tl.Tag = ContentAlignment.TopLeft
        Me.myCtrl8tc.Tag = ContentAlignment.TopCenter
        Me.myCtrl9tr.Tag = ContentAlignment.TopRight
        ' Going through the setter means the control starts with myCtrl5mc checked.
        Me.Alignment = ContentAlignment.MiddleCenter
    End Sub

#Region " State Control "

    Private Sub InvalidateAlignment()

        ' A value outside these nine cases matches nothing and leaves whichever button was checked
        ' as it was.
        Select Case Me.Alignment
            Case ContentAlignment.BottomLeft
                Me.myCtrl1bl.Checked = True
            Case ContentAlignment.BottomCenter
                Me.myCtrl2bc.Checked = True
            Case ContentAlignment.BottomRight
                Me.myCtrl3br.Checked = True
            Case ContentAlignment.MiddleLeft
                Me.myCtrl4ml.Checked = True
            Case ContentAlignment.MiddleCenter
                Me.myCtrl5mc.Checked = True
            Case ContentAlignment.MiddleRight
                Me.myCtrl6mr.Checked = True
            Case ContentAlignment.TopLeft
                Me.myCtrl7tl.Checked = True
            Case ContentAlignment.TopCenter
                Me.myCtrl8tc.Checked = True
            Case ContentAlignment.TopRight
                Me.myCtrl9tr.Checked = True
        End Select

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub RadioButtonClick(ByVal sender As Object, ByVal e As EventArgs) _
     Handles myCtrl1bl.Click, myCtrl2bc.Click, myCtrl3br.Click, myCtrl4ml.Click, _
      myCtrl5mc.Click, myCtrl6mr.Click, myCtrl7tl.Click, _
       myCtrl8tc.Click, myCtrl9tr.Click
        ' By the time Click fires, the clicked button is already checked, so only the field needs
        ' updating and the setter's re-check is skipped.
        Dim rdb As RadioButton = DirectCast(sender, RadioButton)
        Dim alg As ContentAlignment = CType(rdb.Tag, ContentAlignment)

        ' Example: clicking myCtrl9tr stores TopRight and then raises ValueChanged with this
        ' control.
        Me.mContentAlignment = alg
        RaiseEvent ValueChanged(Me)
    End Sub

#End Region


End Class
