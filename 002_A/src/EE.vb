Imports System.Xml
Imports Telsavex.mc.Res

''' <summary>
''' Label used as a button. ImageIndex and ForeColor show the normal, mouse-over or clicked
''' look, and U remembers a click so hovering and leaving restore the right look. A click raises
''' IB with the button itself. The width follows the text through TB, and the height is pinned
''' to I.
''' </summary>
Public Class EE

    ''' <summary>
    ''' Fixed height in pixels. It is enforced on every resize and used as the height limit when
    ''' the text is measured.
    ''' </summary>
    Public Const I As Integer = 30

    Private myImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Button kind returned by JB, which HE uses to decide which type to cast to. SetStyle
    ''' starts every button as CE.A.
    ''' </summary>
    Protected S As CE
    ''' <summary>
    ''' Click state. DE.C keeps the clicked look through mouse enter and mouse leave.
    ''' </summary>
    Protected U As DE
    ''' <summary>
    ''' Guards TB against re-entry: setting Width raises Resize, and the Resize handler calls TB
    ''' again.
    ''' </summary>
    Private m_IsUpdating As Boolean

    Private Shared ss_LabelNormalColor As Color = KG.SelectionBaseColor
    Private Shared ss_LabelMouseOverColor As Color = KG.SelectionColor

    Public Event IB As BE

    Public Sub New()
        MyBase.New()

        ' Cleared before SetStyle runs, so InitializeImages builds the list.
        myImageList = Nothing

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        SetStyle()
    End Sub

    Public Function JB() As CE
        Return S
    End Function

#Region " SetStyle( ) "
    '************************************************************************************************
    ' SetStyle( )
    '************************************************************************************************
    Private Sub SetStyle()

        InitializeImages()

        ' TB reads the same size later and replaces the font only if the size differs.
        Dim labelFontSize As Single = GF.GetFontSizeForDevice(GF.DF.vOffsets)
        Font = New System.Drawing.Font("", labelFontSize, System.Drawing.FontStyle.Regular)

        ImageList = Me.myImageList
        TextAlign = ContentAlignment.MiddleCenter

        Me.S = CE.A
        RB()

    End Sub
#End Region
#Region " InitializeImages( ) "
    '********************************************************************************
    ' InitializeImages( )
    '********************************************************************************
    Private Sub InitializeImages()
        ' Built only once. W disposes the list and sets it back to Nothing.
        If myImageList Is Nothing Then
            myImageList = New System.Windows.Forms.ImageList
            Me.myImageList.ColorDepth = ColorDepth.Depth24Bit
            Me.myImageList.ImageSize = New Size(16, 16)
            Me.myImageList.TransparentColor = Color.Transparent
            ' The order of the images matters: SetNormal uses index 0, SetMouseOver uses 1 and
            ' SetClicked uses 2.
            Me.myImageList.Images.Add(cmcgRes2.mcGetResourceImage(""))
            Me.myImageList.Images.Add(cmcgRes2.mcGetResourceImage(""))
            Me.myImageList.Images.Add(cmcgRes2.mcGetResourceImage(""))
        End If
    End Sub
#End Region
#Region " SetNormal( ) : PRESET TO SET DEFAULT "
    '********************************************************************************
    ' SetNormal( ) : Set the label in ready state.
    '********************************************************************************
    Private Sub SetNormal()

        ImageIndex = 0
        ForeColor = System.Drawing.Color.FromArgb(150, 150, 150) 'Change color (foreground).
        Cursor = Cursors.Default

    End Sub
#End Region
#Region " SetMouseOver( ) : PRESET TO SET MOUSEOVER "
    '********************************************************************************
    ' SetMouseOver( ) : Set the label in mouse rollover state.
    '********************************************************************************
    Private Sub SetMouseOver()
        ImageIndex = 1
        ForeColor = System.Drawing.Color.FromArgb(213, 213, 122) 'Change color (foreground).
        Cursor = Cursors.Hand

    End Sub
#End Region
#Region " PRESET TO SET CLICKED "
    Private Sub SetClicked()
        ImageIndex = 2
        ForeColor = System.Drawing.Color.FromArgb(135, 206, 250) 'Change color (foreground).
        Cursor = Cursors.Default

    End Sub
#End Region
#Region " QB( ) : Set the clicked state "
    '********************************************************************************
    ' QB( )
    '********************************************************************************
    Public Sub QB()

        SetClicked()
        ' With U set to DE.C, a later mouse enter skips the hover look and a mouse leave
        ' restores the clicked look.
        Me.U = DE.C

    End Sub
#End Region
#Region " RB( ) : Reset to the normal state "
    '********************************************************************************
    ' RB( ) : Set the normal state with MouseOverStyle = DE.A
    '********************************************************************************
    Public Sub RB()

        SetNormal()
        Me.U = DE.A
    End Sub
#End Region
#Region " SB( ) "
    '********************************************************************************
    ' SB( )
    '********************************************************************************
    Protected Function SB(ByVal xmlnode As XmlNode, ByVal showimages As OH.LH) As VD

        ' The scope attribute decides what the VD gets. A scope starting with OH.BF passes an
        ' integer parsed from the scope to M. A scope equal to OH.CF passes the nodes chosen
        ' by showimages and a bold flag to N. Any other scope returns a VD with neither call,
        ' and a non-numeric number part makes CType throw.
        Dim button As New VD
        Dim scope As String
        Dim attributeCollection As XmlAttributeCollection = xmlnode.Attributes

        scope = OH.FI(attributeCollection, OH.AF, "", False)

        If scope.ToLower.StartsWith(OH.BF & "") Then
            Dim language As Integer = CType(scope.Substring(scope.IndexOf("") + 1), Integer)
            button.M(language)
        ElseIf scope.ToLower() = OH.CF Then
            Dim bold As Boolean = OH.EI(attributeCollection, OH.GF, False)
            Dim scripts As XmlNodeList = xmlnode.SelectNodes(OH.YH(showimages))
            button.N(scripts, bold)

        End If

        Return (button)
    End Function
#End Region


#Region " TB() : Resizes the button if necessary."
    '********************************************************************************
    ' TB() : Resizes the button if necessary, for the drawing of the buttons.
    '********************************************************************************
    Public Sub TB()
        'Set variables.
        Dim textSize As SizeF
        Dim itemWidth As Integer

        ' Setting Width below raises Resize, which calls TB again; this flag ends that second
        ' call at once.
        If m_IsUpdating = True Then Exit Sub 'don't allow recursion
        m_IsUpdating = True
        Dim labelFontSize As Single = GF.GetFontSizeForDevice(GF.DF.vOffsets)
        'If the label font is already set to the font size, don't set it.
        If Me.Font.Size = labelFontSize Then
        Else
            Me.Font = New System.Drawing.Font("", labelFontSize, System.Drawing.FontStyle.Regular)
        End If


        Dim g As System.Drawing.Graphics : g = CreateGraphics()

        ' Text wraps at 5000 pixels wide within the height I. For example, a measured width of
        ' 80.4 converts to 80, and adding 40 gives a Width of 120.
        textSize = g.MeasureString(Text, Font, New SizeF(5000, I))

        'Add space around the string.
        itemWidth = CType(textSize.Width, Integer) + 40

        'Make sure it's not less than the minimum size.
        Width = System.Math.Max(itemWidth, 20)
        'Release graphics objects.
        g.Dispose()
        'Set flag.
        m_IsUpdating = False

    End Sub
#End Region
#Region " Auto fix height "
    '************************************************************************************************
    Private Sub OnLabelResize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Setting Height to its current value raises no further Resize. TB then fits the width
        ' to the text.
        Me.Height = I
        TB()
    End Sub
#End Region
#Region " Event Handlers. "
    Private Sub OnLabelMouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseEnter
        ' The hover look applies only when the button is not clicked.
        If Me.U <> DE.C Then SetMouseOver()
    End Sub
    Private Sub OnLabelMouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseLeave
        ' Leaving restores the look stored in U rather than always the normal one.
        If U = DE.C Then SetClicked() Else SetNormal()
    End Sub
    Private Sub OnLabelClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        ' HE subscribes to this event in its S, so clicks reach HE.ClickHandler_Button.
        RaiseEvent IB(Me)
    End Sub
#End Region
#Region " W( ) : Clean up resources when needed "
    ''' <summary>
    ''' Called from Dispose to free the image list that InitializeImages created.
    ''' </summary>
    Protected Overridable Sub W()
        If Not myImageList Is Nothing Then
            myImageList.Dispose()
            myImageList = Nothing
        End If
    End Sub
#End Region


#Region " Types "
    Public Delegate Sub BE(ByVal Sender As EE)

    ''' <summary>
    ''' Kinds that HE maps to types: A to WD, C to XD and D to YD.
    ''' </summary>
    Public Enum CE
        A = 0
        C = 1
        D = 2
    End Enum

    ''' <summary>
    ''' A is the normal state set by RB, and C is the clicked state set by QB.
    ''' </summary>
    Public Enum DE
        A = 0
        C = 1
    End Enum
#End Region
End Class
