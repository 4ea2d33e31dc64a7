Public Class KH

    Public Shared Sub A()

        Dim htmlColor As System.Drawing.Color
        Dim fontName As String
        Dim fontSize As String

        ' All four KG colours are read as HTML strings first, and the font, size, flag and
        ' bold values are read before anything is written back.
        Dim colorBody As String = System.Drawing.ColorTranslator.ToHtml(KG.ZB())
        Dim colorHeader As String = System.Drawing.ColorTranslator.ToHtml(KG.BC())
        Dim colorFooter As String = System.Drawing.ColorTranslator.ToHtml(KG.DC())
        Dim colorBorder As String = System.Drawing.ColorTranslator.ToHtml(KG.GC())

        fontName = Telsavex.mc.mcDlgs.cmcFontName.mcGetName(GF.SB())
        fontSize = Telsavex.mc.mcDlgs.cmcFontSize.mcGetSize2(GF.UB())
        Dim normalFont As String = YF.M()

        Dim useFlag As Boolean = GF.GB()
        Dim flagValue As String = OH.RH
        If useFlag Then flagValue = OH.QH

        Dim isBold As Boolean = GF.QB()

        Dim attribute As String = OH.EI(isBold)

        ' setting the color from html to named name
        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorBody)

        ' A colour is written back as a named colour only when JB.HB returns a non-empty name.
        ' Otherwise the stored colour is left as it is.
        Dim colorName As String = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.AC(Color.FromName(colorName))
        End If
        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorHeader)
        colorName = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.CC(Color.FromName(colorName))
        End If

        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorFooter)
        colorName = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.EC(Color.FromName(colorName))
        End If

        htmlColor = System.Drawing.ColorTranslator.FromHtml(colorBorder)
        colorName = JB.HB(htmlColor)
        If colorName.Length > 0 Then
            KG.FC(Color.FromName(colorName))
        End If

        ' Font name and size go through the same mc conversions again before they are stored.
        GF.TB(Telsavex.mc.mcDlgs.cmcFontName.mcGetName(fontName))
        GF.VB(Telsavex.mc.mcDlgs.cmcFontSize.mcGetSize2(fontSize))
        YF.N(normalFont)
        ' The flag is stored as True unless its trimmed, lower-cased text equals OH.RH. When
        ' useFlag was False, flagValue is OH.RH itself.
        GF.HB(String.Compare(flagValue.Trim.ToLower(), OH.RH) <> 0)
        ' Bold is stored as True only when the lower-cased attribute starts with EM.C(43890).
        GF.RB(attribute.ToLower.StartsWith(EM.C(43890)))
    End Sub

    ''' <summary>
    ''' C has an empty body and does nothing.
    ''' </summary>
    Public Shared Sub C()
    End Sub

End Class
