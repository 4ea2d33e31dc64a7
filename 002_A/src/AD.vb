Imports System.Windows.Forms
Imports System.Xml
Partial Public Class AD
    ''' <summary>
    ''' Stays Nothing until Setup runs; PositionExpandButton checks for that.
    ''' </summary>
    Dim mExpandButton As ZC
    Dim mHelp As GD
    Dim mDetails As HD

    ''' <summary>
    ''' Both getters read children created in Setup, so they need Setup to have run first.
    ''' </summary>
    Public Function GetHelp() As XmlNode
        Return Me.mHelp.GetNodeMedia()
    End Function
    Public Function GetDetails() As XmlNode
        Return Me.mDetails.GetNode()
    End Function

    Public Sub New()
        Me.InitializeComponent()
        Me.InitializeMembers()

    End Sub

#Region "Main methods"
    ''' <summary>
    ''' With the button left as Nothing, Resize events before Setup pass through
    ''' PositionExpandButton without effect.
    ''' </summary>
    Private Sub InitializeMembers()
        Me.BackColor = KG.DefaultAccentColor
        Me.mExpandButton = Nothing


    End Sub


#End Region
#Region "Details and Help Functions"


    ''' <summary>
    ''' The help and details children must exist before SetExpanded, which sets their visibility.
    ''' Both are created hidden, and SetExpanded shows one of them. The two Size arguments go to the
    ''' children's own setup calls; their bounds are computed here from AD's size.
    ''' </summary>
    Public Sub Setup(ByVal i_MyControlName As String, ByVal i_MyControlDesc As String, ByVal i_Expanded As ZC.XC, ByVal i_MyHelp As XmlNode, ByVal i_DetDoc As XmlNode, ByVal i_HelpSize As Size, ByVal i_DetailsSize As Size)
        Me.CreateHelpControl(i_MyControlName, i_MyHelp, i_HelpSize)
        Me.CreateDetailsControl(i_MyControlDesc, i_DetDoc, i_DetailsSize)

        Me.CreateExpandButton()
        Me.SetExpanded(i_Expanded)


    End Sub

    Private Sub CreateExpandButton()
        Me.mExpandButton = New ZC

        Me.mExpandButton.BackColor = KG.HeaderNavy

        ' Centres the button in the current width. Example: width 300 gives (300 - 90) \ 2 = 105.
        ' The 3x3 size is replaced by 90x34 through ZC's Resize handler.
        Dim XVal As Integer = (Me.Width - ZC.ImageWidth) \ 2
        Dim YVal As Integer = 0
        Me.mExpandButton.SetBounds(XVal, YVal, 3, 3)
        Me.Controls.Add(Me.mExpandButton)
        Me.Visible = True
        Me.mExpandButton.Visible = True
        'Swap control to be first in line
        Me.mExpandButton.BringToFront()
        ' Clicks on the button reach SetExpanded through this handler.
        AddHandler Me.mExpandButton.ExpandedChanged, AddressOf ExpandButton_ExpandedChanged
    End Sub

    Private Sub PositionExpandButton()
        If Me.mExpandButton Is Nothing Then
            Return
        End If
        ' Recentres on each resize and clamps at 0. Example: width 60 gives (60 - 90) \ 2 = -15,
        ' which becomes 0. Only the location is applied, so the button keeps its fixed size.
        Dim XVal As Integer = Math.Max(0, (Me.Width - ZC.ImageWidth) \ 2)
        Dim YVal As Integer = 0
        Me.mExpandButton.SetBounds(XVal, YVal, 3, 3, BoundsSpecified.Location)

    End Sub

    Private Sub CreateHelpControl(ByVal i_MyControlName As String, ByVal i_Help As XmlNode, ByVal i_size As Size)

        Me.mHelp = New GD
        Me.mHelp.BuildMedia(i_MyControlName, i_Help, i_size)
        Dim DistaceFrameToCtrl As Integer = QG.A
        ' Fills AD below the button strip with a QG.A margin on each side: the top is margin + 34,
        ' and the height is Height minus twice the margin minus 34. Details gets the same
        ' rectangle, so visibility alone decides which one shows.
        Me.mHelp.SetBounds(DistaceFrameToCtrl, DistaceFrameToCtrl + ZC.ImageHeight, Me.Width - 2 * DistaceFrameToCtrl, Me.Height - 2 * DistaceFrameToCtrl - ZC.ImageHeight)
        Me.mHelp.Anchor = LG.AllSides
        Me.mHelp.Name = EM.C(11953)
        Me.Controls.Add(Me.mHelp)
        Me.mHelp.Visible = False

    End Sub
    Private Sub CreateDetailsControl(ByVal i_MyControlDesc As String, ByVal i_DetDoc As XmlNode, ByVal i_Size As Size)


        Me.mDetails = New HD

        Me.mDetails.SetFromElement(i_MyControlDesc, EM.C(12000), i_DetDoc, i_Size)

        Dim DistaceFrameToCtrl As Integer = QG.A
        Me.mDetails.SetBounds(DistaceFrameToCtrl, DistaceFrameToCtrl + ZC.ImageHeight, Me.Width - 2 * DistaceFrameToCtrl, Me.Height - 2 * DistaceFrameToCtrl - ZC.ImageHeight)
        Me.mDetails.Anchor = LG.AllSides
        Me.mDetails.Name = EM.C(11968)
        Me.Controls.Add(Me.mDetails)
        Me.mDetails.Visible = False

    End Sub
    Public Sub SetExpanded(ByVal i_Expanded As ZC.XC)
        ' For a valid XC value exactly one child is visible: MoreInfo shows details and Normal
        ' shows help.
        Me.mDetails.Visible = i_Expanded = ZC.XC.MoreInfo
        Me.mHelp.Visible = i_Expanded = ZC.XC.Normal

        Dim isExpanded As Boolean = (i_Expanded = ZC.XC.MoreInfo)
        ' The same MoreInfo flag is passed on through FG.A.IH.
        Dim state As FG = FG.A
        state.IH(isExpanded)
    End Sub

    Private Sub ExpandButton_ExpandedChanged(ByVal sender As Object, ByVal e As ZC.XC)
        SetExpanded(e)

    End Sub
    Private Sub AD_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        PositionExpandButton()
    End Sub
    ''' <summary>
    ''' Called from Dispose before components are disposed. Each child is removed from Controls
    ''' before it is disposed, and the handler is detached so the button no longer references this
    ''' control.
    ''' </summary>
    Public Sub DisposeMembers()
        If Me.Controls.Contains(Me.mHelp) Then
            Me.Controls.Remove(Me.mHelp)
            Me.mHelp.Dispose()
            Me.mHelp = Nothing
        End If
        If Me.Controls.Contains(Me.mDetails) Then
            Me.Controls.Remove(Me.mDetails)
            Me.mDetails.Dispose()
            Me.mDetails = Nothing
        End If
        If Me.Controls.Contains(Me.mExpandButton) Then

            RemoveHandler Me.mExpandButton.ExpandedChanged, AddressOf ExpandButton_ExpandedChanged
            Me.Controls.Remove(Me.mExpandButton)
            Me.mExpandButton.Dispose()
            Me.mExpandButton = Nothing

        End If

    End Sub
#End Region

End Class
