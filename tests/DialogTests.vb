Imports A
Imports Telsavex.mc.mcDlgs

''' <summary>
''' The dialogs that can be built here: Tools > Fonts (dlgSampleMultiple) and text frame
''' settings BF. The forms on the base form MF (error dialog AF, history SF, search results UF,
''' page facts QF, create PF) can't be built while the hidden string table is blank: MF's layout,
''' RibbonLook.mcSetup, loads its strip image under a blank name and stops on its Height.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        GF.SetTextFrameFontName(cmcFontName.mceName.fArial)
        GF.SetTextFrameFontSize(cmcFontSize.mceSize2.sMedium)
    End Sub

    ''' <summary>Tools > Fonts: the dialog loads the current settings, the user picks a font and a
    ''' colour, OK returns them and GF applies them.</summary>
    <Fact>
    Public Sub FontsDialogPicksFontAndColoursAndOkAppliesThem()
        Dim d As New dlgSampleMultiple
        d.mdlgIni_SearchOptionSample(New KF(cmcFontName.mceName.fCourierNew, cmcFontSize.mceSize2.sSmallest, Color.Navy, Color.White, Color.Red, Color.Yellow))
        d.Show()
        Assert.Equal(2, d.myCtrlFontNameCmb.SelectedIndex)
        Assert.False(d.mdlgFs_FontChanged())
        d.myCtrlFontNameCmb.SelectedIndex = 4
        Assert.True(d.mdlgFs_FontChanged())
        Assert.Equal(New Font("Verdana", 9).FontFamily.Name, d.myCtrlSample1.Font.FontFamily.Name)
        d.myCtrlColorCmbSearchBg.AB = Color.Green
        ' Enter (the form's AcceptButton) confirms like OK.
        d.AcceptButton.PerformClick()
        d.myCtrlBtnOk.PerformClick()

        Assert.Equal(DialogResult.OK, d.DialogResult)
        Dim r As KF = d.mdlgFs_Result()
        Assert.Equal(cmcFontName.mceName.fVerdana, r.mcpNameId())
        Assert.Equal(cmcFontSize.mceSize2.sSmallest, r.mcpSizeId())
        Assert.Equal(Color.Navy, r.mcpFg_Text())
        Assert.Equal(Color.Green, r.mcpBg_Search())
        Call New GF().setTextFrameFormatSettings(r)
        Assert.Equal(cmcFontName.mceName.fVerdana, GF.GetTextFrameFontName())
        Assert.Equal(cmcFontSize.mceSize2.sSmallest, GF.GetTextFrameFontSize())
        Assert.Equal("Verdana", cmcFontName.mcGetName(GF.GetTextFrameFontName()))
        d.Dispose()
    End Sub

    <Fact>
    Public Sub FontsDialogDefaultsResets()
        Dim d As New dlgSampleMultiple
        d.mdlgIni_SearchOptionSample(New KF(cmcFontName.mceName.fTimesNewRoman, cmcFontSize.mceSize2.sLargest, Color.Navy, Color.White, Color.Red, Color.Yellow))
        d.Show()
        d.myCtrlBtnDefaults.PerformClick()
        Assert.Equal(0, d.myCtrlFontNameCmb.SelectedIndex)
        Assert.Equal(1, d.myCtrlFontSizeCmb.SelectedIndex)
        Assert.Equal(Color.White, d.myCtrlColorCmbTextFg.AB)
        Assert.Equal(Color.Black, d.myCtrlColorCmbTextBg.AB)
        Assert.Equal(Color.Khaki, d.myCtrlColorCmbSearchFg.AB)
        Assert.True(d.mdlgFs_FontChanged())
        d.Dispose()
    End Sub

    ''' <summary>Each colour rule refuses OK: no result is kept and the dialog stays open. The
    ''' refusal then builds the error dialog AF for its message, which stops in MF's layout
    ''' (RibbonLook.mcSetup, blank image name), so the click ends in that NullReferenceException.</summary>
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub FontsDialogRefusesCheckedColours(ByVal rule As Integer)
        Dim d As New dlgSampleMultiple
        d.mdlgIni_SearchOptionSample(New KF(cmcFontName.mceName.fArial, cmcFontSize.mceSize2.sMedium, Color.Navy, Color.White, Color.Red, Color.Yellow))
        d.Show()
        Select Case rule
            Case 1 : d.myCtrlColorCmbTextBg.AB = Color.Navy
            Case 2 : d.myCtrlColorCmbSearchBg.AB = Color.Red
            Case 3 : d.myCtrlColorCmbSearchFg.AB = Color.Navy : d.myCtrlColorCmbSearchBg.AB = Color.White
        End Select
        Dim ex As NullReferenceException = Assert.Throws(Of NullReferenceException)(Sub() d.myCtrlBtnOk.PerformClick())
        Assert.Matches("RibbonLook\.mcSetup[^\n]*\n[^\n]*MF\.GF[^\n]*\n[^\n]*AF\.InitializeControls", ex.StackTrace)
        Assert.Null(d.mdlgFs_Result())
        Assert.Equal(DialogResult.None, d.DialogResult)
        Assert.True(d.Visible)
        d.Dispose()
    End Sub

    ''' <summary>Text frame settings BF: OK reads the controls into a new GF, Cancel leaves none.</summary>
    <Fact>
    Public Sub TextFrameSettingsOkAndCancel()
        Dim g As New GF
        g.ShowPageTitle = False
        Dim b As New BF
        b.putDialogData(g)
        b.Show()
        Assert.False(b.myChkShowPageTitle.Checked)
        b.myChkShowPageTitle.Checked = True
        b.AcceptButton.PerformClick()
        Assert.Equal(DialogResult.OK, b.DialogResult)
        Assert.True(b._newTextFrame.ShowPageTitle)
        Assert.True(b.isCanceling())
        b.Dispose()

        b = New BF
        b.putDialogData(g)
        b.Show()
        b.CancelButton.PerformClick()
        Assert.Equal(DialogResult.Cancel, b.DialogResult)
        Assert.Null(b._newTextFrame)
        b.Dispose()
    End Sub

End Class
