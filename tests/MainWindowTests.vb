Imports System.Reflection
Imports A

''' <summary>
''' The main window's parts that can be built without FG. With the hidden string table
''' blank, New FG stops in its colour load and its splitter's button images; VF, JG and JH need the
''' FG instance (FG.A), and the tool pane RB needs an article (DC), which can't be built: those jobs
''' have no test here.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' The height table of the three navigator tabs, as FG.InitNavigationPane fills it.
    ''' </summary>
    Private Shared ReadOnly Heights As Short(,) = {{0, 0, 0}, {0, 0, 100}, {0, 100, 0}, {0, 67, 33}, {100, 0, 0}, {67, 0, 33}, {67, 33, 0}, {50, 30, 20}}

    ' The navigator as FG builds it: 5 px top margin and gap, three tabs at most.
    Private Shared Function Navigator(ByVal tabs As Integer, ByVal height As Integer) As FB
        Dim nav As New FB With {.W = 5, .CD = 5}
        nav.BB(3, Heights)
        nav.SetBounds(10, 5, 180, height)
        For i As Integer = 1 To tabs
            nav.Controls.Add(New BB())
        Next
        Return nav
    End Function

    Private Shared Function Layout(ByVal nav As FB) As Integer()
        Return nav.Controls.OfType(Of BB)().SelectMany(Function(t) {t.Top, t.Height}).ToArray()
    End Function

    <Fact>
    Public Sub TabCaptionsCloseAndOpenTabs()
        Using nav As FB = Navigator(3, 400)
            ' 400 - 5 - 2 gaps - 3 captions leaves 325, shared 50/30/20 while all are open.
            Assert.Equal({5, 182, 192, 117, 314, 85}, Layout(nav))
            Dim second As BB = nav.Controls.OfType(Of BB)().ElementAt(1)
            Dim caption As Label = second.Controls.OfType(Of Label)().Single()
            Dim click As MethodInfo = GetType(Label).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
            click.Invoke(caption, New Object() {EventArgs.Empty})
            ' Row 5 (first and third open) shares it 67/0/33; the closed tab keeps its caption.
            Assert.False(second.JB)
            Assert.Equal({5, 237, 247, 20, 272, 127}, Layout(nav))
            click.Invoke(caption, New Object() {EventArgs.Empty})
            Assert.True(second.JB)
            Assert.Equal({5, 182, 192, 117, 314, 85}, Layout(nav))
        End Using
    End Sub

End Class
