Option Strict Off
Option Explicit On 

Imports System.Drawing
Imports System.Xml


' CMcTemplateEditDlg Dialogfeld

Public Class TE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because every other method reads or writes the controls
    ''' it creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Raised only after btnXmlLoadFromFile_Click gets a document back from OH.IJ; handlers receive
    ''' this dialog, so they can call AE for the current node.
    ''' </summary>
    Public Event ZD As h
    ''' <summary>
    ''' The node on display; DE sets it, and AE and the save and load handlers read it. It stays
    ''' Nothing until DE is called with a non-null argument.
    ''' </summary>
    Private myNode As XmlNode
    ''' <summary>
    ''' Returns the node from the most recent DE call that had a non-null argument. A DE call with
    ''' Nothing disables the controls but leaves this value as it was.
    ''' </summary>
    Public Function AE() As XmlNode
        Return myNode
    End Function


    Private Sub myBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myBtnClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Entry point for showing an element. It resets the controls, turns A.VB() into a node through
    ''' OH.XI, and shows the id, file name and comments. Title, target and panels are then shown
    ''' only for the three node names tested below, and only OH.FB makes them editable. For any
    ''' other name those controls keep their old contents, disabled.
    ''' </summary>
    Public Sub DE(ByVal A As DC)

        Me.ResetControls()

        ' With Nothing, every edit area stays disabled and myNode keeps the previous node.
        If A Is Nothing Then
            Exit Sub
        End If

        Me.myNode = OH.XI(A.VB())

        Me.ShowBaseInfo(Me.myNode)

        Me.ShowEventInfo(Me.myNode)

        ' OH.I and OH.Y nodes show title, target and panels read-only; OH.FB below is the only
        ' editable case.
        If Me.myNode.Name = OH.I Then

            Me.ShowTitle(Me.myNode, False)
            Me.ShowTarget(Me.myNode, False)
            Me.ShowPanels(Me.myNode, False)

        ElseIf Me.myNode.Name = OH.Y Then

            Me.ShowTitle(Me.myNode, False)
            Me.ShowTarget(Me.myNode, False)
            Me.ShowPanels(Me.myNode, False)

        ElseIf Me.myNode.Name = OH.FB Then

            Me.ShowTitle(Me.myNode, True)
            Me.ShowTarget(Me.myNode, True)
            Me.ShowPanels(Me.myNode, True)
        End If
    End Sub


#Region " Basis-Informationen zum ausgewählten Element anzeigen - Titel usw..."


    ''' <summary>
    ''' Only disables the edit groups and does not clear their contents, so stale values stay
    ''' visible until the Show methods overwrite them. The comments editor is not touched here;
    ''' ShowEventInfo sets its state.
    ''' </summary>
    Private Sub ResetControls()

        myCtrlEditTitle.Enabled = False
        myCtrlEditText.Enabled = False

        myCtrlPanelsInfo.Enabled = False

        myCtrlMediaInfo.Enabled = False

        myCtrlButtonsInfo.Enabled = False

        myCtrlXmlInfo.Enabled = False


    End Sub


    Private Sub ShowBaseInfo(ByVal node As XmlNode)

        Dim x As String
        Dim y As String

        x = node.Name
        y = OH.HI(Me.myNode)

        ' For example, a node named x whose OH.HI value is f.xml shows "x --> f.xml".
        Me.myCtrlId.Text = x + " --> " + y

        ' Only a non-empty file name re-enables the save and load group, which ResetControls
        ' disabled; otherwise the group stays disabled and shows "none".
        If y.Length > 0 Then
            myCtrlXmlInfo.Enabled = True
            Me.myCtrlXmlFileName.Text = y + vbNewLine
        Else
            Me.myCtrlXmlFileName.Text = "none"
        End If

    End Sub

#End Region


#Region " Melden über Ereignis..."

    ''' <summary>
    ''' OH.ZI joins all nodes matching OH.BB into one string for the editor, which is enabled only
    ''' when at least one such node exists.
    ''' </summary>
    Private Sub ShowEventInfo(ByVal node As XmlNode)

        Dim comments As XmlNodeList = node.SelectNodes(OH.BB)

        Dim x As String = OH.ZI(comments, "", False)
        Dim y As Boolean = comments.Count > 0


        myCtrlEditComments.StrComments = x

        myCtrlEditComments.Enabled = y

    End Sub

#End Region


#Region " Hypertextmarke oder Titel anzeigen..."


    ''' <summary>
    ''' The branches test myNode, while the text is read from node; DE passes the same node for
    ''' both. Any name other than the three known ones gets the fixed message.
    ''' </summary>
    Private Sub ShowTitle(ByVal node As XmlNode, ByVal enabled As Boolean)

        Dim x As String

        If Me.myNode.Name = OH.I Then

            x = Me.myNode.Name

        ElseIf Me.myNode.Name = OH.Y Then

            x = OH.AI(node)

        ElseIf Me.myNode.Name = OH.FB Then

            x = OH.AI(node)

        Else
            x = "Unable to determine the Name of the control."

        End If

        myCtrlEditTitle.Title = x

        myCtrlEditTitle.Enabled = enabled

    End Sub

#End Region


#Region " Ziel für Hypertextmarke anzeigen..."


    ''' <summary>
    ''' Only an OH.FB node gets a real target, read with OH.BI; OH.I and OH.Y nodes just show their
    ''' own name.
    ''' </summary>
    Private Sub ShowTarget(ByVal node As XmlNode, ByVal enabled As Boolean)

        Dim x As String

        If Me.myNode.Name = OH.I Then

            x = Me.myNode.Name

        ElseIf Me.myNode.Name = OH.Y Then

            x = Me.myNode.Name

        ElseIf Me.myNode.Name = OH.FB Then


            x = OH.BI(node)

        Else
            x = "Unable to determine the Name of the control."

        End If

        myCtrlEditText.CommentOfTextNode = x

        myCtrlEditText.Enabled = enabled


    End Sub

#End Region


#Region " Panels anzeigen..."


    ''' <summary>
    ''' Both media combos are reset first, so lists from a previously shown element never remain.
    ''' For OH.FB, the panel list is kept in Tag so that a combo index maps directly to a node.
    ''' </summary>
    Private Sub ShowPanels(ByVal node As XmlNode, ByVal enabled As Boolean)

        ClearComboBox(mcCtrlButtonsInPanel)

        ClearComboBox(mcCtrlMediaInPanel)


        If Me.myNode.Name = OH.I Then

            ClearComboBox(myCtrlPanels)


        ElseIf Me.myNode.Name = OH.Y Then

            ClearComboBox(myCtrlPanels)


        ElseIf Me.myNode.Name = OH.FB Then

            ' Items.Clear is used instead of ClearComboBox, so that no placeholder entry sits
            ' ahead of the panel entries and shifts the indexes.
            myCtrlPanels.Items.Clear()

            Dim panels As XmlNodeList = node.SelectNodes(OH.DB)

            If panels.Count > 0 Then

                myCtrlPanels.Tag = panels

                Dim x As Integer = 0
                Dim y As String = panels.Count.ToString

                Dim position As String
                Dim id As String

                Dim panel As XmlNode

                myCtrlPanels.BeginUpdate()

                For Each panel In panels

                    x += 1

                    ' For example, the second of three panels with id 7 is listed as "(2 from 3)
                    ' ID=7"; a missing id shows as "?".
                    position = x.ToString + " from " + y

                    id = OH.FI(panel.Attributes, OH.OE, "?", False)

                    myCtrlPanels.Items.Add("(" + position + ") ID=" + id)

                Next

                myCtrlPanels.EndUpdate()


            Else

                myCtrlPanels.Tag = Nothing

                myCtrlPanels.Items.Add("There are no panels")


            End If

            ' Items.Clear left the index at -1, so this raises SelectedIndexChanged, which loads
            ' the first panel's media. With no panels, Tag is Nothing and the handler does
            ' nothing.
            myCtrlPanels.SelectedIndex = 0

        End If


        myCtrlPanelsInfo.Enabled = enabled

    End Sub

#End Region


#Region " Remove all entries from a Combo Box..."


    ''' <summary>
    ''' Leaves a single placeholder selected with Tag set to Nothing. Selecting it raises
    ''' SelectedIndexChanged, but the handlers skip any combo that has no Tag.
    ''' </summary>
    Private Sub ClearComboBox(ByRef combo As ComboBox)

        combo.Items.Clear()
        combo.Tag = Nothing

        combo.Items.Add("No Media available")

        combo.SelectedIndex = 0

    End Sub

#End Region


#Region " Medien anzeigen..."


    ''' <summary>
    ''' Here node is a panel. Nodes matching OH.VB go to the buttons combo and nodes matching OH.EB
    ''' go to the media combo. Each list is stored in its combo's Tag, and selecting index 0 makes
    ''' the matching handler show the first entry. Nothing happens for OH.I or OH.Y elements.
    ''' </summary>
    Private Sub ShowMedia(ByVal node As XmlNode)


        If Me.myNode.Name = OH.I Then

        ElseIf Me.myNode.Name = OH.Y Then


        ElseIf Me.myNode.Name = OH.FB Then

            mcCtrlButtonsInPanel.Items.Clear()

            Dim items As XmlNodeList
            Dim hasItems As Boolean


            items = node.SelectNodes(OH.VB)

            hasItems = items.Count > 0

            If hasItems Then

                mcCtrlButtonsInPanel.Tag = items

                FillButtonsList(items)

            Else
                mcCtrlButtonsInPanel.Tag = Nothing
                mcCtrlButtonsInPanel.Items.Add("No Media available")

            End If

            ' An empty list leaves its placeholder visible but disables both the combo and its
            ' group.
            mcCtrlButtonsInPanel.Enabled = hasItems

            myCtrlButtonsInfo.Enabled = hasItems

            mcCtrlButtonsInPanel.SelectedIndex = 0


            mcCtrlMediaInPanel.Items.Clear()

            items = node.SelectNodes(OH.EB)

            hasItems = items.Count > 0

            If hasItems Then

                mcCtrlMediaInPanel.Tag = items

                FillMediaList(items)

            Else
                mcCtrlMediaInPanel.Tag = Nothing
                mcCtrlMediaInPanel.Items.Add("No Media available")

            End If

            mcCtrlMediaInPanel.Enabled = hasItems

            myCtrlMediaInfo.Enabled = hasItems

            mcCtrlMediaInPanel.SelectedIndex = 0

        End If

    End Sub


    ''' <summary>
    ''' Entries are added in the same order as the Tag list, so the selected index picks the
    ''' matching node; the label comes from attribute OH.BC, or "?" when it is missing.
    ''' </summary>
    Private Sub FillMediaList(ByVal items As XmlNodeList)

        Dim counter As Integer = 0
        Dim total As String
        Dim position As String
        Dim mediaType As String

        Dim item As XmlNode

        total = items.Count.ToString

        mcCtrlMediaInPanel.BeginUpdate()

        For Each item In items
            counter += 1
            position = counter.ToString + " from " + total
            mediaType = OH.FI(item.Attributes, OH.BC, "?", False)
            mcCtrlMediaInPanel.Items.Add("(" + position + ") ID=" + mediaType)
        Next

        mcCtrlMediaInPanel.EndUpdate()

    End Sub


    ''' <summary>
    ''' Works like FillMediaList, but fills the buttons combo; both lists label entries from the
    ''' same attribute, OH.BC.
    ''' </summary>
    Private Sub FillButtonsList(ByVal items As XmlNodeList)

        Dim counter As Integer = 0
        Dim total As String
        Dim position As String
        Dim mediaType As String

        Dim item As XmlNode

        total = items.Count.ToString

        mcCtrlButtonsInPanel.BeginUpdate()

        For Each item In items
            counter += 1
            position = counter.ToString + " from " + total
            mediaType = OH.FI(item.Attributes, OH.BC, "?", False)
            mcCtrlButtonsInPanel.Items.Add("(" + position + ") ID=" + mediaType)
        Next

        mcCtrlButtonsInPanel.EndUpdate()

    End Sub

#End Region


#Region " Disable all pages in tabctrl"


    ''' <summary>
    ''' Lets ShowMediaType disable every page, so that EnablePage then re-enables only the one for
    ''' the current medium type.
    ''' </summary>
    Private Sub DisableAllPages(ByRef tabs As TabControl)

        Dim page As TabPage

        For Each page In tabs.TabPages
            page.Enabled = False
        Next

    End Sub

#End Region


#Region " Enable a single page in tabctrl"


    ''' <summary>
    ''' The page must sit directly in a TabControl; Option Strict Off allows the implicit cast from
    ''' Parent. The page is enabled and then also selected.
    ''' </summary>
    Private Sub EnablePage(ByRef page As TabPage)

        Dim tabs As TabControl = page.Parent

        page.Enabled = True

        tabs.SelectedIndex = tabs.TabPages.IndexOf(page)

    End Sub

#End Region


#Region " Medientyp"


    ''' <summary>
    ''' The file comes from attribute OH.TD, with an empty string if it is missing; the position
    ''' control reads the node itself through FD.
    ''' </summary>
    Private Sub ShowPicMedia(ByVal node As XmlNode)

        Dim attributes As XmlAttributeCollection

        Dim x As String

        attributes = node.Attributes

        x = OH.FI(attributes, OH.TD, "", False)

        myCtrlTabM_Pic_File.StrFileName = x

        myCtrlTabM_Pic_Pos.FD(node)

    End Sub

    Private Sub ShowMolMedia(ByVal node As XmlNode)

        Dim attributes As XmlAttributeCollection

        Dim x As String

        attributes = node.Attributes

        x = OH.FI(attributes, OH.TD, "", False)

        myCtrlTabM_Mol_File.StrFileName = x

        myCtrlTabM_Mol_Pos.FD(node)

    End Sub


    ''' <summary>
    ''' Besides file and position, attribute OH.YD, which defaults to False when missing, sets the
    ''' Loop check box.
    ''' </summary>
    Private Sub ShowFlashMedia(ByVal node As XmlNode)

        Dim attributes As XmlAttributeCollection

        Dim x As String
        Dim y As Boolean

        attributes = node.Attributes

        x = OH.FI(attributes, OH.TD, "", False)

        myCtrlTabM_Flash_File.StrFileName = x

        myCtrlTabM_Flash_Pos.FD(node)


        y = OH.EI(attributes, OH.YD, False)

        If y Then
            myCtrlTabM_Flash_Loop.CheckState = CheckState.Checked
        Else
            myCtrlTabM_Flash_Loop.CheckState = CheckState.Unchecked
        End If

    End Sub


    ''' <summary>
    ''' The type read by OH.II selects exactly one enabled page. Only the picture, Flash and
    ''' molecule pages get their fields filled; the 2D/3D and browser pages are only enabled and
    ''' selected. An unmatched type, including the movie page, which has no case, leaves every page
    ''' disabled.
    ''' </summary>
    Private Sub ShowMediaType(ByVal node As XmlNode)


        DisableAllPages(myCtrlTabMedium)

        Dim mediaType As String

        Dim x As XmlAttributeCollection

        x = node.Attributes

        mediaType = OH.II(x)

        Select Case mediaType
            Case OH.MD
                EnablePage(myCtrlTabM_Pic)

                ShowPicMedia(node)

            Case OH.ND
                EnablePage(myCtrlTabM_Flash)

                ShowFlashMedia(node)

            Case OH.OD
                EnablePage(myCtrlTabM_Mol)

                ShowMolMedia(node)

            Case OH.PD
                EnablePage(myCtrlTabM_2D3D)

            Case OH.RD
                EnablePage(myCtrlTabM_Browser)

        End Select

    End Sub

#End Region


#Region " Select media type with two comboboxes"


    Private Sub SelectMediaType(ByVal node As XmlNode)


    End Sub

#End Region


#Region " selection changed events ..."


    ''' <summary>
    ''' An index of -1 occurs after Items.Clear; in that case both media combos fall back to
    ''' placeholders. Otherwise the index is looked up in the Tag list, which relies on the items
    ''' matching that list one to one.
    ''' </summary>
    Private Sub myCtrlPanels_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlPanels.SelectedIndexChanged

        Dim x As ComboBox = sender

        If x.SelectedIndex = -1 Then

            ClearComboBox(mcCtrlButtonsInPanel)

            ClearComboBox(mcCtrlMediaInPanel)

        Else

            If Not (myCtrlPanels.Tag Is Nothing) Then

                Dim panels As XmlNodeList = myCtrlPanels.Tag

                Dim panel As XmlNode = panels.Item(x.SelectedIndex)

                ShowMedia(panel)

            End If

        End If

    End Sub


    ''' <summary>
    ''' Looks up the selected medium node in the Tag list and shows its type page and fields.
    ''' </summary>
    Private Sub mcCtrlMediaInPanel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcCtrlMediaInPanel.SelectedIndexChanged

        Dim x As ComboBox = sender

        If Not (x.SelectedIndex = -1) Then

            If Not (x.Tag Is Nothing) Then

                Dim items As XmlNodeList


                items = x.Tag

                Dim item As XmlNode

                item = items.Item(x.SelectedIndex)

                ShowMediaType(item)

            End If

        End If

    End Sub


    ''' <summary>
    ''' Looks up the selected button node in the Tag list and passes it to SelectMediaType.
    ''' </summary>
    Private Sub mcCtrlButtonsInPanel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcCtrlButtonsInPanel.SelectedIndexChanged

        Dim x As ComboBox = sender

        If Not (x.SelectedIndex = -1) Then

            If Not (x.Tag Is Nothing) Then

                Dim items As XmlNodeList

                items = x.Tag

                Dim item As XmlNode

                item = items.Item(x.SelectedIndex)

                SelectMediaType(item)

            End If

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Hands the current node to OH.HJ. The button can only be clicked when ShowBaseInfo found a
    ''' file name.
    ''' </summary>
    Private Sub btnXmlSaveToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnXmlSaveToFile.Click
        OH.HJ(Me.myNode)
    End Sub


    Private Sub btnXmlLoadFromFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnXmlLoadFromFile.Click

        Dim x As XmlDocument

        x = OH.IJ(Me.myNode)


        ' Nothing from OH.IJ means nothing was loaded, so no event is raised. The dialog never
        ' refreshes its own controls; reacting to a load is left to ZD listeners.
        If x Is Nothing Then
            Return
        End If


        RaiseEvent ZD(Me)

    End Sub

    ''' <summary>
    ''' Signature for ZD; the only argument is the dialog that raised it.
    ''' </summary>
    Public Delegate Sub h(ByVal Sender As TE)
End Class
