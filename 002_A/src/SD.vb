''' <summary>
''' The article viewer on the right of FG. It holds an ND that shows the current item through the
''' XSL template, and below it an AE that builds the module panels of a chapter page. The ND sizes
''' itself to its page, so the viewer scrolls.
''' </summary>
<CLSCompliant(False)> _
Public Class SD
    Inherits System.Windows.Forms.UserControl

    Private WithEvents myDoc As ND
    Private myModules As AE
    ''' <summary>
    ''' The item FB showed last; Nothing until the first FB.
    ''' </summary>
    Private myCurrent As DC

    Public Sub New()
        MyBase.New()
        Me.AutoScroll = True

        myDoc = New ND
        myDoc.SetBounds(0, 0, Me.ClientSize.Width, Me.ClientSize.Height)

        myModules = New AE
        myModules.Visible = False

        Me.Controls.Add(myDoc)
        Me.Controls.Add(myModules)
    End Sub

    ''' <summary>
    ''' Compiles the template the viewer uses for every item. ND appends cmcFiles.Y to the name.
    ''' </summary>
    Public Sub S(ByVal folder As String)
        myDoc.LoadXsltFile(folder)
    End Sub

    ''' <summary>
    ''' Shows doc at the current page: ND renders the text, and for a chapter (kind M) page the
    ''' module area builds that page's panels.
    ''' </summary>
    Public Sub FB(ByVal doc As DC)
        Dim mcApp As FG = FG.A
        Dim page As Integer = mcApp.YJ()
        myCurrent = doc
        myDoc.DisplayDoc(doc, page)

        If (doc.OB() = DC.f.M And page >= 1) Then
            myModules.W(CType(doc, MC), page)
            myModules.Visible = True
        Else
            myModules.Visible = False
        End If
        LayoutParts()
    End Sub

    ''' <summary>
    ''' New view settings: the style rules are written again, and the current item is shown again
    ''' so the template's flags take effect.
    ''' </summary>
    Public Sub GB(ByVal settings As GF)
        myDoc.EstablishStyleSheetModels(FG.A.VJ() IsNot Nothing)
        LayoutParts()
    End Sub

    ''' <summary>
    ''' After the font dialog: colours, font family and sizes are written into the rules; when the
    ''' font changed, the last item is shown again and measured at the new sizes.
    ''' </summary>
    Public Sub HB(ByVal fontChanged As Boolean)
        myDoc.EstablishStyleSheetModels(False)
        If (fontChanged And myCurrent IsNot Nothing) Then
            myDoc.EstablishStyleSheetModels2(True)
        End If
        LayoutParts()
    End Sub

    ''' <summary>
    ''' Lays the parts out for the current width; reload shows the current item again first (a
    ''' view flag changed).
    ''' </summary>
    Public Sub IB(ByVal reload As Boolean)
        If (reload And FG.A.VJ() IsNot Nothing) Then
            myDoc.EstablishStyleSheetModels(True)
        End If
        LayoutParts()
    End Sub

    ''' <summary>
    ''' The frame shown: the position of the visible panel among the module area's panels, 0
    ''' when none shows.
    ''' </summary>
    Public ReadOnly Property JB() As Integer
        Get
            Dim frame As Integer = 0
            For Each ctl As Control In myModules.Controls
                If TypeOf ctl Is ZD Then
                    If ctl.Visible Then
                        Return frame
                    End If
                    frame += 1
                End If
            Next
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' The page takes the full width at the top, the module area the viewer's height below it.
    ''' </summary>
    Private Sub LayoutParts()
        Dim w As Integer = Me.ClientSize.Width
        myDoc.Width = w
        myModules.SetBounds(0, myDoc.Bottom, w, Me.ClientSize.Height)
        If (myModules.Visible) Then
            myModules.JB()
        End If
    End Sub

    Private Sub SD_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If (myDoc IsNot Nothing) Then
            LayoutParts()
        End If
    End Sub

End Class
