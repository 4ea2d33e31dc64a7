Imports System.ComponentModel
Imports System.Web


''' <summary>
''' Holds a file name in a private field and shows it in an editable text box, with a
''' three-character name shown behind a "000" prefix.
''' </summary>
Public Class ControlStringPosition

    ''' <summary>
    ''' InitializeComponent must come before InitializeClass, because UpdateUI writes to the
    ''' text box that InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeClass()
    End Sub

    '*******************************************************************************************
    '**                                                                                       **
    '**                                  Public Area                                          **
    '**                                                                                       **
    '*******************************************************************************************

    Private myStrFileName As String


    'User Interface Properties 
    Public Property StrFileName() As String
        Get
            ' Returns the raw stored name without any prefix, so after setting "abc" this
            ' returns "abc" while the box shows "000abc". Typing in the box does not change
            ' the field.
            Return myStrFileName
        End Get
        Set(ByVal NewFormula As String)
            myStrFileName = NewFormula
            ' The field is stored first, because UpdateUI builds the display from the field.
            UpdateUI()
        End Set
    End Property

    '*******************************************************************************************
    '**                                                                                       **
    '**                                  Private Area                                         **
    '**                                                                                       **
    '*******************************************************************************************


    '   Name               :  InitializeClass
    '   Description        :  class initialization
    '   Notes              :  
    Private Sub InitializeClass()
        ' UpdateUI reads Length on the field, so the field must not be Nothing when it runs;
        ' starting at "" meets that until a caller assigns a value.
        myStrFileName = ""
    End Sub


    '   Name               :  UpdateUI
    '   Description        :  update the User Interface controls
    '   Notes              :  
    Private Sub UpdateUI()

        ' Only a length of exactly 3 gets the prefix: "abc" shows as "000abc", while "ab",
        ' "abcd" and "" are shown as they are.
        If myStrFileName.Length = 3 Then
            myCtrlStrFile.Text = "000" + myStrFileName
        Else
            myCtrlStrFile.Text = myStrFileName
        End If

    End Sub

End Class
