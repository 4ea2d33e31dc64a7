Namespace Global.Telsavex.mc

    ''' <summary>
    ''' The security level this build's user interface was made for. At Minimus the menu bar YB
    ''' disables entering a licence; Opt1 and Opt2 keep every item.
    ''' </summary>
    Public NotInheritable Class mccSecurityLevels

        Public Enum mceGuiSecLevel
            Minimus
            Opt1
            Opt2
        End Enum

        ''' <summary>
        ''' The level this build carries.
        ''' </summary>
        Private Const C_GUI_BUILD_SECURITY As mceGuiSecLevel = mceGuiSecLevel.Opt1

        Private Sub New()
        End Sub

        Public Shared Function GetGuiBuildSecurity() As mceGuiSecLevel
            Return C_GUI_BUILD_SECURITY
        End Function

    End Class

End Namespace
