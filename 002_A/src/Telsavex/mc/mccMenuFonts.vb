Namespace Global.Telsavex.mc

    ''' <summary>
    ''' Font family names of the menus.
    ''' </summary>
    Public NotInheritable Class mccMenuFonts

        ''' <summary>
        ''' The application's font: the family of the Windows Forms default font.
        ''' </summary>
        Public Shared ReadOnly FontApplication As String = System.Windows.Forms.Control.DefaultFont.FontFamily.Name

        Private Sub New()
        End Sub

    End Class

End Namespace
