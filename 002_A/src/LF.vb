''' <summary>
''' Start-up window: shown by EG.J before the slow steps, fed progress by FG and ThisWF through
''' the shared instance A (AB sets the percent and the step text), closed by FG's Load or, when
''' the licence is refused, by EG.J.
''' </summary>
Friend Class LF
    Inherits Form

    Private Shared m_instance As LF

    ''' <summary>
    ''' Step text; EG.J refreshes it right after showing the window.
    ''' </summary>
    Friend WithEvents M As Label
    Private WithEvents progress As ProgressBar
    Private WithEvents picture As PictureBox

    ''' <summary>
    ''' The start-up window: the last one created, or a new one when that was closed.
    ''' </summary>
    Friend Shared ReadOnly Property A() As LF
        Get
            If m_instance Is Nothing OrElse m_instance.IsDisposed Then
                m_instance = New LF
            End If
            Return m_instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        m_instance = Me
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        BackColor = Color.White
        ClientSize = New Size(420, 240)
        Text = Application.ProductName

        picture = New PictureBox()
        picture.Dock = DockStyle.Fill
        picture.SizeMode = PictureBoxSizeMode.CenterImage
        Try
            picture.Image = Telsavex.mc.Res.cmcgRes2.mcGetResourceIcon("mc64_14.ico").ToBitmap()
        Catch
        End Try

        M = New Label()
        M.Dock = DockStyle.Bottom
        M.Height = 24
        M.TextAlign = ContentAlignment.MiddleLeft
        M.Text = Application.ProductName

        progress = New ProgressBar()
        progress.Dock = DockStyle.Bottom
        progress.Height = 12
        progress.Minimum = 0
        progress.Maximum = 100

        Controls.Add(picture)
        Controls.Add(M)
        Controls.Add(progress)
    End Sub

    ''' <summary>
    ''' Shows the window in front, starting the progress over.
    ''' </summary>
    Friend Sub Z()
        progress.Value = 0
        If Not Visible Then Show()
        BringToFront()
        Refresh()
    End Sub

    ''' <summary>
    ''' Sets the progress to percent (kept within 0 to 100) and the step text, and paints at once.
    ''' </summary>
    Friend Sub AB(ByVal percent As Integer, ByVal text As String)
        progress.Value = Math.Max(progress.Minimum, Math.Min(progress.Maximum, percent))
        M.Text = text
        M.Refresh()
        progress.Refresh()
    End Sub

End Class
