Public Class S
    Inherits System.Windows.Forms.UserControl

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' The constructor builds the designer controls first and only then calls InitData, because
    ''' SetData writes into the spin boxes and needs them to exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        InitData()

    End Sub

#End Region


#Region "Proprietà"
    Private _Left As Integer

    ''' <summary>
    ''' Each of these four properties stores its value in a backing field and then writes it into
    ''' its own area spin box. The getter returns the spin box value, so a value typed by the user
    ''' or loaded by FD is seen here.
    ''' </summary>
    Public Property YC() As Integer
        Get
            Return CInt(Me.myCtrlAreaX.Value)
        End Get
        Set(ByVal value As Integer)
            Me._Left = value
            Me.myCtrlAreaX.Value = value
        End Set
    End Property

    Private _Top As Integer

    Public Property ZC() As Integer
        Get
            Return CInt(Me.myCtrlAreaY.Value)
        End Get
        Set(ByVal value As Integer)
            Me._Top = value
            Me.myCtrlAreaY.Value = value
        End Set
    End Property

    Private _Width As Integer

    Public Property AD() As Integer
        Get
            Return CInt(Me.myCtrlAreaW.Value)
        End Get
        Set(ByVal value As Integer)
            Me._Width = value
            Me.myCtrlAreaW.Value = value
        End Set
    End Property

    Private _Height As Integer

    Public Property BD() As Integer
        Get
            Return CInt(Me.myCtrlAreaH.Value)
        End Get
        Set(ByVal value As Integer)
            Me._Height = value
            Me.myCtrlAreaH.Value = value
        End Set
    End Property

#End Region


    'Metodi 

    Private Sub InitData()
        ' The starting state is a 10 by 10 area at the origin, and it is written to the controls
        ' right away.
        Me._Left = 0
        Me._Top = 0
        Me._Width = 10
        Me._Height = 10
        Me.SetData()
    End Sub

    Private Sub SetData()

        ' Setting Value outside a spin box's range raises ArgumentOutOfRangeException. The area
        ' boxes keep the default range of 0 to 100, so assigning 150 to YC throws.
        Me.myCtrlAreaX.Value = Me._Left
        Me.myCtrlAreaY.Value = Me._Top
        Me.myCtrlAreaw.Value = Me._Width
        Me.myCtrlAreah.Value = Me._Height
    End Sub

    ''' <summary>
    ''' Fills the panel from an XML node: area, full flag and border values come from the node's own
    ''' attributes, and inner container values come from its next sibling. A value is applied only
    ''' when its text is non-empty, so a missing attribute leaves the control holding whatever it
    ''' showed before.
    ''' </summary>
    Public Sub FD(ByVal nd As Xml.XmlNode)

        Dim strTemp As String
        Dim booTemp As Boolean

        With nd.Attributes
            strTemp = OH.FI(nd.Attributes, OH.ZD, "", False)
            If strTemp.Length > 0 Then
                ' CInt rounds halves to even, so "12.5" becomes 12 and "13.5" becomes 14.
                ' Non-numeric text throws InvalidCastException, and a result above 100 throws from
                ' the Value setter.
                Me.myCtrlAreaX.Value = CInt(strTemp)
            End If
            strTemp = OH.FI(nd.Attributes, OH.AE, "", False)
            If strTemp.Length > 0 Then
                Me.myCtrlAreaY.Value = CInt(strTemp)
            End If
            strTemp = OH.FI(nd.Attributes, OH.BE, "", False)
            If strTemp.Length > 0 Then
                Me.myCtrlAreaW.Value = CInt(strTemp)
            End If
            strTemp = OH.FI(nd.Attributes, OH.CE, "", False)
            If strTemp.Length > 0 Then
                Me.myCtrlAreaH.Value = CInt(strTemp)
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Dim boolExecuted As Boolean

            boolExecuted = False
            'Cerco il nodo innerContainerPosition
            If Not nd.NextSibling Is Nothing Then
                ' Only the immediately following sibling is examined, and only when its name
                ' equals OH.WB.
                If nd.NextSibling.Name = OH.WB Then
                    boolExecuted = True

                    With nd.NextSibling.Attributes
                        strTemp = OH.FI(nd.NextSibling.Attributes, EM.C(1639), "", False)
                        If strTemp.Length > 0 Then
                            ' These boxes have a maximum of 1000, unlike the area and border
                            ' boxes.
                            Me.myCtrlAwPosX.Value = CInt(strTemp)
                        End If
                        strTemp = OH.FI(nd.NextSibling.Attributes, EM.C(1642), "", False)
                        If strTemp.Length > 0 Then
                            Me.myCtrlAwPosY.Value = CInt(strTemp)
                        End If
                        strTemp = OH.FI(nd.NextSibling.Attributes, EM.C(1645), "", False)
                        If strTemp.Length > 0 Then
                            Me.myCtrlAwPosW.Value = CInt(strTemp)
                        End If
                        strTemp = OH.FI(nd.NextSibling.Attributes, EM.C(1648), "", False)
                        If strTemp.Length > 0 Then
                            Me.myCtrlAwPosH.Value = CInt(strTemp)
                        End If
                    End With
                End If
            End If

            ' Unlike the area and border fields, the inner container fields are reset to zero when
            ' no matching sibling exists, so values from a previously loaded node do not linger.
            If Not boolExecuted Then
                'Azzero le cose
                Me.myCtrlAwPosX.Value = 0
                Me.myCtrlAwPosY.Value = 0
                Me.myCtrlAwPosW.Value = 0
                Me.myCtrlAwPosH.Value = 0
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            booTemp = OH.EI(nd.Attributes, OH.DE, False)
            If booTemp Then
                ' Assigning CheckState raises CheckedChanged only when the state actually changes,
                ' and that handler enables or disables the area boxes. If the box already had this
                ' state, no event fires and the enabled state stays as it was.
                Me.myCtrlChkFull.CheckState = CheckState.Checked
            Else
                Me.myCtrlChkFull.CheckState = CheckState.Unchecked
            End If

            strTemp = OH.FI(nd.Attributes, OH.FE, "", False)
            If strTemp.Length > 0 Then
                ' The all-sides value is stored on its own. Its change handler is empty, so it is
                ' never copied into the four side boxes.
                Me.myCtrlBorderAll.Value = CInt(strTemp)
            End If

            strTemp = OH.FI(nd.Attributes, OH.GE, "", False)
            If strTemp.Length > 0 Then
                Me.myCtrlBorderL.Value = CInt(strTemp)
            End If
            strTemp = OH.FI(nd.Attributes, OH.HE, "", False)
            If strTemp.Length > 0 Then
                Me.myCtrlBorderT.Value = CInt(strTemp)
            End If
            strTemp = OH.FI(nd.Attributes, OH.IE, "", False)
            If strTemp.Length > 0 Then
                Me.myCtrlBorderR.Value = CInt(strTemp)
            End If
            strTemp = OH.FI(nd.Attributes, OH.JE, "", False)
            If strTemp.Length > 0 Then
                Me.myCtrlBorderB.Value = CInt(strTemp)
            End If
        End With

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub

    '''' Metodi di evento ''''''''''''''''''''''''''''''
    Private Sub myCtrlBorderAll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBorderAll.ValueChanged

    End Sub

    Private Sub myCtrlChkFull_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlChkFull.CheckedChanged
        ' A checked box disables the four area boxes and an unchecked box enables them. The values
        ' they hold are kept either way.
        If Me.myCtrlChkFull.CheckState = CheckState.Checked Then
            Me.EnDIsBorderValue(False)
        Else
            Me.EnDIsBorderValue(True)
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub EnDIsBorderValue(ByVal activate As Boolean)
        ' Only the area boxes are toggled here. The border and inner container boxes are left
        ' untouched.
        Me.myCtrlAreaX.Enabled = activate
        Me.myCtrlAreaY.Enabled = activate
        Me.myCtrlAreaW.Enabled = activate
        Me.myCtrlAreaH.Enabled = activate
    End Sub

End Class
