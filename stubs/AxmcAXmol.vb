' Stand-in for the ActiveX molecule viewer AxmcAXmolWL37Lib.AxmcAXmol. There is no molecule engine
' here: the control keeps what the program sets (source file, display settings, styles, colours,
' selection specs, object properties, labels, surfaces and distance monitors) and draws nothing.
Namespace AxmcAXmolWL37Lib

    Public Class AxmcAXmol
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly selection As New System.Collections.Generic.List(Of String)
        Private ReadOnly objectProperties As New System.Collections.Generic.Dictionary(Of String, String)
        Private ReadOnly styles As New System.Collections.Generic.Dictionary(Of String, String)
        Private ReadOnly monitors As New System.Collections.Generic.List(Of String)
        Private labelCount As Integer
        Private surfaceCount As Integer
        Private loadedFiles As New System.Collections.Generic.List(Of String)

        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property Source As String = ""
        Public Property Spin As Integer
        Public Property Mouse As Integer
        Public Property GraphicsQuality As Integer
        Public Property EnableContextMenu As Integer
        Private lineWidthValue As Double
        Private projectionValue As Integer
        Private depthCueValue As Integer
        Private colorValue As UInteger
        Private zoomed As Single = 1.0F

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub put_BackColor(ByVal value As UInteger)
            BackColor = System.Drawing.ColorTranslator.FromOle(CInt(value And &HFFFFFFUI))
        End Sub
        Public Sub put_GraphicsQuality(ByVal value As Integer)
            GraphicsQuality = value
        End Sub
        Public Sub put_LineWidth(ByVal value As Double)
            lineWidthValue = value
        End Sub
        Public Sub put_Mouse(ByVal value As Integer)
            Mouse = value
        End Sub
        Public Sub put_Spin(ByVal value As Integer)
            Spin = value
        End Sub
        Public Sub put_Projection(ByVal value As Integer)
            projectionValue = value
        End Sub
        Public Sub put_DepthCue(ByVal value As Integer)
            depthCueValue = value
        End Sub

        Public Sub LoadNewFile(ByVal path As String)
            loadedFiles.Clear()
            loadedFiles.Add(path)
            Source = path
        End Sub
        Public Sub ImportFromFile(ByVal path As String)
            loadedFiles.Add(path)
        End Sub
        Public Sub SaveToFile(ByVal path As String, ByVal fileType As String)
            If System.IO.File.Exists(Source) Then System.IO.File.Copy(Source, path, True)
        End Sub

        Public Sub SelectFromSpec(ByVal spec As String)
            selection.Add(spec)
        End Sub
        Public Sub SelectAll()
            selection.Clear()
            selection.Add("*")
        End Sub
        Public Sub UnselectAll()
            selection.Clear()
        End Sub

        ''' <summary>Returns the value set for the property, or "" when none was set.</summary>
        Public Function GetObjectProperty(ByVal name As String) As String
            Dim value As String = Nothing
            If objectProperties.TryGetValue(name, value) Then Return value
            Return ""
        End Function
        Public Sub SetObjectProperty(ByVal name As String, ByVal value As String)
            objectProperties(name) = value
        End Sub

        Private Sub SetStyle(ByVal kind As String, ByVal value As String)
            styles(kind & "|" & String.Join(";", selection)) = value
        End Sub
        Public Sub SetDisplayStyle(ByVal kind As String, ByVal value As String)
            SetStyle(kind, value)
        End Sub
        Public Sub SetAtomDisplayStyle(ByVal value As String)
            SetStyle("Atom", value)
        End Sub
        Public Sub SetDNADisplayStyle(ByVal value As String)
            SetStyle("DNA", value)
        End Sub
        Public Sub SetLabelDisplayStyle(ByVal value As String)
            SetStyle("Label", value)
        End Sub
        Public Sub SetProteinDisplayStyle(ByVal value As String)
            SetStyle("Protein", value)
        End Sub
        Public Sub SetSurfaceDisplayStyle(ByVal value As String)
            SetStyle("Surface", value)
        End Sub
        Public Sub SetColor(ByVal value As UInteger)
            colorValue = value
        End Sub
        Public Sub SetColorScheme(ByVal kind As String, ByVal value As String)
            SetStyle(kind & "Color", value)
        End Sub
        Public Sub SetAtomColorScheme(ByVal value As String)
            SetStyle("AtomColor", value)
        End Sub
        Public Sub SetSurfaceColorScheme(ByVal value As String)
            SetStyle("SurfaceColor", value)
        End Sub

        Public Sub SurfaceCreate()
            surfaceCount += 1
        End Sub
        Public Sub SurfacesRemove()
            surfaceCount = 0
        End Sub
        Public Sub LabelsAdd()
            labelCount += 1
        End Sub
        Public Sub LabelsRemove()
            labelCount = 0
        End Sub
        Public Sub MonitorCreate(ByVal kind As String)
            monitors.Add(kind & "|" & String.Join(";", selection))
        End Sub
        Public Sub MonitorsRemove()
            monitors.Clear()
        End Sub

        Public Sub Undo()
        End Sub
        Public Sub Redo()
        End Sub
        Public Sub Cut()
        End Sub
        Public Sub Copy()
        End Sub
        Public Sub Paste()
        End Sub
        Public Sub Delete()
        End Sub

        Public Sub Rotate(ByVal x As Single, ByVal y As Single, ByVal z As Single)
        End Sub
        Public Sub Translate(ByVal x As Single, ByVal y As Single, ByVal z As Single)
        End Sub
        Public Sub Zoom(ByVal factor As Single)
            zoomed *= factor
        End Sub
        Public Sub FitToView()
            zoomed = 1.0F
        End Sub
    End Class

End Namespace
