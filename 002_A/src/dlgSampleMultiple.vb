Imports Telsavex.mc.mcDlgs

Public Class dlgSampleMultiple
  Inherits Form

#Region " Data Members "
  ''' <summary>
  ''' These two flags are set only by the change handlers while mvSettedByMulty is False, so filling
  ''' the controls from code never counts as a user change; mdlgIni_SearchOptionSample clears them.
  ''' </summary>
  Dim mvIsFontChangedByUser As Boolean

  Dim mvIsColorChangedByUser As Boolean

  ''' <summary>
  ''' True while code fills the controls, so the change handlers update the preview without marking
  ''' a user change.
  ''' </summary>
  Dim mvSettedByMulty As Boolean

  ''' <summary>
  ''' Nothing until OK passes the colour checks; Cancel and closing leave it Nothing, so Nothing
  ''' means no confirmed choice.
  ''' </summary>
  Dim mvFsResult As KF

#End Region

#Region "New()"

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    Call Me.mCreate()

  End Sub

#End Region

#Region "Public Function mdlgFs_Result() As KF"

  Public Function mdlgFs_Result() As KF
    Return Me.mvFsResult
  End Function

#End Region

#Region "Public Function mdlgFs_FontChanged() As Boolean"

  Public Function mdlgFs_FontChanged() As Boolean
    Return Me.mvIsFontChangedByUser
  End Function

#End Region

#Region "Public Function mdlgFs_ColorChanged() As Boolean"

  Public Function mdlgFs_ColorChanged() As Boolean
    Return Me.mvIsColorChangedByUser
  End Function

#End Region

#Region "Private Sub mCreate()"

  ''' <summary>
  ''' Fills both lists and applies the defaults with the guard raised, so the events these
  ''' assignments fire do not count as user changes.
  ''' </summary>
  Private Sub mCreate()
    Me.mvSettedByMulty = True

    ' List order fixes the positions that mToUser_Set uses as name ids: fArial 0, fComicSansMs 1,
    ' fCourierNew 2, fTimesNewRoman 3, fVerdana 4.
    Dim myCtrlFontNameAl As New ArrayList

    myCtrlFontNameAl.Add(New cmcFontName(cmcFontName.mceName.fArial))

    Dim myCtrlFontNameComicIndex As Integer = _
       myCtrlFontNameAl.Add(New cmcFontName(cmcFontName.mceName.fComicSansMs))

    Dim myCtrlFontNameCourierIndex As Integer = _
      myCtrlFontNameAl.Add(New cmcFontName(cmcFontName.mceName.fCourierNew))

    Dim myCtrlFontNameTimesNewIIndex As Integer = _
       myCtrlFontNameAl.Add(New cmcFontName(cmcFontName.mceName.fTimesNewRoman))

    myCtrlFontNameAl.Add(New cmcFontName(cmcFontName.mceName.fVerdana))

    ' Setting DataSource can raise SelectedIndexChanged while the size list is still empty, which
    ' is why mFs_Changed_Font returns early on a missing selection.
    myCtrlFontNameCmb.DataSource = myCtrlFontNameAl
    myCtrlFontNameCmb.DisplayMember = "mcDisplay"
    myCtrlFontNameCmb.ValueMember = "mcValue"

    ' Size order gives sLargest 0, sMedium 1, sSmallest 2; the default index 1 in
    ' mDefaultInitialization selects sMedium.
    Dim myCtrlFontSizeAl As New ArrayList

    Dim myCtrlFontNameLargestIndex As Integer = _
    myCtrlFontSizeAl.Add(New cmcFontSize(cmcFontSize.mceSize2.sLargest))

    Dim myCtrlFontNameMediumIndex As Integer = _
       myCtrlFontSizeAl.Add(New cmcFontSize(cmcFontSize.mceSize2.sMedium))

    Dim myCtrlFontNameSmallestIndex As Integer = _
      myCtrlFontSizeAl.Add(New cmcFontSize(cmcFontSize.mceSize2.sSmallest))

    myCtrlFontSizeCmb.DataSource = myCtrlFontSizeAl
    myCtrlFontSizeCmb.DisplayMember = "mcDisplay"
    myCtrlFontSizeCmb.ValueMember = "mcValue"

    Call Me.mDefaultInitialization()

    Me.mvSettedByMulty = False
  End Sub

#End Region

#Region "Public Sub mdlgIni_SearchOptionSample(ByVal fSample As KF)"

  ''' <summary>
  ''' Prepares the dialog for a new showing: it clears both change flags and the previous result,
  ''' then loads the given sample into the controls.
  ''' </summary>
  Public Sub mdlgIni_SearchOptionSample(ByVal fSample As KF)

    Me.mvIsFontChangedByUser = False
    Me.mvIsColorChangedByUser = False
    Me.mvFsResult = Nothing

    Call Me.mToUser_Set(fSample)

  End Sub

#End Region

#Region "Private Sub mToUser_Set(ByVal fSample As KF)"

  ''' <summary>
  ''' The sample's name and size ids are used directly as list positions; a value outside the list
  ''' other than -1 makes ComboBox throw ArgumentOutOfRangeException.
  ''' </summary>
  Private Sub mToUser_Set(ByVal fSample As KF)

    Me.mvSettedByMulty = True

    myCtrlColorCmbTextFg.AB = fSample.mcpFg_Text()
    myCtrlColorCmbTextBg.AB = fSample.mcpBg_Text()

    myCtrlColorCmbSearchFg.AB = fSample.mcpFg_Search()
    myCtrlColorCmbSearchBg.AB = fSample.mcpBg_Search()

    myCtrlFontNameCmb.SelectedIndex = fSample.mcpNameId()
    myCtrlFontSizeCmb.SelectedIndex = fSample.mcpSizeId()

    Me.mvSettedByMulty = False

  End Sub

#End Region

#Region "Private Sub mDefaultInitialization()"

  ''' <summary>
  ''' Runs without raising the guard, so any change events it fires count as user changes when it is
  ''' called from the Defaults button; mCreate raises the guard around it.
  ''' </summary>
  Private Sub mDefaultInitialization()

    myCtrlColorCmbTextFg.AB = Color.White
    myCtrlColorCmbTextBg.AB = Color.Black

    myCtrlColorCmbSearchFg.AB = Color.Khaki
    myCtrlColorCmbSearchBg.AB = Color.Black

    myCtrlFontNameCmb.SelectedIndex = 0
    myCtrlFontSizeCmb.SelectedIndex = 1

  End Sub

#End Region

#Region " Event handler "

#Region "Private Sub mUser_SetColorFg(ByVal tcFg As Color)"

  ''' <summary>
  ''' The text foreground drives both normal samples, Sample1 and the underlined Sample3, while
  ''' Sample2 shows only the search colours.
  ''' </summary>
  Private Sub mUser_SetColorFg(ByVal tcFg As Color) Handles myCtrlColorCmbTextFg.V

    If Me.mvSettedByMulty = False Then
      Me.mvIsColorChangedByUser = True
    End If

    myCtrlSample1.ForeColor = tcFg
    myCtrlSample3.ForeColor = tcFg

  End Sub

#End Region

#Region "Private Sub mUser_SetColorBg(ByVal tcBg As Color)"

  Private Sub mUser_SetColorBg(ByVal tcBg As Color) Handles myCtrlColorCmbTextBg.V

    If Me.mvSettedByMulty = False Then
      Me.mvIsColorChangedByUser = True
    End If

    myCtrlSample1.BackColor = tcBg
    myCtrlSample3.BackColor = tcBg

  End Sub

#End Region

#Region "Private Sub mUser_SetColorSearchFg(ByVal tcFg As Color)"

  Private Sub mUser_SetColorSearchFg(ByVal tcFg As Color) Handles myCtrlColorCmbSearchFg.V

    If Me.mvSettedByMulty = False Then
      Me.mvIsColorChangedByUser = True
    End If

    myCtrlSample2.ForeColor = tcFg

  End Sub

#End Region

#Region "Private Sub mUser_SetColorSearchBg(ByVal tcBg As Color)"

  Private Sub mUser_SetColorSearchBg(ByVal tcBg As Color) Handles myCtrlColorCmbSearchBg.V

    If Me.mvSettedByMulty = False Then
      Me.mvIsColorChangedByUser = True
    End If

    myCtrlSample2.BackColor = tcBg

  End Sub

#End Region

#Region "Private Sub mUser_SetFontName(ByVal sender As Object, ByVal e As System.EventArgs)"

  Private Sub mUser_SetFontName( _
      ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlFontNameCmb.SelectedIndexChanged
    If Me.mvSettedByMulty = False Then
      Me.mvIsFontChangedByUser = True
    End If
    Call Me.mFs_Changed_Font()
  End Sub

#End Region

#Region "Private Sub mUser_SetFontSize(ByVal sender As Object, ByVal e As System.EventArgs)"

  Private Sub mUser_SetFontSize( _
  ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlFontSizeCmb.SelectedIndexChanged
    If Me.mvSettedByMulty = False Then
      Me.mvIsFontChangedByUser = True
    End If
    Call Me.mFs_Changed_Font()
  End Sub
#End Region

  ''' <summary>
  ''' Rebuilds all three sample fonts from the selected name and size; it returns early while either
  ''' list has no selection, as during data binding.
  ''' </summary>
  Private Sub mFs_Changed_Font()

    If Me.myCtrlFontNameCmb.SelectedItem Is Nothing Then Exit Sub
    If Me.myCtrlFontSizeCmb.SelectedItem Is Nothing Then Exit Sub

    Dim myFsFontNameValue As String

    Dim myCtrlFontNameItem As cmcFontName = CType(Me.myCtrlFontNameCmb.SelectedItem, cmcFontName)
    myFsFontNameValue = myCtrlFontNameItem.mcpGetName()

    Dim myCtrlFontSizeItem As cmcFontSize = CType(Me.myCtrlFontSizeCmb.SelectedItem, cmcFontSize)

    ' The point size is 14 scaled by the size item's percent with integer division, so the
    ' fraction is dropped: a percent of 120 gives 1680 \ 100 = 16, and 85 gives 11.
    Dim myFsMutipl As Single = (14 * myCtrlFontSizeItem.mcFontSizePercent) \ 100

    myCtrlSample1.Font = _
        New Font(myFsFontNameValue, myFsMutipl, FontStyle.Regular, GraphicsUnit.Point, CType(177, Byte))

    myCtrlSample2.Font = _
        New Font(myFsFontNameValue, myFsMutipl, FontStyle.Regular, GraphicsUnit.Point, CType(177, Byte))

    myCtrlSample3.Font = _
        New Font(myFsFontNameValue, myFsMutipl, FontStyle.Underline, GraphicsUnit.Point, CType(177, Byte))

  End Sub

#Region "Private Sub mUser_RecoverDefaults(ByVal sender As Object, ByVal e As System.EventArgs)"

  ''' <summary>
  ''' The Defaults button restores the defaults; Enter goes to the OK button, the form's AcceptButton.
  ''' </summary>
  Private Sub mUser_RecoverDefaults( _
        ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnDefaults.Click

    Me.mDefaultInitialization()

  End Sub

#End Region

#Region "Private Sub mUser_Ok(ByVal sender As Object, ByVal e As System.EventArgs)"

  ''' <summary>
  ''' Validates the four colours before accepting. The checks run in order and the first hit wins:
  ''' text foreground equals text background, search foreground equals search background, or the
  ''' search pair equals the text pair in both parts.
  ''' </summary>
  Private Sub mUser_Ok( _
      ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnOk.Click

    Const fsVersion As String = _
          "Версия: "
    Const fsMessage_03 As String = _
          "Цвет должен отличаться от ваших малоразвитых и Фон поиска предмет Пожалуйста выбрать другой цвет, либо один из них."
    Const fsMessage_01 As String = _
          "Переднего и заднего плана цвет в этом случае одинаковы." & vbCrLf & _
                "Выбор другой цвет Пожалуйста, но один из них."
    Const fsMessage_02 As String = _
          "Переднего и заднего плана цвет в этом случае одинаковы." & vbCrLf & _
                "Выбор другой цвет Пожалуйста, но один из них."
    Const fsMessage_04 As String = _
          "Переднего плана цвет должен отличаться от фона поиска. Пожалуйста, выберите другой цвет, но один из них."

    Dim fsMessage As String = ""

    ' Despite its name, True here means that no rule failed and the choice can be accepted; each
    ' rule that fires sets it to False.
    Dim fsError As Boolean = True

    Dim myFgTextColor, myFgSearchColor As Color
    Dim myBgTextColor, myBgSearchColor As Color

    myFgTextColor = Me.myCtrlColorCmbTextFg.AB()
    myBgTextColor = Me.myCtrlColorCmbTextBg.AB()

    myFgSearchColor = Me.myCtrlColorCmbSearchFg.AB()
    myBgSearchColor = Me.myCtrlColorCmbSearchBg.AB()

    ' ToArgb compares the packed alpha and RGB values, so a named colour and an unnamed one with
    ' the same components count as equal.
    If (myFgTextColor.ToArgb() = myBgTextColor.ToArgb()) Then
      fsError = False
      fsMessage = fsMessage_01
    ElseIf ((myFgSearchColor.ToArgb() = myBgSearchColor.ToArgb())) Then
      fsError = False
      fsMessage = fsMessage_02
    ElseIf ((myFgTextColor.ToArgb() = myFgSearchColor.ToArgb()) And _
         (myBgTextColor.ToArgb() = myBgSearchColor.ToArgb())) Then
      ' Both parts must match: White on Black text with Khaki on Black search passes because only
      ' the backgrounds match, while White on Black for both fails.
      fsError = False
      fsMessage = fsMessage_04
    End If

    If fsError = True Then

      Dim myFname As cmcFontName = CType(myCtrlFontNameCmb.SelectedItem, cmcFontName)
      Dim myFsize As cmcFontSize = CType(myCtrlFontSizeCmb.SelectedItem, cmcFontSize)

      mvFsResult = New KF _
                       (myFname.mcName, _
                        myFsize.mcSize, _
                        myFgTextColor, _
                        myBgTextColor, _
                        myFgSearchColor, _
                        myBgSearchColor)

      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Close()

    Else

      Dim dlgMsg As AF

      Dim myTitle As String = Me.Text
      ' The message joins the version label, the failed rule's text and the shared closing text
      ' with spaces; the dialog stays open with its selections so the user can adjust them.
      Dim myMessage As String = fsVersion & " " & fsMessage & " " & fsMessage_03

      dlgMsg = New AF
      dlgMsg.ShowMessage(myTitle, myMessage)

      dlgMsg.ShowDialog()
      dlgMsg.Dispose()
    End If

  End Sub

#End Region

#Region "Private Sub mUser_Cancel(ByVal sender As Object, ByVal e As System.EventArgs)"

  ''' <summary>
  ''' Closes without touching mvFsResult; the designer also gives this button DialogResult Cancel
  ''' and makes it the CancelButton, so Escape does the same.
  ''' </summary>
  Private Sub mUser_Cancel( _
      ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnCancel.Click

    Me.Close()

  End Sub

#End Region

#End Region

End Class
