Imports System.ComponentModel
Imports System.Web


''' <summary>
''' Keeps the comments text in a private field and copies it into the read-only, multiline text
''' box; the field is what callers read back, and the box only displays it.
''' </summary>
Public Class ControlStringComments

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the text box that UpdateUI writes
    ''' to. InitializeClass only sets the field and does not refresh the box, which keeps its
    ''' designer text until StrComments is first set.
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

    Private myStrComments As String


    'User Interface Properties 
    Public Property StrComments() As String
        Get
            ' Returns the stored field, not the box's text; since the box is read-only, the
            ' user cannot make the two differ.
            Return myStrComments
        End Get
        Set(ByVal NewFormula As String)
            myStrComments = NewFormula
            ' The field is stored before refreshing, because UpdateUI reads the field rather
            ' than the argument.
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
        ' The field starts as an empty string, so the getter returns "" rather than Nothing
        ' before any value is set.
        myStrComments = ""
    End Sub


    Private Sub UpdateUI()
        ' The whole field is copied unchanged; line breaks and scrolling are left to the text
        ' box.
        myCtrlStrComments.Text = myStrComments
    End Sub

End Class
