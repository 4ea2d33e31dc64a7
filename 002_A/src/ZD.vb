Public Class ZD
    Inherits Panel

    Private isLoaded As Boolean
    ''' <summary>
    ''' Holds up to two lists of automation entries, filled by DB and read by EB, which builds one
    ''' control per entry from them.
    ''' </summary>
    Private firstAutomations, secondAutomations As Xml.XmlNodeList
    ''' <summary>
    ''' Base folders set by CB; an entry's file attribute is appended to one of them without adding
    ''' a separator, so each value must already end where a relative name can follow.
    ''' </summary>
    Private rootPath, projectPath, imagePath, wwwPath As String
    Private moduleId As String
    ''' <summary>
    ''' Fallback module id that SetModuleId uses when a move-module entry gives no id of its own.
    ''' </summary>
    Private defaultModuleId As String = EM.C(20476)

    ''' <summary>
    ''' Inset used on all four sides when an entry sets no spacing attributes; GetSpacing turns it
    ''' into a 5-unit margin around each control.
    ''' </summary>
    Private defaultSpacing As Integer = 5

    Public Sub New()
        MyBase.New()

        'this call is required by the Windows Form Designer.
        InitializeComponent()

        'add any initialization after the InitializeComponent() call
        InitializeMembers()

    End Sub


    ''' <summary>
    ''' Returns the image folder; AddSetDraw and AddCalibration prefix their map file names with it,
    ''' and AddSetDraw also hands it to the control it creates.
    ''' </summary>
    Public Function V() As String
        Return imagePath
    End Function
    Private Function GetProjectPath() As String
        Return projectPath
    End Function
    Private Function GetRootPath() As String
        Return rootPath
    End Function
    Private Function GetWwwPath() As String
        Return wwwPath
    End Function
    ''' <summary>
    ''' Returns the shared files folder that replaces the one-character prefix checked in
    ''' AddSetTime.
    ''' </summary>
    Private Shared Function GetFilesPath() As String
        Dim s As String
        s = Telsavex.mc.mcGlobals.cmcFiles.FD()
        GetFilesPath = s
    End Function

    Private Sub InitializeMembers()
        projectPath = ""
        imagePath = ""
        rootPath = ""
        wwwPath = ""

        Me.BackColor = KG.ContrastWhite

        isLoaded = False
        firstAutomations = Nothing
        secondAutomations = Nothing
    End Sub

    ''' <summary>
    ''' Sets the four base folders and should be called before EB, because every path an entry
    ''' builds is this folder plus the entry's attribute text.
    ''' </summary>
    Public Sub CB(ByVal Def As String, ByVal Pro As String, ByVal Ima As String, ByVal WWW As String)
        rootPath = Def
        projectPath = Pro
        imagePath = Ima
        wwwPath = WWW
    End Sub
    ''' <summary>
    ''' Only the first two lists are kept: the first call fills firstAutomations, the second fills
    ''' secondAutomations, and later calls change nothing until KC clears both.
    ''' </summary>
    Public Sub DB(ByVal AutomaticNodeList As Xml.XmlNodeList)
        If firstAutomations Is Nothing Then
            firstAutomations = AutomaticNodeList
        Else
            If secondAutomations Is Nothing Then
                secondAutomations = AutomaticNodeList
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds the controls from the stored lists only on the first call, in list order, then always
    ''' calls FC. moduleId is cleared first, so a move-module entry read during the build sets it
    ''' again; on later calls no entries are read and FC receives an empty id.
    ''' </summary>
    Public Sub EB()

        SetModuleId("")

        If isLoaded = False Then

            If firstAutomations IsNot Nothing Then
                Dim xmlnode As Xml.XmlNode
                For Each xmlnode In firstAutomations
                    ProcessAutomation(xmlnode)
                Next
            End If

            If secondAutomations IsNot Nothing Then
                Dim xmlnode As Xml.XmlNode
                For Each xmlnode In secondAutomations
                    ProcessAutomation(xmlnode)
                Next
            End If
            isLoaded = True
        End If

        FC()

    End Sub
    ''' <summary>
    ''' Picks the builder from the entry kind that OH.II reads from the attributes; an unknown kind
    ''' shows a message box with its name and adds nothing.
    ''' </summary>
    Private Sub ProcessAutomation(ByVal AutomationNode As Xml.XmlNode)
        Dim atc As Xml.XmlAttributeCollection = AutomationNode.Attributes
        Dim automationname As String = OH.II(atc)
        Select Case automationname
            Case OH.MD
                'settext
                AddSetText(AutomationNode)
            Case OH.ND
                'settime
                AddSetTime(AutomationNode)
            Case OH.OD
                'setDrw
                AddSetDraw(AutomationNode)
            Case OH.PD
                ' Calibration
                AddCalibration(AutomationNode)
            Case OH.QD
                ' Slider
                AddSlider(AutomationNode)
            Case OH.RD
                ' MoveTo
                AddMoveTo(AutomationNode)
            Case OH.SD
                ' MoveModuleTo 
                SetModuleId(AutomationNode)
            Case Else
                MsgBox(EM.C(19840) + automationname)
        End Select
    End Sub

    ''' <summary>
    ''' Shared last step of every builder: sets the bounds before the control is added, takes its
    ''' Name from the entry's attributes when there are any, and brings it to the front, so later
    ''' entries are drawn over earlier ones in overlapping areas. ShowError passes Nothing here, so
    ''' error labels get no name.
    ''' </summary>
    Private Sub AddAutomationControl(ByRef Ctrl As Control, _
                  ByVal Rect As Drawing.Rectangle, _
                  ByVal Pro As Xml.XmlAttributeCollection)

        Ctrl.SetBounds(Rect.X, Rect.Y, Rect.Width, Rect.Height)
        If Pro IsNot Nothing Then
            Ctrl.Name = OH.FI(Pro, OH.DC, "", False)
        End If
        Me.Controls.Add(Ctrl)
        Ctrl.Visible = True
        Ctrl.BringToFront()
        Me.Visible = True
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Builds the control for a settext entry from a file under the root folder; a missing file
    ''' yields a red error label in place of the control.
    ''' </summary>
    Private Sub AddSetText(ByVal SettextNode As Xml.XmlNode)
        'settext
        Dim str As String
        Dim XmlProperties As Xml.XmlAttributeCollection = SettextNode.Attributes
        ' The entry must carry this attribute, because its Value is read without a check for
        ' Nothing.
        str = Me.GetRootPath() + XmlProperties.GetNamedItem(EM.C(19883)).Value

        If System.IO.File.Exists(str) Then
            Dim sttc As New JD
            sttc.PopulateMediaItem(str, SettextNode)

            'get the rectangle
            Dim r As Drawing.Rectangle = Me.GetControlRectangle(SettextNode)

            AddAutomationControl(sttc, r, XmlProperties)
        Else
            Me.ShowError(EM.C(19890) + str)
        End If

    End Sub

    ''' <summary>
    ''' The media path takes one of three forms: a one-character prefix that maps to the shared
    ''' files folder, a second prefix that is kept as written and skips the file checks (pbwat), or
    ''' otherwise a name relative to the project folder.
    ''' </summary>
    Private Sub AddSetTime(ByVal SettimeNode As Xml.XmlNode)
        'settime
        Dim str As String
        Dim pbwat As Boolean

        Dim XmlProperties As Xml.XmlAttributeCollection = SettimeNode.Attributes


        pbwat = False
        str = OH.FI(XmlProperties, OH.TD, "", False)
        If str.StartsWith(EM.C(828)) Then
            ' Substring(1) drops only the first character, so the prefix checked above is one
            ' character long.
            str = GetFilesPath() + str.Substring(1)
        Else
            If str.ToLower.StartsWith(EM.C(12542)) Then
                pbwat = True
            Else

                str = Me.GetProjectPath() + str
            End If
        End If
        Dim strmpg As String = str
        ' An alternate file with the same name and a different extension also counts; either one
        ' existing is enough to create the control.
        strmpg = System.IO.Path.ChangeExtension(str, EM.C(12535))

        ' Size comes from the next sibling node only when that sibling is the kind GetDimensions
        ' expects and is labelled for settime; otherwise it is 0 x 0.
        Dim playerSize As Drawing.Size = GetDimensions(SettimeNode.NextSibling, OH.ND)

        Dim isPlayerfile As Boolean = Not pbwat And System.IO.File.Exists(str)
        Dim ismpgfile As Boolean = Not pbwat And System.IO.File.Exists(strmpg)

        If pbwat Or ismpgfile Or isPlayerfile Then
            Dim nsttc As GD
            ' Any exception while creating, configuring or placing the control is caught with no
            ' message, so that entry is just left out.
            Try
                nsttc = New GD

                nsttc.BuildMedia(str, SettimeNode, playerSize)
                Dim r As Drawing.Rectangle = Me.GetControlRectangle(SettimeNode)
                AddAutomationControl(nsttc, r, XmlProperties)

                ' The change handler is wired only when UB is true, and KC makes the same check
                ' before removing it.
                If nsttc.HasEmbeddedScripts Then
                    AddHandler nsttc.OnScriptableMessage, AddressOf OnPlayerChanged
                End If
            Catch ex As Exception

            End Try


        Else
            ' The error names the alternate-extension path even when both candidate files are
            ' missing.
            Me.ShowError(EM.C(19890) + strmpg)
        End If
    End Sub

    ''' <summary>
    ''' Val reads the leading number in Value, so "12abc" gives 12 and text with no number gives 0,
    ''' and CInt rounds a fraction before the value goes to NE.QB along with the parent control.
    ''' </summary>
    Private Sub OnPlayerChanged(ByVal Value As String, ByVal Name As String, ByVal Target As OE)
        NE.QB(Target, CInt(Val(Value)), Me.Parent)
    End Sub

    ''' <summary>
    ''' Builds the control for a setDrw entry. When its map file is missing, an error label is shown
    ''' and the control is still created, but with an empty path.
    ''' </summary>
    Private Sub AddSetDraw(ByVal SetDrawNode As Xml.XmlNode)
        'setDrw
        Dim Sxg As Drawing.Size
        Dim str As String
        Dim XmlProperties As Xml.XmlAttributeCollection = SetDrawNode.Attributes
        str = ""

        Dim n As Xml.XmlNode = XmlProperties.GetNamedItem(EM.C(19883))
        If n IsNot Nothing Then
            str = Me.V() + n.Value

            Dim mapfilename As String = str
            ' Only the map file, with its extension changed, is checked for existence; the path
            ' passed on keeps the original extension.
            mapfilename = System.IO.Path.ChangeExtension(str, EM.C(19925))
            If System.IO.File.Exists(mapfilename) Then
                'nothing to do

            Else

                Me.ShowError(EM.C(19890) + mapfilename)
                str = ""
            End If
        End If

        'get the dimensions
        Sxg = GetDimensions(SetDrawNode.NextSibling, OH.OD)

        ' Creating this control can throw COM and access errors, and each kind gets its own
        ' dialog. The control is placed only when SetFromElement returns without an exception.
        Try

            Dim sttc As New HD
            sttc.SetFromElement(str, Me.V(), SetDrawNode, Sxg)
            'get the rectangle
            Dim r As Drawing.Rectangle = Me.GetControlRectangle(SetDrawNode)
            AddAutomationControl(sttc, r, XmlProperties)

        Catch ex As System.Runtime.InteropServices.COMException

            Dim message As String
            Dim Caption As String
            Caption = EM.C(6409)

            message = EM.C(19932)
            message += EM.C(19989)
            message += EM.C(19998) + ex.Message
            message += EM.C(9740)
            ' Hex prints the HRESULT as unsigned hex, for example -1 becomes FFFFFFFF.
            message += EM.C(20003) + Hex(ex.ErrorCode)

            Dim dialog As New AF
            dialog.ShowMessage(Caption, message)
            Dim Result As DialogResult = dialog.ShowDialog()
            ' The dialog is modal, so the build of later entries waits until the user closes it.
            dialog.Dispose()

        Catch ex As System.UnauthorizedAccessException
            Dim caption As String
            Dim message As String
            caption = EM.C(6409)
            message = EM.C(20020)
            message += EM.C(19989)
            message += EM.C(19998) + ex.Message
            message += EM.C(9740)
            message += EM.C(20071) + ex.Source

            Dim dialog As New AF
            dialog.ShowMessage(caption, message)
            Dim Result As DialogResult = dialog.ShowDialog()
            dialog.Dispose()

        Catch ex As Exception
            Dim caption As String
            Dim message As String
            caption = EM.C(6409)
            message = EM.C(20092) + ex.ToString

            Dim Result As DialogResult = MessageBox.Show(message, caption)

        End Try


    End Sub

    ''' <summary>
    ''' The slider is placed before N is called with its path, so the control already has its bounds
    ''' and parent when it loads the path.
    ''' </summary>
    Private Sub AddSlider(ByVal SetSlideNode As Xml.XmlNode)
        'Slider
        Dim str As String
        Dim XmlProperties As Xml.XmlAttributeCollection = SetSlideNode.Attributes
        str = Me.GetSliderPath(XmlProperties)

        Dim Sldr As New KD

        Dim r As Drawing.Rectangle = Me.GetControlRectangle(SetSlideNode)
        AddAutomationControl(Sldr, r, XmlProperties)
        Sldr.PopulateFlash(str)
    End Sub


    ''' <summary>
    ''' Builds the calibration control. It reads a media file under the project folder and a map
    ''' file under the image folder, and takes two sizes from the next two sibling nodes, in that
    ''' order.
    ''' </summary>
    Private Sub AddCalibration(ByVal CalibrationNode As Xml.XmlNode)
        'Calibration

        Dim dlog As Drawing.Size
        Dim dxvy As Drawing.Size

        Dim ismpgfile As Boolean
        Dim isPlayerfile As Boolean
        Dim AWais As Boolean

        Dim str As String
        Dim rspageName As String

        Dim XmlProperties As Xml.XmlAttributeCollection = CalibrationNode.Attributes
        ' Both attributes are required, because their Values are read without a check for Nothing.
        str = Me.GetProjectPath() + XmlProperties.GetNamedItem(EM.C(20137)).Value
        rspageName = Me.V() + XmlProperties.GetNamedItem(EM.C(20146)).Value

        'get the dimensions
        dlog = GetDimensions(CalibrationNode.NextSibling, OH.ND)
        dxvy = GetDimensions(CalibrationNode.NextSibling.NextSibling, OH.OD)

        Dim pathNamecal As String = rspageName
        pathNamecal = System.IO.Path.ChangeExtension(rspageName, EM.C(19925))
        Dim pathNamecald As String = str
        pathNamecald = System.IO.Path.ChangeExtension(str, EM.C(12535))

        isPlayerfile = System.IO.File.Exists(str)
        ismpgfile = System.IO.File.Exists(pathNamecald)
        AWais = System.IO.File.Exists(pathNamecal)

        ' Either media variant is enough, but the map file must exist; otherwise one error label
        ' names the alternate media path and the map path.
        If (ismpgfile Or isPlayerfile) And AWais Then

            Dim cali As New AD

            ' The same node is passed twice, and JC later recomputes the bounds from the node this
            ' control returns from GetHelp.
            cali.Setup(str, rspageName, ZC.XC.Normal, CalibrationNode, CalibrationNode, dlog, dxvy)

            Dim r As Drawing.Rectangle = Me.GetControlRectangle(CalibrationNode)
            AddAutomationControl(cali, r, XmlProperties)
        Else
            ' error
            Me.ShowError(EM.C(20155) + pathNamecald + EM.C(20198) + pathNamecal)
        End If

    End Sub


    ''' <summary>
    ''' Builds the move control. Its three events are wired here and unwired in KC, and the control
    ''' is then linked to the HD found through FindDrawControl, with VB called before XB.
    ''' </summary>
    Private Sub AddMoveTo(ByVal MoveToNode As Xml.XmlNode)
        Dim point As ED
        Dim XmlProperties As Xml.XmlAttributeCollection = MoveToNode.Attributes

        point = New ED
        point.SB(MoveToNode)

        Dim r As Drawing.Rectangle = Me.GetControlRectangle(MoveToNode)
        AddAutomationControl(point, r, XmlProperties)

        AddHandler point.QB, AddressOf Me.OnPointChecked
        AddHandler point.OB, AddressOf Me.OnPointTypeChanged
        AddHandler point.PB, AddressOf Me.OnPointStateChanged

        Dim drawControl As HD = FindDrawControl(point)
        point.VB(MoveToNode, drawControl)
        point.XB(drawControl)
    End Sub


    ''' <summary>
    ''' Reads the id with OH.ZH from a move-module entry, falling back to defaultModuleId; FC later
    ''' passes the stored value to FG.A.JH.
    ''' </summary>
    Private Sub SetModuleId(ByVal MoveModuleToNode As Xml.XmlNode)
        'MoveModuleTo 
        moduleId = OH.ZH(MoveModuleToNode, OH.AB, defaultModuleId)
    End Sub
    Private Sub SetModuleId(ByVal ModuleID As String)

        moduleId = ModuleID

    End Sub


    ''' <summary>
    ''' Takes the name held in point.JB, looks it up with MG.FindControl against this panel, and casts the
    ''' result to HD; DirectCast throws if the control found is some other type.
    ''' </summary>
    Private Function FindDrawControl(ByVal point As ED) As HD
        Dim str1 As String = point.JB

        Dim controla As Control = MG.FindControl(str1, Me)
        Dim drawControl As HD = DirectCast(controla, HD)
        Return drawControl
    End Function
    ''' <summary>
    ''' The checkbox's Tag must hold the XmlNode to pass on. Only the Checked state counts as True,
    ''' so Indeterminate is sent as False, and the dropdown's SelectedIndex is cast to the OH.MH
    ''' enum.
    ''' </summary>
    Private Sub OnPointChecked(ByVal point As ED, ByVal box As CheckBox)
        Dim HMIElmType As OH.MH
        Dim value As Boolean
        Dim XmlN As Xml.XmlNode = box.Tag
        value = box.CheckState = CheckState.Checked
        HMIElmType = point.CBoxStyle.SelectedIndex

        Dim drawControl As HD = FindDrawControl(point)

        drawControl.ApplyAtomCluster(value, XmlN, HMIElmType, point.NB)
        point.XB(drawControl)
    End Sub

    Private Sub OnPointTypeChanged(ByVal point As ED)
        Dim elementType As OH.MH = point.LB

        Dim obt As HD = FindDrawControl(point)
        obt.ApplyFX(elementType)
        point.WB(obt)
    End Sub

    Private Sub OnPointStateChanged(ByVal point As ED)
        Dim str As OH.NH = point.MB
        Dim id As HD = FindDrawControl(point)
        id.ApplyCPK(point.KB, str)
    End Sub


    ''' <summary>
    ''' The value is kept as written when it starts with one prefix (compared in lower case) or when
    ''' its second character matches the marker; otherwise the www folder is put in front. The
    ''' second-character check needs a value at least two characters long.
    ''' </summary>
    Private Function GetSliderPath(ByVal attributes As Xml.XmlAttributeCollection) As String
        Dim str As String


        str = attributes.GetNamedItem(EM.C(19883)).Value
        If str.ToLower.StartsWith(EM.C(12542)) Then
        Else

            If CStr(str.Chars(1)) = EM.C(8450) Then
            Else
                str = Me.GetWwwPath() + attributes.GetNamedItem(EM.C(19883)).Value
            End If

        End If

        Return str
    End Function

#Region "dimensions and rectangles"

    ''' <summary>
    ''' Takes a size from the node that follows an entry, only when that node has the expected
    ''' element name and names automationName. Height defaults to the width, so a node with only a
    ''' width of 200 gives 200 x 200; any other node gives 0 x 0.
    ''' </summary>
    Private Function GetDimensions(ByVal node As Xml.XmlNode, ByVal automationName As String) As Drawing.Size
        Dim Swd As Integer = 0
        Dim Sht As Integer = 0

        If node IsNot Nothing Then

            Dim str As String
            Dim XmlProperties As Xml.XmlAttributeCollection
            If node.Name = OH.WB Then
                XmlProperties = node.Attributes
                str = OH.FI(XmlProperties, OH.BC, "", False)

                'if the settime automation refers to the same module as the one in the setDrw automation then
                'we can use the dimensions from the settime automation
                If str = automationName Then
                    Swd = OH.DI(XmlProperties, EM.C(1645), 0)
                    Sht = OH.DI(XmlProperties, EM.C(1648), Swd)
                End If
            End If
        End If
        Dim r As Drawing.Size = New Drawing.Size(Swd, Sht)
        Return r

    End Function
    Private Sub UpdateSetTime(ByVal SetTimeNode As Xml.XmlNode)

    End Sub

    ''' <summary>
    ''' The red error label spans the panel's full width, is 30 high and sits at the top, so several
    ''' errors stack in the same place with the newest in front. The text is also passed to FG.A.HK.
    ''' </summary>
    Private Sub ShowError(ByVal str As String)
        Dim lb As Label = New Label()
        lb.Text = str
        lb.BackColor = Drawing.Color.Red
        lb.ForeColor = Drawing.Color.Yellow
        lb.TextAlign = ContentAlignment.MiddleLeft
        Dim r As Drawing.Rectangle = New Drawing.Rectangle(0, 0, Me.Width, 30)
        AddAutomationControl(lb, r, Nothing)
        FG.A.HK(str)
    End Sub
    ''' <summary>
    ''' Counts the siblings of node, under its parent, that match the XPath built from the format
    ''' string with the move-module kind filled in; ComputeDefaultRectangle divides the width by
    ''' this count.
    ''' </summary>
    Private Function CountMoveModuleNodes(ByVal node As Xml.XmlNode) As Integer

        Dim S1 As String
        S1 = OH.EB + EM.C(20207)
        Dim S2 As String = String.Format(S1, OH.BC, OH.SD)
        Dim XmlNodeList As Xml.XmlNodeList
        XmlNodeList = node.ParentNode.SelectNodes(S2)
        Return XmlNodeList.Count

    End Function
    ''' <summary>
    ''' Returns the position of the node among the matching siblings, and 0 when there are zero or
    ''' one of them. If the node itself is not among them, the loop ends with i one past the last
    ''' index.
    ''' </summary>
    Private Function IndexOfMoveModuleNode(ByVal MoveModuleTo As Xml.XmlNode) As Integer

        Dim S1, S2 As String
        S1 = OH.EB + EM.C(20207)
        S2 = String.Format(S1, OH.BC, OH.SD)

        Dim XmlNodeList As Xml.XmlNodeList
        XmlNodeList = MoveModuleTo.ParentNode.SelectNodes(S2)

        Dim ix As Integer
        Dim i As Integer

        ix = XmlNodeList.Count


        i = 0
        If ix = 1 Then
            i = 0
        Else
            If ix > 1 Then
                ix = ix - 1
                For i = 0 To ix
                    If XmlNodeList.Item(i) Is MoveModuleTo Then
                        Exit For
                    End If
                Next
            End If
        End If

        Return i


    End Function
    ''' <summary>
    ''' Splits the panel into equal columns in whole percent. Index 1 of 3 on a 600 x 400 panel
    ''' gives 100\3 = 33%, a left of 33*600\100 = 198, a width of 198 and the full height of 400.
    ''' </summary>
    Private Function ComputeDefaultRectangle(ByVal index As Integer, ByVal count As Integer) As Drawing.Rectangle

        Dim rectHeight As Integer

        Dim rectWidth As Integer = 100 \ Math.Max(count, 1)
        rectHeight = 100
        Dim rectLeft As Integer = (rectWidth * index)
        Dim rectTop As Integer = 0

        'finally compute the rectangle
        rectWidth = rectWidth * Me.Width \ 100

        rectHeight = Me.Height
        rectLeft = rectLeft * Me.Width \ 100
        rectTop = 0

        Dim r As Drawing.Rectangle = New Drawing.Rectangle(rectLeft, rectTop, rectWidth, rectHeight)

        Return r

    End Function
    ''' <summary>
    ''' Returns the outer rectangle for an entry before spacing is applied, in panel coordinates. It
    ''' comes from margin and size attributes given as percentages of the reference area; a cover
    ''' flag makes it fill that area, and with none of these the entry gets the default column
    ''' layout.
    ''' </summary>
    Private Function ComputeRectangle(ByVal node As Xml.XmlNode) As Drawing.Rectangle
        Dim Ddy, Ddx As Integer


        Dim XmlProperties As Xml.XmlAttributeCollection = node.Attributes
        Dim withModCov As Boolean
        Dim wit As Boolean
        Dim moudim As Boolean

        Dim areaHeight, rectHeight, areaWidth, rectWidth As Integer

        areaWidth = Me.Width
        areaHeight = Me.Height

        Dim Dlf As Integer = 0
        Dim Dup As Integer = 0

        ' When the entry names another control through OH.EE, the reference area becomes that
        ' control's GetMediaBounds rectangle. All percentages are then taken of its size, and its left and top
        ' are added at the end.
        If OH.CI(XmlProperties, OH.EE) Then
            Dim s As String = OH.FI(XmlProperties, OH.EE, "", False)
            If s.Length <> 0 Then
                Dim c As Control = MG.FindControl(s, Me.Parent)
                Dim sne As GD = DirectCast(c, GD)
                Dim r As Drawing.Rectangle = sne.GetMediaBounds

                areaWidth = r.Width
                areaHeight = r.Height
                Dlf = r.Left
                Dup = r.Top
            End If
        End If

        Dim ler, rer, tper, buer As Xml.XmlNode

        rer = XmlProperties.GetNamedItem(EM.C(20272))
        buer = XmlProperties.GetNamedItem(EM.C(20283))
        tper = XmlProperties.GetNamedItem(EM.C(20294))
        ler = XmlProperties.GetNamedItem(EM.C(20305))



        ' wit means both margin attributes are present. They are percentages, so 10 and 5 on a 600
        ' x 400 area give offsets of 60 and 20; the string values convert to Integer implicitly.
        wit = rer IsNot Nothing And buer IsNot Nothing
        If wit Then
            Ddx = rer.Value
            Ddx = Ddx * areaWidth \ 100


            Ddy = buer.Value
            Ddy = Ddy * areaHeight \ 100
        End If


        Dim wd, ht As String

        ' moudim means both size attributes are present. A value ending in the suffix from
        ' EM.C(6500) has its last two characters removed and is used unscaled; any other value is
        ' a percentage, so 50 on a width of 600 gives 300.
        moudim = tper IsNot Nothing And ler IsNot Nothing
        If moudim Then

            wd = tper.Value
            If wd.EndsWith(EM.C(6500)) Then
                wd = wd.Substring(0, wd.Length - 2)
                rectWidth = wd
            Else

                rectWidth = wd
                rectWidth = rectWidth * areaWidth \ 100

            End If

            ht = ler.Value
            If ht.EndsWith(EM.C(6500)) Then
                ht = ht.Substring(0, ht.Length - 2)
                rectHeight = ht
            Else

                rectHeight = ht
                rectHeight = rectHeight * areaHeight \ 100

            End If

        End If


        withModCov = OH.EI(XmlProperties, OH.DE, False)


        ' The cover flag overrides everything read above, so the result is the whole reference
        ' area with zero offsets.
        If withModCov Then
            Ddx = 0
            Ddy = 0
            rectWidth = areaWidth
            rectHeight = areaHeight
            wit = True
            moudim = True
        End If

        If wit And moudim Then
            Ddx = Ddx + Dlf
            Ddy = Ddy + Dup

            Dim r As Drawing.Rectangle = New Drawing.Rectangle(Ddx, Ddy, rectWidth, rectHeight)
            Return r
        Else

            ' Margins without a size inset the rectangle evenly on both sides: offsets of 60 and
            ' 20 on 600 x 400 give a width of 480 and a height of 360. Each margin must be under
            ' half the area, or an error label is shown and a fixed 150 x 150 box at (50, 50) is
            ' returned.
            If wit Then
                If Ddx >= 0 And Ddx < areaWidth \ 2 And Ddy >= 0 And Ddy < areaHeight \ 2 Then


                    rectWidth = areaWidth - 2 * Ddx
                    rectHeight = areaHeight - 2 * Ddy

                    Ddx = Ddx + Dlf
                    Ddy = Ddy + Dup

                    Dim r As Drawing.Rectangle = New Drawing.Rectangle(Ddx, Ddy, rectWidth, rectHeight)
                    Return r
                Else
                    Me.ShowError(EM.C(20316))
                    Dim r As Drawing.Rectangle = New Drawing.Rectangle(50, 50, 150, 150)
                    Return r
                End If
            Else

                ' A size without margins centers the rectangle: a width of 300 in an area 600 wide
                ' gives a left of (600-300)\2 = 150.
                If moudim Then
                    Ddx = (areaWidth - rectWidth) \ 2
                    Ddy = (areaHeight - rectHeight) \ 2
                    Ddx = Ddx + Dlf
                    Ddy = Ddy + Dup

                    Dim r As Drawing.Rectangle = New Drawing.Rectangle(Ddx, Ddy, rectWidth, rectHeight)
                    Return r
                Else
                    Dim r As Drawing.Rectangle = ComputeDefaultRectangle(IndexOfMoveModuleNode(node), Me.CountMoveModuleNodes(node))
                    Return r
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Reads one overall spacing value (default defaultSpacing). D and A fall back to it, while E
    ''' falls back to D and C falls back to A, so setting only D also sets E.
    ''' </summary>
    Private Function GetSpacing(ByVal XmlProperties As Xml.XmlAttributeCollection) As QG.PG
        Dim res As QG.PG

        Dim spacing As Integer = OH.DI(XmlProperties, EM.C(20363), Me.defaultSpacing)

        res.D = OH.DI(XmlProperties, EM.C(20384), spacing)
        res.A = OH.DI(XmlProperties, EM.C(20407), spacing)
        res.E = OH.DI(XmlProperties, EM.C(20430), res.D)
        res.C = OH.DI(XmlProperties, EM.C(20453), res.A)


        Return res

    End Function
    ''' <summary>
    ''' Moves the outer rectangle in by the spacing on each side. Spacing 5 all round turns (0, 0,
    ''' 600, 400) into (5, 5, 590, 390).
    ''' </summary>
    Private Function GetControlRectangle(ByVal node As Xml.XmlNode) As Drawing.Rectangle


        Dim XmlProperties As Xml.XmlAttributeCollection = node.Attributes


        Dim RZB As Drawing.Rectangle = ComputeRectangle(node)
        Dim spa As QG.PG = GetSpacing(XmlProperties)

        Dim r As Drawing.Rectangle
        r.X = RZB.X + spa.D
        r.Y = RZB.Y + spa.A
        r.Width = RZB.Width - (spa.D + spa.E)
        r.Height = RZB.Height - (spa.A + spa.C)

        Return r
    End Function

#End Region

    ''' <summary>
    ''' Walks the controls from last to first so that removing one does not shift the indexes still
    ''' to be visited. Each KE is unwired before it is disposed.
    ''' </summary>
    Public Sub CC()
        Dim Index As Integer
        For Index = Me.Controls.Count - 1 To 0 Step -1
            Dim ctrl As Control = Me.Controls.Item(Index)
            If TypeOf ctrl Is KE Then
                Dim slide As KE = DirectCast(ctrl, KE)
                RemoveHandler slide.SlideShowEvent, AddressOf Me.OnSlideChanged
                Me.Controls.Remove(ctrl)
                ctrl.Dispose()
                ctrl = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' The KE is added hidden and wired to OnSlideChanged, and CC removes it again.
    ''' </summary>
    Public Sub DC(ByVal Name As String, ByVal Items As String())
        Dim slide As New KE
        slide.LoadSlideShow(Name, Items)
        Me.Controls.Add(slide)

        AddHandler slide.SlideShowEvent, AddressOf OnSlideChanged
        slide.Visible = False
        slide.OnSlideShowEvent()
    End Sub
    Private Sub OnSlideChanged(ByVal Sender As KE, ByVal Args As KE.SlideShowEventEnum)
        NE.QB(Sender, Args)
    End Sub


    ''' <summary>
    ''' Passes moduleId to FG.A.JH. IH is set to False, then to True once for each HD present, and
    ''' GD and HD controls whose flag is set report -1 through NE.QB with the parent control.
    ''' </summary>
    Public Sub FC()
        Dim Ctrl As Control
        Dim im As FG = FG.A
        im.JH(moduleId)
        im.IH(False)

        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is GD Then
                Dim Setttext As GD = DirectCast(Ctrl, GD)
                If Setttext.HasAssocScripts Then
                    NE.QB(Setttext.GetAssocScripts, -1, Me.Parent)
                End If


            ElseIf TypeOf Ctrl Is HD Then

                Dim sdrw As HD = DirectCast(Ctrl, HD)
                im.IH(True)
                If sdrw.HasRelatedLinks Then
                    NE.QB(sdrw.GetRelatedLinksHandler, -1, Me.Parent)
                End If
            ElseIf TypeOf Ctrl Is JD Or _
                TypeOf Ctrl Is KD Or _
                TypeOf Ctrl Is AD Or _
                TypeOf Ctrl Is AxSHDocVw.AxWebBrowser Or _
                TypeOf Ctrl Is System.Windows.Forms.Label Then

            ElseIf TypeOf Ctrl Is ED Then

                Dim point As ED = DirectCast(Ctrl, ED)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the XmlNode held by a GD, HD or JD control, and Nothing for any other control.
    ''' </summary>
    Public Shared Function GC(ByVal Ctrl As Control) As Xml.XmlNode
        Dim XmlN As Xml.XmlNode = Nothing

        If TypeOf Ctrl Is GD Then
            Dim AxComNode As GD = DirectCast(Ctrl, GD)
            XmlN = AxComNode.GetNodeMedia
        ElseIf TypeOf Ctrl Is HD Then
            Dim sdrw As HD = DirectCast(Ctrl, HD)
            XmlN = sdrw.GetNode
        ElseIf TypeOf Ctrl Is JD Then
            Dim textControl As JD = DirectCast(Ctrl, JD)
            XmlN = textControl.objNode
        End If

        Return XmlN
    End Function


    ''' <summary>
    ''' Writes Value into the node that GC returns, through OH.PJ.
    ''' </summary>
    Public Shared Sub HC(ByVal Ctrl As Control, ByVal Value As String)
        Dim XmlN As Xml.XmlNode = GC(Ctrl)

        OH.PJ(XmlN, Value)
    End Sub

    ''' <summary>
    ''' Passes the alignment to GD, HD and JD controls; other controls are left as they are.
    ''' </summary>
    Public Shared Sub IC(ByVal Ctrl As Control, ByVal Alignment As System.Drawing.ContentAlignment)
        If TypeOf Ctrl Is GD Then
            Dim AxComNode As GD = DirectCast(Ctrl, GD)
            AxComNode.SetContentAlignment(Alignment)
        ElseIf TypeOf Ctrl Is HD Then
            Dim sdrw As HD = DirectCast(Ctrl, HD)
            sdrw.SetAlignment(Alignment)
        ElseIf TypeOf Ctrl Is JD Then
            Dim textControl As JD = DirectCast(Ctrl, JD)
            textControl.PositionMediaItemWithinBox(Alignment)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the bounds of every control that keeps its entry node, for example after the
    ''' panel is resized. Controls without a node keep their bounds.
    ''' </summary>
    Public Sub JC()

        Dim Ctrl As Control
        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is GD Then
                Dim rsmTxt As GD = DirectCast(Ctrl, GD)
                Dim n As Xml.XmlNode

                n = rsmTxt.GetNodeMedia
                Dim r As Drawing.Rectangle = Me.GetControlRectangle(n)
                rsmTxt.SetBounds(r.X, r.Y, r.Width, r.Height)

            ElseIf TypeOf Ctrl Is HD Then
                Dim sdrw As HD = DirectCast(Ctrl, HD)
                Dim n As Xml.XmlNode

                n = sdrw.GetNode
                Dim r As Drawing.Rectangle = Me.GetControlRectangle(n)
                sdrw.SetBounds(r.X, r.Y, r.Width, r.Height)

            ElseIf TypeOf Ctrl Is JD Then
                Dim textControl As JD = DirectCast(Ctrl, JD)
                Dim n As Xml.XmlNode

                n = textControl.objNode
                Dim r As Drawing.Rectangle = Me.GetControlRectangle(n)
                textControl.SetBounds(r.X, r.Y, r.Width, r.Height)
            ElseIf TypeOf Ctrl Is KD Then
                Dim Sldr As KD = DirectCast(Ctrl, KD)
                'nothing
            ElseIf TypeOf Ctrl Is AD Then
                Dim cali As AD = DirectCast(Ctrl, AD)
                Dim n As Xml.XmlNode
                n = cali.GetHelp
                Dim r As Drawing.Rectangle = Me.GetControlRectangle(n)
                cali.SetBounds(r.X, r.Y, r.Width, r.Height)
            ElseIf TypeOf Ctrl Is AxSHDocVw.AxWebBrowser Then
                Dim WebBrowser1 As AxSHDocVw.AxWebBrowser = DirectCast(Ctrl, AxSHDocVw.AxWebBrowser)
                'nothing
            ElseIf TypeOf Ctrl Is System.Windows.Forms.Label Then
                Dim lb As Label = DirectCast(Ctrl, Label)
                'nothing
            ElseIf TypeOf Ctrl Is ED Then
                Dim point As ED = DirectCast(Ctrl, ED)
                Dim n As Xml.XmlNode
                n = point.IB
                Dim r As Drawing.Rectangle = Me.GetControlRectangle(n)
                point.SetBounds(r.X, r.Y, r.Width, r.Height)

            ElseIf TypeOf Ctrl Is KE Then
                Dim slide As KE = DirectCast(Ctrl, KE)
                'nothing
            End If
        Next

        ' The second pass places HD controls whose node names a reference control again, so that
        ' any rectangle they take from another control is read after the first pass has moved
        ' every control.
        For Each Ctrl In Me.Controls

            If TypeOf Ctrl Is HD Then
                Dim sedit As HD = DirectCast(Ctrl, HD)
                Dim n As Xml.XmlNode

                n = sedit.GetNode
                If OH.CI(n.Attributes, OH.EE) Then
                    Dim r As Drawing.Rectangle = Me.GetControlRectangle(n)
                    sedit.SetBounds(r.X, r.Y, r.Width, r.Height)

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes and disposes every child control, unwiring event handlers first. CC runs first for
    ''' the KE controls, the lists are cleared so DB can fill them again, and the loop runs
    ''' backwards so removals do not skip controls.
    ''' </summary>
    Public Sub KC()
        Me.CC()
        firstAutomations = Nothing
        secondAutomations = Nothing
        isLoaded = False
        Dim Ctrl As Control
        Dim Index As Integer

        For Index = Me.Controls.Count - 1 To 0 Step -1
            Ctrl = Me.Controls.Item(Index)

            If TypeOf Ctrl Is GD Then
                Dim rsmTxt As GD = DirectCast(Ctrl, GD)
                If rsmTxt.HasEmbeddedScripts Then
                    RemoveHandler rsmTxt.OnScriptableMessage, AddressOf OnPlayerChanged
                End If
                Me.Controls.Remove(Ctrl)
                Ctrl.Dispose()
                Ctrl = Nothing
            ElseIf TypeOf Ctrl Is HD Or _
                TypeOf Ctrl Is JD Or _
                TypeOf Ctrl Is KD Or _
                TypeOf Ctrl Is AD Or _
                TypeOf Ctrl Is AxSHDocVw.AxWebBrowser Or _
                TypeOf Ctrl Is System.Windows.Forms.Label Then

                Me.Controls.Remove(Ctrl)
                Ctrl.Dispose()
                Ctrl = Nothing
            ElseIf TypeOf Ctrl Is ED Then

                Dim point As ED = DirectCast(Ctrl, ED)
                RemoveHandler point.QB, AddressOf Me.OnPointChecked
                RemoveHandler point.OB, AddressOf Me.OnPointTypeChanged
                RemoveHandler point.PB, AddressOf Me.OnPointStateChanged
                Me.Controls.Remove(Ctrl)
                Ctrl.Dispose()
                Ctrl = Nothing
            ElseIf TypeOf Ctrl Is KE Then
                Dim slide As KE = DirectCast(Ctrl, KE)
                RemoveHandler slide.SlideShowEvent, AddressOf OnSlideChanged
                Me.Controls.Remove(Ctrl)
                Ctrl.Dispose()
                Ctrl = Nothing
            Else
                Me.Controls.Remove(Ctrl)
                Ctrl.Dispose()
                Ctrl = Nothing
            End If
        Next
    End Sub

End Class
