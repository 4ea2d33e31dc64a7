Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing

Partial Public Class RE

    ''' <summary>
    ''' This flag is true while the sync button pushes stored values into the controls. It stops the
    ''' checkbox handler from writing those values back through HH.A.
    ''' </summary>
    Private m_bNoEvent As Boolean = False

    '=========================================================
    'Init
    '=========================================================
    Public Sub New()
        MyBase.New()

        'This call is required by the windows form designer.
        InitializeComponent()

        'Add any initialization after the initializecomponent() call
        CreateLocalControls()

    End Sub


    'this procedure initializes all dynamically created controls
    Private Sub CreateLocalControls()

        ' Clears the designer's placeholder text so the debug log starts empty.
        myText.Text = ""
    End Sub


    Public Sub HB(ByVal strText As String)
        ' No newline is added, so callers supply their own line breaks.
        myText.AppendText(strText)
    End Sub


    'This btn CLOSES this form.
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    'handle subclassed control events
    Private Sub myCtrlAlignment_OnAlignmentChanged(ByVal ctrl As WC) Handles myCtrlAlignment.ValueChanged
        Dim iAlignment As ContentAlignment = ctrl.Alignment
        ' Each alignment change is forwarded straight to HH.C.
        HH.C(iAlignment)
    End Sub


    'This btn REDRAWS the div in the current drawing.
    Private Sub myCtrlBtnToCtrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myCtrlBtnSync.Click
        Dim labelnode As Windows.Forms.Control
        Dim LabelAttrbs As Xml.XmlAttributeCollection


        ' If HH.D() returns Nothing, the controls keep their current state.
        labelnode = HH.D()
        If Not labelnode Is Nothing Then
            Dim bFull As Boolean
            Dim ialignment As ContentAlignment
            Dim currRole As Xml.XmlNode = ZD.GC(labelnode)
            LabelAttrbs = currRole.Attributes
            m_bNoEvent = True
            ' The flag and alignment are read from the attributes of the node ZD.GC gives for the
            ' control, with False and MiddleCenter passed as the fallbacks.
            bFull = OH.EI(LabelAttrbs, OH.DE, False)
            If bFull Then
                myCtrlChkFull.CheckState = CheckState.Checked
            Else
                myCtrlChkFull.CheckState = CheckState.Unchecked
            End If
            ialignment = OH.NI(LabelAttrbs, ContentAlignment.MiddleCenter)

            myCtrlAlignment.Alignment = ialignment

            ' Events are re-enabled only after both controls are updated, so later user clicks
            ' reach HH again.
            m_bNoEvent = False

        End If
    End Sub

    Private Sub myCtrlChkFull_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myCtrlChkFull.CheckedChanged
        If m_bNoEvent Then Return

        Dim myBool As Boolean = myCtrlChkFull.Checked
        HH.A(myBool)
    End Sub

    Private Sub myBtnTestColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myCtrlBtnColors.Click
        Dim labelnode As Windows.Forms.Control
        Dim FE As FG
        labelnode = HH.D()
        If Not labelnode Is Nothing Then
            ' The control's top-level form is converted to FG, so KI can only be called when that
            ' form is an FG.
            FE = labelnode.TopLevelControl
            Call FE.KI()
        End If
    End Sub

End Class
