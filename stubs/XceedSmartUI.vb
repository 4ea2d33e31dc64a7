' Stand-in for the Xceed SmartUI menu bar (Xceed.SmartUI and Xceed.SmartUI.Controls.MenuBar):
' only the members the program's menu bar YB uses. The bar is a Control that hosts a Windows Forms
' MenuStrip; every SmartItem wraps a ToolStripMenuItem (a separator wraps a ToolStripSeparator), so
' drop-downs open, items click and check items toggle through Windows Forms itself.

Namespace Xceed.SmartUI

    Public Delegate Sub SmartItemClickEventHandler(ByVal sender As Object, ByVal e As SmartItemClickEventArgs)

    ''' <summary>
    ''' Event data of a SmartItem click (the clicked item is the sender).
    ''' </summary>
    Public Class SmartItemClickEventArgs
        Inherits System.EventArgs
    End Class

    ''' <summary>
    ''' An entry of the menu tree. It owns the Windows Forms item that shows it and the collection of
    ''' its child items, which are shown in that item's drop-down.
    ''' </summary>
    Public Class SmartItem
        Implements System.IDisposable

        Private ReadOnly m_ToolItem As ToolStripItem
        Private ReadOnly m_Items As SmartItemCollection

        Public Event Click As SmartItemClickEventHandler

        Protected Sub New(ByVal toolItem As ToolStripItem)
            m_ToolItem = toolItem
            m_Items = New SmartItemCollection(Me)
            AddHandler m_ToolItem.Click, AddressOf ToolItem_Click
        End Sub

        ''' <summary>
        ''' The Windows Forms item that shows this entry.
        ''' </summary>
        Friend ReadOnly Property ToolItem As ToolStripItem
            Get
                Return m_ToolItem
            End Get
        End Property

        ''' <summary>
        ''' Child items; they appear in the drop-down of this entry.
        ''' </summary>
        Public ReadOnly Property Items As SmartItemCollection
            Get
                Return m_Items
            End Get
        End Property

        Public Property Text As String
            Get
                Return m_ToolItem.Text
            End Get
            Set(ByVal value As String)
                m_ToolItem.Text = value
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return m_ToolItem.Tag
            End Get
            Set(ByVal value As Object)
                m_ToolItem.Tag = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_ToolItem.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_ToolItem.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' Index into the bar's ItemsImageList; the image is looked up when the item is shown.
        ''' </summary>
        Public Property ImageIndex As Integer
            Get
                Return m_ToolItem.ImageIndex
            End Get
            Set(ByVal value As Integer)
                m_ToolItem.ImageIndex = value
            End Set
        End Property

        Public Sub Hide()
            m_ToolItem.Visible = False
        End Sub

        ''' <summary>
        ''' Called when the Windows Forms item is clicked, before the Click event is raised.
        ''' </summary>
        Protected Overridable Sub OnClicking()
        End Sub

        Private Sub ToolItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.OnClicking()
            RaiseEvent Click(Me, New SmartItemClickEventArgs())
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            RemoveHandler m_ToolItem.Click, AddressOf ToolItem_Click
            m_ToolItem.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' The ordered child items of a SmartItem or of the bar. Each change is mirrored into the
    ''' Windows Forms item list that shows them.
    ''' </summary>
    Public Class SmartItemCollection
        Implements System.Collections.IEnumerable

        Private ReadOnly m_List As New List(Of SmartItem)
        Private ReadOnly m_OwnerItem As SmartItem
        Private m_Target As ToolStripItemCollection

        Friend Sub New(ByVal owner As SmartItem)
            m_OwnerItem = owner
        End Sub

        Friend Sub New(ByVal target As ToolStripItemCollection)
            m_Target = target
        End Sub

        ''' <summary>
        ''' The Windows Forms list the items go into: the bar's strip, or the owner's drop-down.
        ''' </summary>
        Private ReadOnly Property Target As ToolStripItemCollection
            Get
                If m_Target Is Nothing Then
                    Dim dropDownItem As ToolStripDropDownItem = TryCast(m_OwnerItem.ToolItem, ToolStripDropDownItem)
                    m_Target = dropDownItem.DropDownItems
                End If
                Return m_Target
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As SmartItem
            Get
                Return m_List(index)
            End Get
        End Property

        Public Function Add(ByVal item As SmartItem) As Integer
            m_List.Add(item)
            Me.Target.Add(item.ToolItem)
            Return m_List.Count - 1
        End Function

        Public Sub AddRange(ByVal items As SmartItem())
            For Each item As SmartItem In items
                Me.Add(item)
            Next
        End Sub

        Public Sub Insert(ByVal index As Integer, ByVal item As SmartItem)
            m_List.Insert(index, item)
            Me.Target.Insert(index, item.ToolItem)
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace Xceed.SmartUI.Controls.MenuBar

    ''' <summary>
    ''' The menu bar: a Control holding a MenuStrip that shows the main menu items.
    ''' </summary>
    Public Class SmartMenuBar
        Inherits System.Windows.Forms.Control

        Private ReadOnly m_Strip As MenuStrip
        Private ReadOnly m_Items As Xceed.SmartUI.SmartItemCollection

        Public Sub New()
            MyBase.New()
            m_Strip = New MenuStrip()
            m_Strip.Dock = DockStyle.Fill
            m_Strip.GripStyle = ToolStripGripStyle.Hidden
            Me.Controls.Add(m_Strip)
            m_Items = New Xceed.SmartUI.SmartItemCollection(m_Strip.Items)
        End Sub

        ''' <summary>
        ''' A new bar has the size of a Windows Forms menu strip.
        ''' </summary>
        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(200, 24)
            End Get
        End Property

        ''' <summary>
        ''' The main menu items shown on the bar.
        ''' </summary>
        Public ReadOnly Property Items As Xceed.SmartUI.SmartItemCollection
            Get
                Return m_Items
            End Get
        End Property

        ''' <summary>
        ''' Images that the items refer to through ImageIndex.
        ''' </summary>
        Public Property ItemsImageList As ImageList
            Get
                Return m_Strip.ImageList
            End Get
            Set(ByVal value As ImageList)
                m_Strip.ImageList = value
            End Set
        End Property

        Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
            MyBase.OnBackColorChanged(e)
            m_Strip.BackColor = Me.BackColor
        End Sub

        Protected Overrides Sub OnForeColorChanged(ByVal e As System.EventArgs)
            MyBase.OnForeColorChanged(e)
            m_Strip.ForeColor = Me.ForeColor
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
            MyBase.OnFontChanged(e)
            m_Strip.Font = Me.Font
        End Sub
    End Class

    ''' <summary>
    ''' A clickable menu entry.
    ''' </summary>
    Public Class MenuItem
        Inherits Xceed.SmartUI.SmartItem

        Public Sub New()
            Me.New(New ToolStripMenuItem())
        End Sub

        Public Sub New(ByVal text As String)
            Me.New(New ToolStripMenuItem(text))
        End Sub

        Protected Sub New(ByVal toolItem As ToolStripItem)
            MyBase.New(toolItem)
            Dim menuItem As ToolStripDropDownItem = TryCast(toolItem, ToolStripDropDownItem)
            If menuItem IsNot Nothing Then
                AddHandler menuItem.DropDownOpening, AddressOf ToolItem_DropDownOpening
            End If
        End Sub

        ''' <summary>
        ''' The drop-down shows the images of the bar's ItemsImageList.
        ''' </summary>
        Private Sub ToolItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim menuItem As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)
            Dim owner As ToolStrip = menuItem.Owner
            While owner IsNot Nothing AndAlso owner.ImageList Is Nothing AndAlso TypeOf owner Is ToolStripDropDown
                Dim ownerItem As ToolStripItem = CType(owner, ToolStripDropDown).OwnerItem
                If ownerItem Is Nothing Then Exit While
                owner = ownerItem.Owner
            End While
            If owner IsNot Nothing Then
                menuItem.DropDown.ImageList = owner.ImageList
            End If
            Me.OnOpeningDropDown(e)
        End Sub

        Protected Overridable Sub OnOpeningDropDown(ByVal e As System.EventArgs)
        End Sub
    End Class

    ''' <summary>
    ''' An entry on the bar itself; OpeningDropDown is raised each time its drop-down opens.
    ''' </summary>
    Public Class MainMenuItem
        Inherits MenuItem

        Public Event OpeningDropDown As System.EventHandler

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Protected Overrides Sub OnOpeningDropDown(ByVal e As System.EventArgs)
            RaiseEvent OpeningDropDown(Me, e)
        End Sub
    End Class

    ''' <summary>
    ''' An entry that opens a sub-menu of its items.
    ''' </summary>
    Public Class PopupMenuItem
        Inherits MenuItem

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub
    End Class

    ''' <summary>
    ''' An entry with a check mark; a click toggles Checked before the Click event is raised.
    ''' </summary>
    Public Class CheckMenuItem
        Inherits MenuItem

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Public Property Checked As Boolean
            Get
                Return CType(Me.ToolItem, ToolStripMenuItem).Checked
            End Get
            Set(ByVal value As Boolean)
                CType(Me.ToolItem, ToolStripMenuItem).Checked = value
            End Set
        End Property

        Protected Overrides Sub OnClicking()
            Me.Checked = Not Me.Checked
        End Sub
    End Class

    ''' <summary>
    ''' A dividing line between entries.
    ''' </summary>
    Public Class SeparatorMenuItem
        Inherits MenuItem

        Public Sub New()
            MyBase.New(New ToolStripSeparator())
        End Sub
    End Class

End Namespace
