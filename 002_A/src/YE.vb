Friend Class YE
    Inherits System.Windows.Forms.UserControl

#Region " Constructor "

    Friend Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Friend Sub New( _
                ByVal Word As String, _
                ByVal iLoc As Integer, _
                ByVal iMax As Integer)

        Me.New()

        ' Clamp iLoc into 0..iMax so ProgressBar.Value accepts it; with iMax 100, 150 becomes 100
        ' and -5 becomes 0.
        If iLoc > iMax Then
            iLoc = iMax
        End If

        If iLoc < 0 Then
            iLoc = 0
        End If

        Me.myCtrlLblText.Text = Word
        ' Minimum is set before Maximum and Value, so the range already exists when Value is
        ' assigned.
        Me.myCtrlProgBar.Minimum = 0
        Me.myCtrlProgBar.Maximum = iMax
        Me.myCtrlProgBar.Value = iLoc

    End Sub
#End Region

End Class
