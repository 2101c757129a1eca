' Stand-in for DevExpress XtraBars (bar items, popup menus), XtraBars.Ribbon, XtraBars.Docking and
' XtraPdfViewer.Bars: plain Windows Forms controls (a tab strip of pages, group boxes of buttons,
' context menus, a docked panel) with only the members src/ uses.

Namespace DevExpress.XtraBars

    Public Enum BarItemPaintStyle
        Standard
        CaptionInMenu
    End Enum

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Class BarShortcut
        Public Property Key As Keys
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
    End Class

    Public Class BarItemLink
        Public ReadOnly Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Sub New(item As BarItem, Optional beginGroup As Boolean = False)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
    End Class

    Public Class BarItemLinkCollection
        Inherits List(Of BarItemLink)
        Public Overloads Function Add(item As BarItem) As BarItemLink
            Dim link As New BarItemLink(item)
            MyBase.Add(link)
            Return link
        End Function
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Public Sub New(item As BarItem, Optional beginGroup As Boolean = False)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item
            Me.Link = link
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class BarItemImageOptions
        Public Property Image As Image
        Public Property LargeImage As Image
        Public Property LargeImageIndex As Integer = -1
        Public Property SvgImage As Object
    End Class

    ' A command: shown as a button in ribbon groups and as a menu entry in popup menus.
    Public Class BarItem
        Inherits Component
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _visibility As BarItemVisibility = BarItemVisibility.Always
        Friend ReadOnly Views As New List(Of Control)
        Friend Ribbon As Ribbon.RibbonControl

        Public Property Id As Integer
        Public Property Name As String
        Public Property ItemShortcut As BarShortcut
        Public Property PaintStyle As BarItemPaintStyle
        Public ReadOnly Property ImageOptions As New BarItemImageOptions
        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                For Each c In Views : c.Text = value : Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                For Each c In Views : c.Enabled = value : Next
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value
                For Each c In Views : c.Visible = IsShown : Next
            End Set
        End Property

        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _visibility = BarItemVisibility.Always OrElse _visibility = BarItemVisibility.OnlyInRuntime
            End Get
        End Property

        Public Sub PerformClick()
            OnClick(Nothing)
        End Sub

        Friend Overridable Sub OnClick(link As BarItemLink, Optional view As Control = Nothing)
            If Not _enabled Then Return
            Dim e As New ItemClickEventArgs(Me, If(link, New BarItemLink(Me)))
            RaiseEvent ItemClick(Me, e)
            If Ribbon IsNot Nothing Then Ribbon.RaiseItemClick(e)
        End Sub

        Friend Function ShownImage() As Image
            Dim img As Image = If(ImageOptions.LargeImage, ImageOptions.Image)
            If img Is Nothing AndAlso ImageOptions.LargeImageIndex >= 0 AndAlso Ribbon IsNot Nothing AndAlso Ribbon.LargeImages IsNot Nothing Then
                Try
                    img = Ribbon.LargeImages.Images(ImageOptions.LargeImageIndex)
                Catch
                End Try
            End If
            If img IsNot Nothing AndAlso img.Height > 32 Then img = New Bitmap(img, 32, 32)
            Return img
        End Function

        ' The ribbon button showing this item.
        Friend Function CreateButton(link As BarItemLink) As Button
            Dim b As New Button With {.Text = Caption, .Enabled = _enabled, .Visible = IsShown, .AutoSize = True,
                .MinimumSize = New Size(60, 64), .Image = ShownImage(), .TextImageRelation = TextImageRelation.ImageAboveText,
                .FlatStyle = FlatStyle.Flat, .Tag = link}
            b.FlatAppearance.BorderSize = 0
            AddHandler b.Click, Sub() OnClick(link, b)
            AddHandler b.Disposed, Sub() Views.Remove(b)
            Views.Add(b)
            Return b
        End Function

        ' The menu entry showing this item in a popup menu or a sub-item's dropdown.
        Friend Overridable Function CreateMenuItem(link As BarItemLink) As ToolStripMenuItem
            Dim m As New ToolStripMenuItem(Caption) With {.Enabled = _enabled, .Visible = IsShown, .Tag = link}
            AddHandler m.Click, Sub() OnClick(link)
            Return m
        End Function

        Friend Shared Sub FillMenu(items As ToolStripItemCollection, links As IEnumerable(Of BarItemLink))
            For Each l In links
                If l.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator)
                items.Add(l.Item.CreateMenuItem(l))
            Next
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    ' A sub-menu: clicking it opens its links.
    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public ReadOnly Property LinksPersistInfo As New LinksInfoCollection(Me)

        Public Class LinksInfoCollection
            Inherits List(Of LinkPersistInfo)
            Private ReadOnly _owner As BarSubItem
            Friend Sub New(owner As BarSubItem)
                _owner = owner
            End Sub
            Public Overloads Sub AddRange(infos As LinkPersistInfo())
                MyBase.AddRange(infos)
                For Each i In infos : _owner.ItemLinks.Add(New BarItemLink(i.Item, i.BeginGroup)) : Next
            End Sub
        End Class

        Friend Overrides Sub OnClick(link As BarItemLink, Optional view As Control = Nothing)
            MyBase.OnClick(link, view)
            If Not Enabled OrElse view Is Nothing Then Return
            Dim menu As New ContextMenuStrip
            FillMenu(menu.Items, ItemLinks)
            menu.Show(view, New Point(0, view.Height))
        End Sub

        Friend Overrides Function CreateMenuItem(link As BarItemLink) As ToolStripMenuItem
            Dim m = MyBase.CreateMenuItem(link)
            FillMenu(m.DropDownItems, ItemLinks)
            Return m
        End Function
    End Class

    ' A context menu of item links, shown at a screen point.
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Name As String
        Public Property Ribbon As Ribbon.RibbonControl
        Private ReadOnly Menu As New ContextMenuStrip

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub ShowPopup(p As Point)
            Menu.Items.Clear()
            BarItem.FillMenu(Menu.Items, ItemLinks)
            Menu.Show(p)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Enum RibbonControlStyle
        [Default]
        Office2019
    End Enum

    Public Class RibbonPageGroup
        Inherits Component
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Name As String
        Public Property Text As String = ""
        Public Property AllowTextClipping As Boolean = True
        Public Property CaptionButtonVisible As Object
    End Class

    Public Class RibbonPage
        Inherits Component
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)
        Public Property Name As String
        Public Property Text As String = ""
    End Class

    Public Class RibbonPageCategory
        Inherits Component
        Public ReadOnly Property Pages As New List(Of RibbonPage)
        Public Property Name As String
        Public Property Text As String = ""
    End Class

    Public Class RibbonOptionsPageCategories
        Public Property ShowCaptions As Boolean = True
    End Class

    Public Class RibbonQuickAccessToolbar
        Public Property ShowCustomizeItem As Boolean = True
    End Class

    ' The ribbon: one tab per page (its own and its categories'), one box per group, one button per item link.
    Public Class RibbonControl
        Inherits UserControl
        Implements ISupportInitialize
        Private ReadOnly _tabs As New TabControl With {.Dock = DockStyle.Fill}
        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem With {.Visibility = BarItemVisibility.Never}
        Public ReadOnly Property SearchEditItem As New BarButtonItem With {.Visibility = BarItemVisibility.Never}
        Public ReadOnly Property Items As New ItemCollection(Me)
        Public ReadOnly Property Pages As New List(Of RibbonPage)
        Public ReadOnly Property PageCategories As New List(Of RibbonPageCategory)
        Public ReadOnly Property RepositoryItems As New List(Of Object)
        Public ReadOnly Property OptionsPageCategories As New RibbonOptionsPageCategories
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar
        Public Property LargeImages As Object
        Public Property MaxItemId As Integer
        Public Property RibbonStyle As RibbonControlStyle
        Public Property ShowQatLocationSelector As Boolean = True
        Public Property ShowToolbarCustomizeItem As Boolean = True
        Public Event ItemClick As ItemClickEventHandler

        Public Class ItemCollection
            Inherits List(Of BarItem)
            Private ReadOnly _owner As RibbonControl
            Friend Sub New(owner As RibbonControl)
                _owner = owner
            End Sub
            Public Overloads Sub AddRange(items As BarItem())
                MyBase.AddRange(items)
                For Each i In items : i.Ribbon = _owner : Next
            End Sub
        End Class

        Public Sub New()
            Dock = DockStyle.Top
            Height = 146
            Controls.Add(_tabs)
        End Sub

        Friend Sub RaiseItemClick(e As ItemClickEventArgs)
            RaiseEvent ItemClick(Me, e)
        End Sub

        Private Sub Build()
            For Each t As TabPage In _tabs.TabPages : t.Dispose() : Next
            _tabs.TabPages.Clear()
            ' Category pages become plain tabs after the ribbon's own pages and get no category
            ' caption, so OptionsPageCategories.ShowCaptions changes nothing in this stub, unlike
            ' DevExpress, which shows a category's caption above its pages.
            For Each p In Pages.Concat(PageCategories.SelectMany(Function(c) c.Pages))
                Dim tab As New TabPage(p.Text) With {.Tag = p, .Name = p.Name}
                Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
                For Each g In p.Groups
                    Dim box As New GroupBox With {.Text = g.Text, .AutoSize = True, .Name = g.Name,
                        .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                    Dim inner As New FlowLayoutPanel With {.Location = New Point(3, 16), .AutoSize = True, .WrapContents = False,
                        .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Margin = Padding.Empty}
                    For Each l In g.ItemLinks
                        If l.Item.Ribbon Is Nothing Then l.Item.Ribbon = Me
                        inner.Controls.Add(l.Item.CreateButton(l))
                    Next
                    box.Controls.Add(inner)
                    flow.Controls.Add(box)
                Next
                tab.Controls.Add(flow)
                _tabs.TabPages.Add(tab)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        ''' <summary>
        ''' The tabs, group boxes and buttons are built only here, so pages, groups or links added
        ''' after EndInit never appear in this stub, unlike DevExpress, which updates the ribbon
        ''' when they change.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Build()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking

    Public Enum DockingStyle
        Float
        Top
        Bottom
        Left
        Right
        Fill
    End Enum

    Public Class DockPanelOptions
        Public Property AllowDockAsTabbedDocument As Boolean = True
        Public Property AllowDockBottom As Boolean = True
        Public Property AllowDockFill As Boolean = True
        Public Property AllowDockRight As Boolean = True
        Public Property AllowDockTop As Boolean = True
        Public Property AllowFloating As Boolean = True
        Public Property FloatOnDblClick As Boolean = True
        Public Property ShowCloseButton As Boolean = True
    End Class

    ' The panel's content: fills the dock panel under its caption.
    Public Class ControlContainer
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent IsNot Nothing Then BringToFront()
        End Sub
    End Class

    ' A panel docked on its form's side, with its caption on top.
    Public Class DockPanel
        Inherits Panel
        Private ReadOnly _caption As New Label With {.Dock = DockStyle.Top, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft,
            .BackColor = SystemColors.ControlDark, .ForeColor = SystemColors.ControlLightLight}
        Private _dock As DockingStyle = DockingStyle.Float
        Public Property ID As Guid
        Public Property OriginalSize As Size
        Public ReadOnly Property Options As New DockPanelOptions

        Public Sub New()
            Controls.Add(_caption)
        End Sub

        Public Shadows Property Dock As DockingStyle
            Get
                Return _dock
            End Get
            Set(value As DockingStyle)
                _dock = value
                ' Float only undocks the panel inside its current parent in this stub, unlike
                ' DevExpress, which moves a floating panel into its own floating form.
                MyBase.Dock = If(value = DockingStyle.Float, DockStyle.None, CType([Enum].Parse(GetType(DockStyle), value.ToString()), DockStyle))
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return _caption.Text
            End Get
            Set(value As String)
                _caption.Text = value
            End Set
        End Property
    End Class

    Public Class DockManager
        Inherits Component
        Implements ISupportInitialize
        Public Property Form As ContainerControl
        Public ReadOnly Property RootPanels As New List(Of DockPanel)
        Public ReadOnly Property TopZIndexControls As New List(Of String)

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        ''' <summary>
        ''' This is empty in this stub, so Form, RootPanels and TopZIndexControls are only stored,
        ''' whereas DevExpress DockManager uses them to place its panels on the form.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraPdfViewer.Bars
    ' The PDF viewer's own ribbon page and commands: declared for the designer, not shown or wired.
    Public Class PdfRibbonPage : Inherits DevExpress.XtraBars.Ribbon.RibbonPage : End Class
    Public Class PdfFileRibbonPageGroup : Inherits DevExpress.XtraBars.Ribbon.RibbonPageGroup : End Class
    Public Class PdfFindRibbonPageGroup : Inherits DevExpress.XtraBars.Ribbon.RibbonPageGroup : End Class
    Public Class PdfNavigationRibbonPageGroup : Inherits DevExpress.XtraBars.Ribbon.RibbonPageGroup : End Class
    Public Class PdfZoomRibbonPageGroup : Inherits DevExpress.XtraBars.Ribbon.RibbonPageGroup : End Class
    Public Class PdfFileOpenBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfFileSaveAsBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfFilePrintBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfFindTextBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfPreviousPageBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfNextPageBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoomOutBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoomInBarItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfSetPageNumberBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Property Edit As Object
    End Class
    Public Class PdfExactZoomListBarSubItem : Inherits DevExpress.XtraBars.BarSubItem : End Class
    Public Class PdfZoom10CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom25CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom50CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom75CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom100CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom125CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom150CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom200CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom400CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfZoom500CheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfSetActualSizeZoomModeCheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfSetPageLevelZoomModeCheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfSetFitWidthZoomModeCheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
    Public Class PdfSetFitVisibleZoomModeCheckItem : Inherits DevExpress.XtraBars.BarButtonItem : End Class
End Namespace
