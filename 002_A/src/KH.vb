Public Class KH

    Public Shared Sub A()

        Dim htmlColor As System.Drawing.Color
        Dim fontName As String
        Dim fontSize As String

        ' All four KG colours are read as HTML strings first, and the font, size, flag and
        ' bold values are read before anything is written back.
        Dim colorBody As String = System.Drawing.ColorTranslator.ToHtml(KG.CODE_view_text_bg_Color())
        Dim colorHeader As String = System.Drawing.ColorTranslator.ToHtml(KG.CODE_view_text_fontattr_Color())
        Dim colorFooter As String = System.Drawing.ColorTranslator.ToHtml(KG.MIDLINE_Color())
        Dim colorBorder As String = System.Drawing.ColorTranslator.ToHtml(KG.LINK_COLOR())

        fontName = Telsavex.mc.mcDlgs.cmcFontName.mcGetName(GF.GetTextFrameFontName())
        fontSize = Telsavex.mc.mcDlgs.cmcFontSize.mcGetSize2(GF.GetTextFrameFontSize())
        Dim normalFont As String = YF.M()

        Dim useFlag As Boolean = GF.GetIsDateStampPt()
        Dim flagValue As String = OH.RH
        If useFlag Then flagValue = OH.QH

        Dim isBold As Boolean = GF.GetIsTextFrameTypeVisible()

        Dim attribute As String = OH.EI(isBold)

        ' setting the color from html to named name
        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorBody)

        ' A colour is written back as a named colour only when JB.HB returns a non-empty name.
        ' Otherwise the stored colour is left as it is.
        Dim colorName As String = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.SET_Color_For_code_View_text_bg_Clr(Color.FromName(colorName))
        End If
        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorHeader)
        colorName = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.SET_Color_For_code_View_text_fontttr_Clr(Color.FromName(colorName))
        End If

        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorFooter)
        colorName = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.SET_Color_For_MIDLINE_Clr(Color.FromName(colorName))
        End If

        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorBorder)
        colorName = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.SET_Color_For_LINK_Clr(Color.FromName(colorName))
        End If

        ' Font name and size go through the same mc conversions again before they are stored.
        GF.SetTextFrameFontName(Telsavex.mc.mcDlgs.cmcFontName.mcGetName(fontName))
        GF.SetTextFrameFontSize(Telsavex.mc.mcDlgs.cmcFontSize.mcGetSize2(fontSize))
        YF.N(normalFont)
        ' The flag is stored as True unless its trimmed, lower-cased text equals OH.RH. When
        ' useFlag was False, flagValue is OH.RH itself.
        GF.SetIsDateStampPt(String.Compare(flagValue.Trim.ToLower(), OH.RH) <> 0)
        ' Bold is stored as True only when the lower-cased attribute starts with EM.C(43890).
        GF.SetIsTextFrameTypeVisible(attribute.ToLower.StartsWith(EM.C(43890)))
    End Sub

    ''' <summary>
    ''' C has an empty body and does nothing.
    ''' </summary>
    Public Shared Sub C()
    End Sub

End Class
