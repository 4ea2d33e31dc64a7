Imports Telsavex.mc.mcGlobals

''' <summary>
''' Shows a file in a hosted web browser control, inset by the shared border, with a caption
''' link beneath. PopulateFlash navigates the browser to the given name, and the link only shows
''' a fixed information box.
''' </summary>
Public Class KD

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, which creates the browser and link being styled.
        InitializeCustomStuff()

    End Sub

    Private Sub InitializeCustomStuff()
        '===================================================
        myLinkLbl.BackColor = KG.DimTextColor
        myLinkLbl.DisabledLinkColor = KG.MarkerBlue
        myLinkLbl.LinkColor = KG.LightGrayBack
        myLinkLbl.VisitedLinkColor = KG.NeutralSilver
        Me.BackColor = KG.DefaultAccentColor
        '===================================================
        Dim tmpBorder As Integer = QG.A
        '===================================================
        myW.SetBounds(tmpBorder, tmpBorder, (CInt(Me.Width - (2 * tmpBorder))), (CInt(Me.Height - (2 * tmpBorder))))        'size of picture
        '===================================================
    End Sub

    '***    Flash
    Public Sub PopulateFlash(ByVal fileName As String)
        myW.Navigate(fileName)
    End Sub

    Private Sub myLinkLbl_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles myLinkLbl.LinkClicked
        Dim msgRes As MsgBoxResult = MsgBox("This is the LinkLabel", , "Info")
    End Sub

    ''' <summary>
    ''' Does nothing; Dispose calls it when the control still has children.
    ''' </summary>
    Public Sub DestroyCustomStuff()
    End Sub

End Class
