Partial Class [ME]
	Inherits onlyconnect.HtmlEditor

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			DisposeTx()
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		DefaultComposeSettings.BackColor = System.Drawing.Color.Brown
		DefaultComposeSettings.DefaultFont = New System.Drawing.Font(EM.C(6000), 10)
		DefaultComposeSettings.Enabled = False
		DefaultComposeSettings.ForeColor = System.Drawing.Color.Gold
	End Sub

End Class
