''' <summary>
''' Tool pane on the navigator's extra tab. Z shows the article being visited with its page; AB
''' empties the pane when the article is left.
''' </summary>
Public Class RB
    Inherits System.Windows.Forms.UserControl

    Private myArticleLbl As System.Windows.Forms.Label
    Private myPageLbl As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()

        Me.myPageLbl = New System.Windows.Forms.Label
        Me.myPageLbl.Dock = DockStyle.Top
        Me.myPageLbl.Height = 20

        Me.myArticleLbl = New System.Windows.Forms.Label
        Me.myArticleLbl.Dock = DockStyle.Top
        Me.myArticleLbl.Height = 40

        Me.Controls.Add(Me.myPageLbl)
        Me.Controls.Add(Me.myArticleLbl)
    End Sub

    ''' <summary>
    ''' Shows article and the page it is visited on; a page below 1 shows no page.
    ''' </summary>
    Public Sub Z(ByVal article As DC, ByVal page As Integer, ByVal frame As Integer)
        If (article Is Nothing) Then
            Me.AB()
            Exit Sub
        End If

        Me.myArticleLbl.Text = article.RB
        If (page > 0) Then
            Me.myPageLbl.Text = page.ToString
        Else
            Me.myPageLbl.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Empties the pane.
    ''' </summary>
    Public Sub AB()
        Me.myArticleLbl.Text = ""
        Me.myPageLbl.Text = ""
    End Sub

End Class
