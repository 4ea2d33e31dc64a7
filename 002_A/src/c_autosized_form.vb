Public Class c_autosized_form
  ''' <summary>
  ''' These field defaults are always overwritten, since both constructors pass all five values to
  ''' mdlgFs_Set.
  ''' </summary>
  Dim mvFsResultFx As Integer = 1
  Dim mvFsAutoSize As Boolean = True
  Dim mvFsBoth As Boolean = True
  Dim mvFsPercent As Boolean = False
  Dim mvFsBounds As Boolean = True

  ''' <summary>
  ''' Copies another instance field by field; a Nothing argument throws because its fields are read
  ''' directly.
  ''' </summary>
  Public Sub New(ByVal c_autosized_form As c_autosized_form)
    Call Me.mdlgFs_Set(c_autosized_form.mvFsBounds, _
                       c_autosized_form.mvFsPercent, _
                       c_autosized_form.mvFsResultFx, _
                       c_autosized_form.mvFsAutoSize, _
                       c_autosized_form.mvFsBoth)
  End Sub

  Public Sub New(ByVal fsBounds As Boolean, _
                 ByVal fsPercent As Boolean, _
                 ByVal fsResultFx As Integer, _
                 ByVal fsAutoSize As Boolean, _
                 ByVal fsBoth As Boolean)
    Call Me.mdlgFs_Set(fsBounds, _
                       fsPercent, _
                       fsResultFx, _
                       fsAutoSize, _
                       fsBoth)
  End Sub

  Public Function mdlgFx_ResultFx() As Integer
    Return mvFsResultFx
  End Function

  Public Function mdlgFs_AutoSize() As Boolean
    Return Me.mvFsAutoSize
  End Function

  Public Function mdlgFs_Both() As Boolean
    Return mvFsBoth
  End Function

  Public Function mdlgFs_Percent() As Boolean
    Return mvFsPercent
  End Function

  Public Function mdlgFs_Bounds() As Boolean
    Return Me.mvFsBounds
  End Function

  ''' <summary>
  ''' Overwrites all five values; callers must follow the argument order Bounds, Percent, ResultFx,
  ''' AutoSize, Both.
  ''' </summary>
  Public Sub mdlgFs_Set(ByVal fsBounds As Boolean, ByVal fsPercent As Boolean, ByVal fsResultFx As Integer, ByVal fsAutoSize As Boolean, ByVal fsBoth As Boolean)
    Me.mvFsBounds = fsBounds
    Me.mvFsPercent = fsPercent
    Me.mvFsResultFx = fsResultFx
    Me.mvFsAutoSize = fsAutoSize
    Me.mvFsBoth = fsBoth
  End Sub

  ''' <summary>
  ''' Partial update that clears Bounds and sets Percent, leaving ResultFx, AutoSize and Both
  ''' unchanged; for example, after New(False, True, 1, True, True) a call to mdlgFs_Set(False)
  ''' changes only Percent, to False.
  ''' </summary>
  Public Sub mdlgFs_Set(ByVal fsPercent As Boolean)
    Me.mvFsBounds = False
    Me.mvFsPercent = fsPercent
  End Sub

End Class
