Imports System.IO
Imports Telsavex.mc

Public Class frmAutoSized
  Inherits System.Windows.Forms.Form

#Region " Data Members "
  ''' <summary>
  ''' Fixed outer size of the window in pixels; the Resize handler snaps Width and Height back to
  ''' these values on every resize.
  ''' </summary>
  Const cdDesignWidth = 436
  Const cdDesignHeight = 364

  Dim mvFsAutoSize As Boolean = False
  ''' <summary>
  ''' Stays Nothing until mvDo_AutoSize runs; the FSCommand handler writes into this object, so
  ''' mvDo_AutoSize must be called before the movie can send a command.
  ''' </summary>
  Dim mvFsAutoSizeResult As c_autosized_form

  Friend WithEvents myF1_inBox As f_in_box__lib.f_in_box__control

  Private myF1_AxCode As f_in_box__lib.AxCode = Nothing

#End Region

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    Call Me.mCreate_F1_inBox()

  End Sub

  Public Function mdlgFs_Result() As c_autosized_form
    Return mvFsAutoSizeResult
  End Function

  Private Sub mCreate_F1_inBox()
    ' The document (dossiers) folder and the file name are joined with no separator added, so any
    ' separator must come from LD.
    Dim myFlashHostDir As String = mcGlobals.cmcFiles.LD()
    Dim myUrlMovie As String = myFlashHostDir & mcGlobals.cmcFiles.Fcs_Whole_ax_code
    If myF1_AxCode Is Nothing Then
      Dim myImplFile As String = ""
      Try
        myImplFile = mcGlobals.cmcFiles.DD()
        Using mvImplFileStream As New FileStream(myImplFile, FileMode.Open, FileAccess.Read)
          myF1_AxCode = New f_in_box__lib.AxCode(mvImplFileStream)
        End Using
      Catch ex As Exception
        Dim myTitle As String = "!X107! Выявлена ошибка."
        Dim myText As String = "Окно [frmAutoSized.mCreate_F1_inBox]: попытка открытия сборки реализации интерфейса [" & myImplFile & "] вызвала ошибку: " & ex.ToString()
        MessageBox.Show(myText, myTitle)
      End Try
    End If

    Me.myF1_inBox = New f_in_box__lib.f_in_box__control(myF1_AxCode)

    Me.myF1_inBox.Dock = System.Windows.Forms.DockStyle.Fill
    Me.myF1_inBox.Enabled = True
    Me.myF1_inBox.Location = New System.Drawing.Point(0, 0)
    Me.myF1_inBox.Name = "myAxFx_Container"
    Me.myF1_inBox.Size = New System.Drawing.Size(400, 300)
    Me.myF1_inBox.TabIndex = 0

    Me.Controls.Add(Me.myF1_inBox)
    Me.myF1_inBox.BringToFront()

    Me.myF1_inBox.StandardMenu = False
    Me.myF1_inBox.Context = "ForAutoSized_Flash"
    Me.myF1_inBox.FlashProperty_Movie = myUrlMovie
  End Sub

  Public Sub mvDo_AutoSize(ByVal fx As Boolean)
    Me.mvFsAutoSize = fx
    ' Arguments go in the order Bounds, Percent, ResultFx, AutoSize, Both, so the mode flag lands
    ' in the Percent slot with ResultFx 1.
    Me.mvFsAutoSizeResult = New c_autosized_form(False, Me.mvFsAutoSize, 1, True, True)

    If Me.mvFsAutoSize Then
      Me.Text = "Автоподбор параметров формы"
    Else
      Me.Text = "из запоминается"
    End If

  End Sub

  Private Sub myForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Me.Width = cdDesignWidth
    Me.Height = cdDesignHeight
  End Sub

  ''' <summary>
  ''' Any command closes the dialog; only the exact, case-sensitive command "true" reads the Flash
  ''' variables into the result.
  ''' </summary>
  Private Sub myF1_inBox__OnFSCommand(ByVal sender As Object, ByVal e_command As String, ByVal e_args As String) Handles myF1_inBox.OnFSCommand
    Dim myIsProcessed As Boolean = (String.Compare(e_command, "true") = 0)
    If myIsProcessed Then
      Dim myRes As String
      Dim myArgs As String
      Dim myStr As String

      myRes = Me.myF1_inBox.FlashMethod_GetVariable("mc_arg_sbject")
      myArgs = Me.myF1_inBox.FlashMethod_GetVariable("mc_arg_action")
      myStr = Me.myF1_inBox.FlashMethod_GetVariable("mc_arg_efx")

      Dim myResInt As Integer
      Dim myArgsBool As Boolean
      Dim myStrBool As Boolean

      ' CInt throws on a non-numeric value, which would escape before Close is reached; the two
      ' flags count as set only when their text is exactly "true".
      myResInt = CInt(myRes)
      myArgsBool = (String.Compare(myArgs, "true") = 0)
      myStrBool = (String.Compare(myStr, "true") = 0)

      mvFsAutoSizeResult.mdlgFs_Set(myIsProcessed, Me.mvFsAutoSize, myResInt, myArgsBool, myStrBool)
    Else
      ' Sets Bounds to False and Percent to the mode, leaving ResultFx, AutoSize and Both as
      ' mvDo_AutoSize created them.
      Me.mvFsAutoSizeResult.mdlgFs_Set(Me.mvFsAutoSize)
    End If
    Me.Close()
  End Sub

End Class
