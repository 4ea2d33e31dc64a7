Imports System.Xml
''' <summary>
''' Holds the controller-area values in four fields that mirror the X, Y, W and H spinners. The
''' constructor builds the designer controls before InitializeVariables runs, because
''' UpdateAreaControls writes straight into those spinners.
''' </summary>
Public Class Z

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeVariables()
    End Sub

    Private myAreaX As Int32
    ''' <summary>
    ''' Each area setter stores its field and then pushes all four fields into the spinners, so
    ''' setting one property also overwrites user edits in the other three. The getter returns the
    ''' field, not the spinner's current value.
    ''' </summary>
    Public Property YC() As Int32
        Get
            Return Me.myAreaX
        End Get
        Set(ByVal Value As Int32)
            Me.myAreaX = Value
            UpdateAreaControls()
        End Set
    End Property

    Private myAreaY As Int32
    Public Property ZC() As Int32
        Get
            Return Me.myAreaY
        End Get
        Set(ByVal Value As Int32)
            Me.myAreaY = Value
            UpdateAreaControls()
        End Set
    End Property

    Private myAreaW As Int32
    Public Property AD() As Int32
        Get
            Return Me.myAreaW
        End Get
        Set(ByVal Value As Int32)
            Me.myAreaW = Value
            UpdateAreaControls()
        End Set
    End Property

    Private myAreaH As Int32
    Public Property BD() As Int32
        Get
            Return Me.myAreaH
        End Get
        Set(ByVal Value As Int32)
            Me.myAreaH = Value
            UpdateAreaControls()
        End Set
    End Property

    ''' <summary>
    ''' The starting values 0, 0, 10, 10 fit the spinners' default range of 0 to 100.
    ''' NumericUpDown.Value throws for any value outside Minimum..Maximum, and that rule applies to
    ''' every assignment in this class.
    ''' </summary>
    Private Sub InitializeVariables()
        Me.myAreaX = 0
        Me.myAreaY = 0
        Me.myAreaW = 10
        Me.myAreaH = 10
        UpdateAreaControls()
    End Sub

    Private Sub UpdateAreaControls()
        myCtrlAreaX.Value = Me.myAreaX
        myCtrlAreaY.Value = Me.myAreaY
        myCtrlAreaW.Value = Me.myAreaW
        myCtrlAreaH.Value = Me.myAreaH
    End Sub

    ''' <summary>
    ''' Loads the controller area and border from the node's own attributes, and the artwork area
    ''' from the node right after it. Results go only to the spinners, so YC, ZC, AD and BD keep
    ''' their previous values. When OH.FI returns an empty string the spinner is left unchanged; for
    ''' example, with no width attribute, myCtrlAreaW keeps 10 or whatever an earlier call set.
    ''' Non-empty text goes through CInt, which throws if it is not numeric.
    ''' </summary>
    Public Sub FD(ByVal node As XmlNode)
        Dim myMiscAttributes As XmlAttributeCollection = node.Attributes

        Dim areaX As String = OH.FI(myMiscAttributes, OH.ZD, "", False)
        If areaX.Length > 0 Then
            myCtrlAreaX.Value = CInt(areaX)
        End If

        Dim areaY As String = OH.FI(myMiscAttributes, OH.AE, "", False)
        If areaY.Length > 0 Then
            myCtrlAreaY.Value = CInt(areaY)
        End If

        Dim areaW As String = OH.FI(myMiscAttributes, OH.BE, "", False)
        If areaW.Length > 0 Then
            myCtrlAreaW.Value = CInt(areaW)
        End If

        Dim areaH As String = OH.FI(myMiscAttributes, OH.CE, "", False)
        If areaH.Length > 0 Then
            myCtrlAreaH.Value = CInt(areaH)
        End If

        'Artwork Area
        Dim HasAAP As Boolean = False
        ' Only the immediately following sibling is checked, so a matching node further away is
        ' ignored.
        If Not node.NextSibling Is Nothing Then
            If node.NextSibling.Name = OH.WB Then
                HasAAP = True
                Dim myAAPAttributes As XmlAttributeCollection = node.NextSibling.Attributes
                ' Inside a matched artwork node, a missing attribute keeps the spinner's old
                ' value, unlike the case with no node.
                Dim awX As String = OH.FI(myAAPAttributes, EM.C(1639), "", False)
                If awX.Length > 0 Then
                    Me.myCtrlAwPosX.Value = CInt(awX)
                End If
                Dim awY As String = OH.FI(myAAPAttributes, EM.C(1642), "", False)
                If awY.Length > 0 Then
                    Me.myCtrlAwPosY.Value = CInt(awY)
                End If
                Dim awW As String = OH.FI(myAAPAttributes, EM.C(1645), "", False)
                If awW.Length > 0 Then
                    Me.myCtrlAwPosW.Value = CInt(awW)
                End If
                Dim awH As String = OH.FI(myAAPAttributes, EM.C(1648), "", False)
                If awH.Length > 0 Then
                    Me.myCtrlAwPosH.Value = CInt(awH)
                End If
            End If
        End If
        ' With no artwork node, all four artwork spinners are reset to 0, so values from a
        ' previously loaded template do not carry over.
        If HasAAP = False Then
            Me.myCtrlAwPosX.Value = 0
            Me.myCtrlAwPosY.Value = 0
            Me.myCtrlAwPosW.Value = 0
            Me.myCtrlAwPosH.Value = 0
        End If

        'Border
        Dim isFull As Boolean = OH.EI(myMiscAttributes, OH.DE, False)
        ' Changing the check state here raises CheckedChanged, which enables or disables the area
        ' spinners to match.
        If isFull = True Then
            Me.myCtrlChkFull.CheckState = CheckState.Checked
        Else
            Me.myCtrlChkFull.CheckState = CheckState.Unchecked
        End If
        ' The All value and the four sides are loaded independently; nothing here copies All onto
        ' L, T, R or B.
        Dim borderAll As String = OH.FI(myMiscAttributes, OH.FE, "", False)
        If borderAll.Length > 0 Then
            myCtrlBorderAll.Value = CInt(borderAll)
        End If

        Dim borderL As String = OH.FI(myMiscAttributes, OH.GE, "", False)
        If borderL.Length > 0 Then
            myCtrlBorderL.Value = CInt(borderL)
        End If

        Dim borderT As String = OH.FI(myMiscAttributes, OH.HE, "", False)
        If borderT.Length > 0 Then
            myCtrlBorderT.Value = CInt(borderT)
        End If

        Dim borderR As String = OH.FI(myMiscAttributes, OH.IE, "", False)
        If borderR.Length > 0 Then
            myCtrlBorderR.Value = CInt(borderR)
        End If

        Dim borderB As String = OH.FI(myMiscAttributes, OH.JE, "", False)
        If borderB.Length > 0 Then
            myCtrlBorderB.Value = CInt(borderB)
        End If
    End Sub

    Private Sub myCtrlBorderAll_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myCtrlBorderAll.ValueChanged

    End Sub

    ''' <summary>
    ''' When Full is checked, X, Y, W and H are disabled but the checkbox stays enabled, so the user
    ''' can clear it to edit the area again.
    ''' </summary>
    Private Sub myCtrlChkFull_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myCtrlChkFull.CheckedChanged
        If myCtrlChkFull.CheckState = CheckState.Checked Then
            EnableAreaPieces(False)
        Else
            EnableAreaPieces(True)
        End If
    End Sub

    Private Sub EnableAreaPieces(ByVal enable As Boolean)
        Me.myCtrlAreaX.Enabled = enable
        myCtrlAreaY.Enabled = enable
        Me.myCtrlAreaW.Enabled = enable
        Me.myCtrlAreaH.Enabled = enable
    End Sub
End Class
