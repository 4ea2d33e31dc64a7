Public Class KG

    ' Color constants
    Public Shared BorderGray As Color = Color.FromArgb(145, 142, 142)
    Public Shared FrameBlueGray As Color = Color.FromArgb(146, 155, 170)
    Public Shared TitleNavy As Color = Color.FromArgb(0, 47, 110)
    Public Shared PanelBlueGray As Color = Color.FromArgb(212, 216, 224)
    ''' <summary>
    ''' ThemePrimaryColor, the three accents and the four code-view colours have no
    ''' initializer, so they hold Color.Empty until a theme, SET_Color_Setting or a setter
    ''' assigns them.
    ''' </summary>
    Public Shared ThemePrimaryColor As Color
    Public Shared InfoBackColor As Color = Color.FromArgb(250, 250, 210)
    Public Shared CodeViewTextBackColor As Color
    Public Shared CodeViewFontAttributeColor As Color
    Public Shared MidlineColor As Color
    Private Shared LinkColor As Color
    Public Shared AccentColor1 As Color
    Public Shared AccentColor2 As Color
    Public Shared AccentColor3 As Color
    Public Shared WindowBackColor As Color = Color.White
    Public Shared ChromeBackColor As Color = Color.FromArgb(170, 170, 170)
    Public Shared ChromeTextColor As Color = Color.Black
    Public Shared CurrentSentenceColor As Color = Color.Red
    Public Shared DefaultCodeViewBackColor As Color = Color.Black
    Public Shared DefaultThemeColor As Color = Color.White
    Public Shared DefaultMidlineColor As Color = Color.Black
    Public Shared DefaultLinkColor As Color = Color.Khaki
    Public Shared HeaderNavy As Color = Color.FromArgb(0, 52, 102)
    Public Shared ContrastWhite As Color = Color.White
    Public Shared DefaultAccentColor As Color = Color.Black
    Public Shared OutlineBlack As Color = Color.Black
    Public Shared SelectionBaseColor As Color = Color.FromArgb(152, 175, 242)
    ''' <summary>
    ''' Color is a structure, so this copies the value once at type initialization, and later
    ''' changes to SelectionBaseColor do not show here. Shared initializers run in declaration
    ''' order, so SelectionBaseColor and InfoBackColor must stay above the fields that read
    ''' them.
    ''' </summary>
    Public Shared SelectionColor As Color = SelectionBaseColor
    Public Shared HighlightBackColor As Color = InfoBackColor
    Public Shared DimTextColor As Color = Color.DimGray
    Public Shared MarkerBlue As Color = Color.FromArgb(128, 128, 255)
    Public Shared LightGrayBack As Color = Color.FromArgb(224, 224, 224)
    Public Shared NeutralSilver As Color = Color.Silver
    Public Shared MidGray As Color = Color.FromArgb(150, 150, 150)
    Public Shared ControlFaceColor As Color = Color.FromArgb(231, 227, 231)
    Public Shared SlateBlue As Color = Color.FromArgb(109, 128, 161)
    Public Shared PaleSteel As Color = Color.FromArgb(212, 216, 225)
    Public Shared PaleYellow As Color = Color.FromArgb(255, 246, 143)
    Public Shared PlainWhite As Color = Color.White
    Public Shared PlainBlack As Color = Color.Black

    ''' <summary>
    ''' Builds six hex digits in RRGGBB order, with no leading "#" and no alpha. Hex drops
    ''' leading zeros and PadLeft restores them, e.g. (0, 47, 110) gives "002F6E".
    ''' </summary>
    Public Shared Function GetHtmlColorText(ByVal theColor As Color) As String
        Dim redString, greenString, blueString As String
        redString = Hex(theColor.R).PadLeft(2, "0")
        greenString = Hex(theColor.G).PadLeft(2, "0")
        blueString = Hex(theColor.B).PadLeft(2, "0")
        Return redString & greenString & blueString
    End Function

    ''' <summary>
    ''' The first call to either code-view getter runs EnsureColorsLoaded, which applies the
    ''' light theme. A value set earlier through a setter, SET_Color_Setting or ApplyColorTheme
    ''' is overwritten by that first call.
    ''' </summary>
    Public Shared Function CODE_view_text_bg_Color() As Color
        EnsureColorsLoaded()
        Return CodeViewTextBackColor
    End Function

    Public Shared Sub SET_Color_For_code_View_text_bg_Clr(ByVal asd As Color)
        CodeViewTextBackColor = asd
    End Sub

    Public Shared Function CODE_view_text_fontattr_Color() As Color
        EnsureColorsLoaded()
        Return CodeViewFontAttributeColor
    End Function

    Public Shared Sub SET_Color_For_code_View_text_fontttr_Clr(ByVal asd As Color)
        CodeViewFontAttributeColor = asd
    End Sub


    ''' <summary>
    ''' Reads the field without EnsureColorsLoaded, so it never triggers the settings load and
    ''' returns Color.Empty until some theme or setter has run.
    ''' </summary>
    Public Shared Function MIDLINE_Color() As Color


        Return MidlineColor
    End Function

    Public Shared Sub SET_Color_For_MIDLINE_Clr(ByVal asd As Color)
        MidlineColor = asd
    End Sub

    Public Shared Sub SET_Color_For_LINK_Clr(ByVal asd As Color)
        LinkColor = asd
    End Sub

    Public Shared Function LINK_COLOR() As Color


        Return LinkColor
    End Function

    ''' <summary>
    ''' mcpFg_Text feeds both the primary colour and the code-view font-attribute colour, and all three
    ''' accents go back to DefaultAccentColor. Chrome colours are left as they are.
    ''' </summary>
    Public Shared Sub SET_Color_Setting(ByVal custom_color_setting As KF)
        ThemePrimaryColor = custom_color_setting.mcpFg_Text()
        CodeViewTextBackColor = custom_color_setting.mcpBg_Text()
        CodeViewFontAttributeColor = custom_color_setting.mcpFg_Text()
        MidlineColor = custom_color_setting.mcpBg_Search()

        LinkColor = custom_color_setting.mcpFg_Search()

        AccentColor3 = DefaultAccentColor
        AccentColor1 = DefaultAccentColor
        AccentColor2 = DefaultAccentColor

    End Sub

    Private Shared Sub EnsureColorsLoaded()
        ' A static local keeps its value across calls, so the loading body runs only on the
        ' first call. It is cleared before the work starts.
        Static firstCall As Boolean = True

        If firstCall Then
            firstCall = False

            ' Applying the light theme first gives every theme colour a value, so the first
            ' getter never returns Color.Empty.
            Set_Light_Color_Theme_Explicitly()

            Dim color_str As String
            Dim custom_argb As Integer = ChromeBackColor.ToArgb
            ' The default is the current colour written as "#RRGGBB". An opaque colour's
            ' ToArgb gives eight hex digits starting with FF, so Substring(2) drops the alpha,
            ' e.g. (170, 170, 170) gives "FFAAAAAA" and then "#AAAAAA". The text and a
            ' fallback colour then go to OH.OI.
            color_str = GetSetting("nf_chromeColor_BKGD", "#" + custom_argb.ToString("X").Substring(2))
            ChromeBackColor = OH.OI(color_str, ChromeBackColor)

            custom_argb = ChromeTextColor.ToArgb
            color_str = GetSetting("nf_chromeColor_TXT", "#" + custom_argb.ToString("X").Substring(2))
            ChromeTextColor = OH.OI(color_str, ChromeTextColor)

            custom_argb = CurrentSentenceColor.ToArgb
            color_str = GetSetting("nf_chromeColor_CURRSENT", "#" + custom_argb.ToString("X").Substring(2))
            CurrentSentenceColor = OH.OI(color_str, CurrentSentenceColor)


        End If
    End Sub

    ''' <summary>
    ''' Missing or empty settings come back as the non-empty default passed in here.
    ''' </summary>
    Private Shared Function GetSetting(ByVal key As String, ByVal defaultValue As String) As String
        Return MG.GetAppSetting(key, defaultValue)
    End Function

    ''' <summary>
    ''' Only the theme colours are reset to the Default* fields. The chrome, selection and
    ''' highlight colours are not touched.
    ''' </summary>
    Private Shared Sub Set_Light_Color_Theme_Explicitly()


        ThemePrimaryColor = DefaultThemeColor
        CodeViewTextBackColor = DefaultCodeViewBackColor
        CodeViewFontAttributeColor = DefaultThemeColor
        MidlineColor = DefaultMidlineColor
        LinkColor = DefaultLinkColor
        AccentColor3 = DefaultAccentColor
        AccentColor1 = DefaultAccentColor
        AccentColor2 = DefaultAccentColor


    End Sub

    ''' <summary>
    ''' The dark palette ties MidlineColor to the font-attribute colour and LinkColor to the
    ''' code-view background, so they always match within this theme.
    ''' </summary>
    Private Shared Sub Set_Dark_Color_Theme_Explicitly()

        ThemePrimaryColor = Color.Red
        CodeViewTextBackColor = Color.FromArgb(255, 192, 255)
        CodeViewFontAttributeColor = Color.Purple
        MidlineColor = CodeViewFontAttributeColor
        LinkColor = CodeViewTextBackColor

        AccentColor3 = Color.Gray
        AccentColor1 = Color.Brown
        AccentColor2 = Color.Yellow

    End Sub

    ''' <summary>
    ''' The palette comes from the GF's ColorByCtrl: TextColor selects light, ComponentColor selects dark, and any
    ''' other value leaves the current colours unchanged.
    ''' </summary>
    Public Shared Sub ApplyColorTheme(ByVal dialog_type As GF)
        If dialog_type.ColorByCtrl = GF.EF.TextColor Then
            Set_Light_Color_Theme_Explicitly()
        ElseIf dialog_type.ColorByCtrl = GF.EF.ComponentColor Then
            Set_Dark_Color_Theme_Explicitly()
        End If
    End Sub

End Class
