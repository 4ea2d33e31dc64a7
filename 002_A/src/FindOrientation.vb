Imports System.ComponentModel
Imports System.Windows.Forms


Public Class FindOrientation

    ''' <summary>
    ''' Builds the nine direction buttons plus None, which starts checked.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
