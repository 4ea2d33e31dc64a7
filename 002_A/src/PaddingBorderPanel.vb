Public Class PaddingBorderPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Backing values for the five margins; each setter stores its value and then copies all five
    ''' into the spin boxes, so the fields are what the controls show.
    ''' </summary>
    Private mBorderAll As Int32
    Private mBorderLeft As Int32
    Private mBorderTop As Int32
    Private mBorderRight As Int32
    Private mBorderBottom As Int32

    ''' <summary>
    ''' ResetControls must come after InitializeComponent, because UpdateControls writes to the spin
    ''' boxes, which are Nothing until that call creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        ResetControls()
    End Sub

    Public Property BorderAll() As Int32
        Get
            Return mBorderAll
        End Get
        Set(ByVal value As Int32)
            mBorderAll = value
            UpdateControls()
        End Set
    End Property

    Public Property BorderLeft() As Int32
        Get
            Return mBorderLeft
        End Get
        Set(ByVal value As Int32)
            mBorderLeft = value
            UpdateControls()
        End Set
    End Property

    Public Property BorderTop() As Int32
        Get
            Return mBorderTop
        End Get
        Set(ByVal value As Int32)
            mBorderTop = value
            UpdateControls()
        End Set
    End Property

    Public Property BorderRight() As Int32
        Get
            Return mBorderRight
        End Get
        Set(ByVal value As Int32)
            mBorderRight = value
            UpdateControls()
        End Set
    End Property

    Public Property BorderBottom() As Int32
        Get
            Return mBorderBottom
        End Get
        Set(ByVal value As Int32)
            mBorderBottom = value
            UpdateControls()
        End Set
    End Property


    ''' <summary>
    ''' Zeroes the fields directly instead of through the setters, so the controls are refreshed
    ''' once rather than five times.
    ''' </summary>
    Private Sub ResetControls()
        mBorderAll = 0
        mBorderLeft = 0
        mBorderTop = 0
        mBorderRight = 0
        mBorderBottom = 0
        UpdateControls()
    End Sub

    ''' <summary>
    ''' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum to Maximum; the
    ''' designer leaves these at the defaults 0 and 100, so setting any margin to, say, 150 or -1
    ''' fails here after the field was already stored.
    ''' </summary>
    Private Sub UpdateControls()
        myCtrlBorderAll.Value = BorderAll
        myCtrlBorderL.Value = BorderLeft
        myCtrlBorderT.Value = BorderTop
        myCtrlBorderR.Value = BorderRight
        myCtrlBorderB.Value = BorderBottom
    End Sub

    ''' <summary>
    ''' Copies margin attributes into the spin boxes and then into the backing fields, so BorderAll
    ''' and the other properties return the parsed values; xmlNode must not be Nothing.
    ''' </summary>
    Public Sub ParseSettings(ByVal xmlNode As System.Xml.XmlNode)
        'read attributes from the node
        Dim stringTemp As String
        Dim xmlAttributes As System.Xml.XmlAttributeCollection = xmlNode.Attributes

        'get margins
        stringTemp = OH.FI(xmlAttributes, OH.FE, "", False)
        ' An empty string means no value, so the control keeps its current value; text such as
        ' "abc" makes CType throw InvalidCastException, and a number outside 0 to 100 is rejected
        ' by the control.
        If stringTemp.Length > 0 Then
            myCtrlBorderAll.Value = CType(stringTemp, Int32)
            mBorderAll = CType(stringTemp, Int32)
        End If
        stringTemp = OH.FI(xmlAttributes, OH.GE, "", False)
        If stringTemp.Length > 0 Then
            myCtrlBorderL.Value = CType(stringTemp, Int32)
            mBorderLeft = CType(stringTemp, Int32)
        End If
        stringTemp = OH.FI(xmlAttributes, OH.HE, "", False)
        If stringTemp.Length > 0 Then
            myCtrlBorderT.Value = CType(stringTemp, Int32)
            mBorderTop = CType(stringTemp, Int32)
        End If
        stringTemp = OH.FI(xmlAttributes, OH.IE, "", False)
        If stringTemp.Length > 0 Then
            myCtrlBorderR.Value = CType(stringTemp, Int32)
            mBorderRight = CType(stringTemp, Int32)
        End If
        stringTemp = OH.FI(xmlAttributes, OH.JE, "", False)
        If stringTemp.Length > 0 Then
            myCtrlBorderB.Value = CType(stringTemp, Int32)
            mBorderBottom = CType(stringTemp, Int32)
        End If


    End Sub

    Private Sub myCtrlBorderAll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBorderAll.ValueChanged
    End Sub


End Class
