''' <summary>
''' The text pane on FG's details tab. It hosts an [ME] that renders the book index for the
''' current article and page, and follows the page the reader picks in it.
''' </summary>
<CLSCompliant(False)> _
Public Class QB
    Inherits System.Windows.Forms.UserControl

    Private WithEvents myEd As [ME]

    Public Sub New()
        MyBase.New()
        myEd = New [ME]
        myEd.Dock = DockStyle.Top
        Me.Controls.Add(myEd)
    End Sub

    ''' <summary>
    ''' Loads the pane's stylesheet from folder, which must end with a path separator.
    ''' </summary>
    Public Sub M(ByVal folder As String)
        myEd.LoadSourceDocument(folder)
    End Sub

    ''' <summary>
    ''' Renders the index for doc at page; both indices are the page, the id is doc's TB.
    ''' </summary>
    Public Sub Y(ByVal visitSource As DatasetItem.ParentKind, ByVal doc As DC, ByVal page As Integer)
        myEd.InitializeEdControl(page, page, doc.TB())
    End Sub

    ''' <summary>
    ''' The reader picked a page in the pane: FG moves to that page of the article with the id,
    ''' the same steps as its own page keys.
    ''' </summary>
    Private Sub OnTextEdited(ByVal newIndex As Integer, ByVal strIdConst As String) Handles myEd.TextEdited
        Dim mcApp As FG = FG.A
        Dim doc As DC = mcApp.SE().PB(strIdConst, True)
        If (doc Is Nothing) Then
            Return
        End If
        mcApp.XJ(newIndex)
        mcApp.WF(doc)
        mcApp.myAreaMainR.FB(doc)
    End Sub

End Class
