''' <summary>
''' One collapsible tab of the navigation holder FB: a caption bar AB on top and a body below it
''' that hosts the one control given to GB. Clicking the caption opens or closes the body (JB); the
''' holder then shares its height out again among the open tabs.
''' </summary>
Public Class BB
    Inherits System.Windows.Forms.Panel

    Private Const CaptionHeight As Integer = 20

    Private myCaption As System.Windows.Forms.Label
    Private myBody As System.Windows.Forms.Panel
    Private myOpen As Boolean = True

    ''' <summary>
    ''' Raised after the caption opened or closed the tab.
    ''' </summary>
    Public Event E(ByVal sender As BB)

    Public Sub New()
        MyBase.New()

        Me.myBody = New System.Windows.Forms.Panel
        Me.myBody.Dock = DockStyle.Fill
        Me.myBody.BackColor = System.Drawing.Color.White

        Me.myCaption = New System.Windows.Forms.Label
        Me.myCaption.Dock = DockStyle.Top
        Me.myCaption.Height = CaptionHeight
        Me.myCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.myCaption.BackColor = KG.TitleNavy
        Me.myCaption.ForeColor = System.Drawing.Color.White
        Me.myCaption.Cursor = Cursors.Hand
        AddHandler Me.myCaption.Click, AddressOf Caption_Click

        Me.Controls.Add(Me.myBody)
        Me.Controls.Add(Me.myCaption)

        Me.SetBounds(0, 0, 180, CaptionHeight + 480)
    End Sub

    ''' <summary>
    ''' The caption text.
    ''' </summary>
    Public Property AB() As String
        Get
            Return Me.myCaption.Text
        End Get
        Set(ByVal value As String)
            Me.myCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Height of the caption bar, which stays visible while the tab is closed.
    ''' </summary>
    Public ReadOnly Property CB() As Integer
        Get
            Return CaptionHeight
        End Get
    End Property

    ''' <summary>
    ''' Puts ctrl into the body of the tab.
    ''' </summary>
    Public Sub GB(ByVal ctrl As System.Windows.Forms.Control)
        Me.myBody.Controls.Add(ctrl)
    End Sub

    ''' <summary>
    ''' Width of the body.
    ''' </summary>
    Public ReadOnly Property HB() As Integer
        Get
            Return Me.myBody.Width
        End Get
    End Property

    ''' <summary>
    ''' Height of the body.
    ''' </summary>
    Public ReadOnly Property IB() As Integer
        Get
            Return Me.myBody.Height
        End Get
    End Property

    ''' <summary>
    ''' True while the body is open.
    ''' </summary>
    Public Property JB() As Boolean
        Get
            Return Me.myOpen
        End Get
        Set(ByVal value As Boolean)
            If (value <> Me.myOpen) Then
                Me.myOpen = value
                Me.myBody.Visible = value
                RaiseEvent E(Me)
            End If
        End Set
    End Property

    Private Sub Caption_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.JB = Not Me.JB
    End Sub

End Class
