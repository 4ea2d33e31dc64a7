''' <summary>
''' The print job built from the print dialog's choice (HF.O). When the user confirmed the
''' dialog, it writes the print page of the chapter's pages (BG.A) or the bookmarked pages (YF.D)
''' as HTML through GH.AB into the system temp folder, and S reports that it ran.
''' </summary>
Public Class [IF]

    ''' <summary>
    ''' The HTML print page this job writes.
    ''' </summary>
    Public A As String
    ''' <summary>
    ''' True for the chapter's pages (BG.A), False for the bookmarked pages (YF.D).
    ''' </summary>
    Public O As Boolean
    ''' <summary>
    ''' Show the info row above the boxes.
    ''' </summary>
    Public M As Boolean
    ''' <summary>
    ''' Show the info beside the boxes.
    ''' </summary>
    Public N As Boolean
    ''' <summary>
    ''' Box layout, as HF.PrintChoice.Layout.
    ''' </summary>
    Public J As Integer
    ''' <summary>
    ''' True when the dialog was confirmed and the print page was written.
    ''' </summary>
    Public S As Boolean

    Public Sub New(ByVal O As HF.PrintChoice)
        Me.O = O.IsStatic
        Me.M = O.ShowTopInfo
        Me.N = O.ShowSideInfo
        Me.J = O.Layout
        Me.A = IO.Path.Combine(IO.Path.GetTempPath(), "print.htm")
        Me.S = False
        If O.Accepted Then
            GH.AB(Me, Me.A)
            Me.S = True
        End If
    End Sub

End Class
