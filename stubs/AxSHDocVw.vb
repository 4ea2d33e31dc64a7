' Stand-in for the AxSHDocVw.AxWebBrowser ActiveX wrapper (the IE browser control). No IE exists
' here: Navigate records the address and, for a file on this machine, reads the page through the
' mshtml stand-in (stubs/mshtml.vb) and shows its text; other addresses show the address itself.
Option Strict On

Namespace Global.AxSHDocVw

    Public Class AxWebBrowser
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Private myLocation As String = ""
        Private ReadOnly myText As New System.Windows.Forms.TextBox

        Public OcxState As System.Windows.Forms.AxHost.State

        Public Sub New()
            MyBase.New()
            myText.Multiline = True
            myText.ReadOnly = True
            myText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            myText.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Controls.Add(myText)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property LocationURL As String
            Get
                Return myLocation
            End Get
        End Property

        Public Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing)
            myLocation = If(URL, "")
            Dim path As String = myLocation
            Dim uri As System.Uri = Nothing
            If System.Uri.TryCreate(myLocation, System.UriKind.Absolute, uri) AndAlso uri.IsFile Then path = uri.LocalPath
            If path.Length > 0 AndAlso System.IO.File.Exists(path) Then
                myText.Text = New mshtml.HTMLDocumentClass(System.IO.File.ReadAllText(path)).body.innerText
            Else
                myText.Text = myLocation
            End If
        End Sub
    End Class

End Namespace
