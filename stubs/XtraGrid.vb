' Stand-in for DevExpress XtraGrid: a GridControl (a real WinForms control bound to a data source)
' showing its MainView, either a TileView (one tile a row, laid out from OptionsTiles and TileTemplate)
' or a GridView (one line a row with the visible columns' values). Only what src/ uses.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraGrid.Views.Tile.ViewInfo

Namespace DevExpress.XtraGrid
    Friend Module GridConst
        Public Const NoRow As Integer = Integer.MinValue
    End Module

    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Private _dataSource As Object, _bound As IBindingList, _mainView As BaseView
        Friend ReadOnly VScroll As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
        Public ReadOnly Property ViewCollection As New List(Of BaseView)
        Public Property MenuManager As Object
        Public Event Load As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
            Controls.Add(VScroll)
            AddHandler VScroll.ValueChanged, Sub() Invalidate()
        End Sub

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                _mainView = value
                If value IsNot Nothing Then value.GridControl = Me
                DataChanged()
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Rebind()
            End Set
        End Property

        Private Sub Rebind()
            If _bound IsNot Nothing Then RemoveHandler _bound.ListChanged, AddressOf OnListChanged
            _bound = TryCast(If(_dataSource Is Nothing, Nothing, ListBindingHelper.GetList(_dataSource)), IBindingList)
            If _bound IsNot Nothing Then AddHandler _bound.ListChanged, AddressOf OnListChanged
            DataChanged()
        End Sub

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            DataChanged()
        End Sub

        Friend Sub DataChanged()
            If _mainView IsNot Nothing Then _mainView.OnDataChanged()
            UpdateScroll()
            Invalidate()
        End Sub

        ' The rows the views show: the list behind DataSource, read live.
        Friend ReadOnly Property Rows As IList
            Get
                If _dataSource Is Nothing Then Return New Object() {}
                Return TryCast(ListBindingHelper.GetList(_dataSource), IList)
            End Get
        End Property

        Friend ReadOnly Property ContentWidth As Integer
            Get
                Return ClientSize.Width - If(VScroll.Visible, VScroll.Width, 0)
            End Get
        End Property

        Friend ReadOnly Property ScrollOffset As Integer
            Get
                Return If(VScroll.Visible, VScroll.Value, 0)
            End Get
        End Property

        Friend Sub UpdateScroll()
            If _mainView Is Nothing Then Return
            Dim h As Integer = _mainView.ContentHeight(ClientSize.Width)
            Dim need As Boolean = h > ClientSize.Height AndAlso ClientSize.Height > 0
            If need Then h = _mainView.ContentHeight(ClientSize.Width - VScroll.Width)
            VScroll.Visible = need
            If need Then
                VScroll.LargeChange = Math.Max(1, ClientSize.Height)
                VScroll.SmallChange = 40
                VScroll.Maximum = h
                If VScroll.Value > h - VScroll.LargeChange + 1 Then VScroll.Value = Math.Max(0, h - VScroll.LargeChange + 1)
            End If
        End Sub

        ' Brings the given content rectangle (unscrolled coordinates) into view.
        Friend Sub ScrollIntoView(r As Rectangle)
            If Not VScroll.Visible Then Return
            Dim v As Integer = VScroll.Value
            If r.Top < v Then v = r.Top
            If r.Bottom > v + ClientSize.Height Then v = r.Bottom - ClientSize.Height
            VScroll.Value = Math.Max(0, Math.Min(v, VScroll.Maximum - VScroll.LargeChange + 1))
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            UpdateScroll()
            RaiseEvent Load(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScroll()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _mainView IsNot Nothing Then _mainView.Draw(e.Graphics)
            e.Graphics.DrawRectangle(Pens.DarkGray, 0, 0, Width - 1, Height - 1)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If _mainView IsNot Nothing Then _mainView.OnMouseDownCore(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If _mainView IsNot Nothing Then _mainView.OnMouseClickCore(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If VScroll.Visible Then VScroll.Value = Math.Max(0, Math.Min(VScroll.Value - e.Delta \ 2, VScroll.Maximum - VScroll.LargeChange + 1))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            DataChanged()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class OptionsColumn
        Public Property [ReadOnly] As Boolean
    End Class

    Public Class GridColumn
        Public Property Caption As String
        Public Property FieldName As String
        Public Property Name As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public ReadOnly Property OptionsColumn As New OptionsColumn
    End Class

    Public Class TileViewColumn
        Inherits GridColumn
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(prev As Integer, focused As Integer)
            PrevFocusedRowHandle = prev
            FocusedRowHandle = focused
        End Sub
    End Class

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private _focused As Integer = NoRow
        Public Property Name As String
        Public Property GridControl As GridControl
        Public ReadOnly Property Columns As New GridColumnCollection
        Public Event FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs)
        Public Event MouseDown As MouseEventHandler

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return If(GridControl Is Nothing OrElse GridControl.Rows Is Nothing, 0, GridControl.Rows.Count)
            End Get
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                Return _focused
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= DataRowCount Then value = If(DataRowCount > 0 AndAlso value >= 0, DataRowCount - 1, NoRow)
                If value = _focused Then Return
                Dim prev As Integer = _focused
                _focused = value
                If value >= 0 Then GridControl?.ScrollIntoView(RowBounds(value))
                GridControl?.Invalidate()
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, value))
            End Set
        End Property

        ''' <summary>
        ''' Row handles are plain indexes into the bound list, because this view never sorts,
        ''' filters or groups. In DevExpress a handle reaches its data row only through the view's
        ''' row mapping.
        ''' </summary>
        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Dim row As Object = GridControl.Rows(rowHandle)
            If row Is Nothing OrElse column Is Nothing OrElse String.IsNullOrEmpty(column.FieldName) Then Return Nothing
            Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(column.FieldName, True)
            Return If(p Is Nothing, Nothing, p.GetValue(row))
        End Function

        Public Overridable Sub RefreshData()
            GridControl?.DataChanged()
        End Sub

        ' A new or changed data source: the focus goes to the first row (or none), as the view reloads.
        Friend Overridable Sub OnDataChanged()
            Dim n As Integer = DataRowCount
            If _focused >= n OrElse (_focused < 0 AndAlso n > 0) Then FocusedRowHandle = If(n > 0, Math.Min(Math.Max(_focused, 0), n - 1), NoRow)
        End Sub

        Protected ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
            End Get
        End Property

        Friend MustOverride Function ContentHeight(width As Integer) As Integer
        Friend MustOverride Function RowBounds(rowHandle As Integer) As Rectangle
        Friend MustOverride Sub Draw(g As Graphics)
        Protected MustOverride Function RowAt(pt As Point) As Integer

        Friend Overridable Sub OnMouseDownCore(e As MouseEventArgs)
            Dim r As Integer = RowAt(e.Location)
            If r >= 0 AndAlso (e.Button = MouseButtons.Left OrElse e.Button = MouseButtons.Right) Then FocusedRowHandle = r
            RaiseEvent MouseDown(Me, e)
        End Sub

        Friend Overridable Sub OnMouseClickCore(e As MouseEventArgs)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        None
    End Enum

    Public Class GridOptionsBehavior
        Public Property [ReadOnly] As Boolean
    End Class

    Public Class GridOptionsView
        Public Property ShowColumnHeaders As Boolean = True
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
    End Class

    ' One line a row holding the visible columns' values side by side, the focused row highlighted (no column
    ' headers, group panel or indicator: every form hides them).
    Public Class GridView
        Inherits Base.BaseView
        Public Property FocusRectStyle As DrawFocusRectStyle
        ''' <summary>
        ''' No in-place editor is ever opened here, so OptionsBehavior.ReadOnly and the columns'
        ''' OptionsColumn.ReadOnly change nothing.
        ''' </summary>
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsView As New GridOptionsView

        Private ReadOnly Property RowHeight As Integer
            Get
                Return GridControl.Font.Height + 6
            End Get
        End Property

        Friend Overrides Function ContentHeight(width As Integer) As Integer
            Return DataRowCount * RowHeight
        End Function

        Friend Overrides Function RowBounds(rowHandle As Integer) As Rectangle
            Return New Rectangle(0, rowHandle * RowHeight, GridControl.ContentWidth, RowHeight)
        End Function

        Protected Overrides Function RowAt(pt As Point) As Integer
            Dim y As Integer = pt.Y + GridControl.ScrollOffset
            If y < 0 Then Return NoRow
            Dim r As Integer = y \ RowHeight
            Return If(r < DataRowCount, r, NoRow)
        End Function

        Friend Overrides Sub Draw(g As Graphics)
            Dim cols As List(Of GridColumn) = VisibleColumns
            If cols.Count = 0 Then Return
            ' Each visible column gets an equal share of the content width. Column widths and
            ' OptionsView settings are not consulted, unlike DevExpress's GridView.
            Dim w As Integer = GridControl.ContentWidth \ cols.Count, off As Integer = GridControl.ScrollOffset
            Dim font As Font = GridControl.Font
            For i As Integer = 0 To DataRowCount - 1
                Dim r As Rectangle = RowBounds(i)
                r.Offset(0, -off)
                If r.Bottom < 0 OrElse r.Top > GridControl.ClientSize.Height Then Continue For
                Dim sel As Boolean = i = FocusedRowHandle
                If sel Then g.FillRectangle(SystemBrushes.Highlight, r)
                For c As Integer = 0 To cols.Count - 1
                    Dim cell As New Rectangle(r.X + c * w + 3, r.Y, w - 6, r.Height)
                    TextRenderer.DrawText(g, Convert.ToString(GetRowCellValue(i, cols(c))), font, cell, If(sel, SystemColors.HighlightText, Color.Black), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                Next
                g.DrawLine(Pens.Gainsboro, r.Left, r.Bottom - 1, r.Right, r.Bottom - 1)
            Next
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Tile
    Public Class TileViewOptionsTiles
        Private ReadOnly _view As TileView
        Private _itemSize As New Size(248, 120)
        Public Property GroupTextPadding As Padding
        Public Property IndentBetweenGroups As Integer
        Public Property IndentBetweenItems As Integer = 20
        Public Property ItemPadding As New Padding(12)
        ''' <summary>
        ''' Orientation and RowCount are only stored, and tiles always fill rows left to right with
        ''' vertical scrolling. DevExpress's TileView in Horizontal orientation scrolls sideways
        ''' instead.
        ''' </summary>
        Public Property Orientation As Orientation = Orientation.Horizontal
        Public Property Padding As Padding
        Public Property RowCount As Integer
        Public Property HighlightFocusedTileOnGridLoad As Boolean

        Friend Sub New(view As TileView)
            _view = view
        End Sub

        Public Property ItemSize As Size
            Get
                Return _itemSize
            End Get
            Set(value As Size)
                _itemSize = value
                _view.GridControl?.DataChanged()
            End Set
        End Property
    End Class

    Public Class TileViewItemElement
        Public Class ElementImageOptions
            Public Property ImageAlignment As DevExpress.XtraEditors.TileItemContentAlignment
            Public Property ImageScaleMode As DevExpress.XtraEditors.TileItemImageScaleMode
        End Class
        Public Property Column As GridColumn
        Public ReadOnly Property ImageOptions As New ElementImageOptions
        Public Property RowIndex As Integer
        Public Property Text As String
        Public Property TextAlignment As DevExpress.XtraEditors.TileItemContentAlignment
    End Class

    ' A drawn tile: the row it shows and its background image (set by code or in ItemCustomize).
    Public Class TileViewItem
        Private ReadOnly _view As TileView
        Private _bg As Image
        Public ReadOnly Property RowHandle As Integer

        Friend Sub New(view As TileView, rowHandle As Integer)
            _view = view
            Me.RowHandle = rowHandle
        End Sub

        Public Property BackgroundImage As Image
            Get
                Return _bg
            End Get
            Set(value As Image)
                If value Is _bg Then Return
                _bg = value
                If Not _view.Painting Then _view.GridControl?.Invalidate()
            End Set
        End Property
    End Class

    Public Class TileViewItemCustomizeEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Item As TileViewItem
        Friend Sub New(item As TileViewItem)
            Me.Item = item
            RowHandle = item.RowHandle
        End Sub
    End Class

    Public Class TileViewItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As TileViewItem
        Friend Sub New(item As TileViewItem)
            Me.Item = item
        End Sub
    End Class

    ' Tiles laid out left to right in rows (vertical scrolling), each split into the TileRows' proportional
    ' bands; each TileTemplate element draws its column's value (an image or text) in its band.
    Public Class TileView
        Inherits Base.BaseView
        Private ReadOnly _items As New Dictionary(Of Integer, TileViewItem)
        Friend Painting As Boolean
        Public ReadOnly Property OptionsTiles As TileViewOptionsTiles
        Public ReadOnly Property TileColumns As New List(Of DevExpress.XtraEditors.TableLayout.TableColumnDefinition)
        Public ReadOnly Property TileRows As New List(Of DevExpress.XtraEditors.TableLayout.TableRowDefinition)
        Public ReadOnly Property TileTemplate As New List(Of TileViewItemElement)
        Public Event ItemClick(sender As Object, e As TileViewItemClickEventArgs)
        Public Event ItemCustomize(sender As Object, e As TileViewItemCustomizeEventArgs)

        Public Sub New()
            OptionsTiles = New TileViewOptionsTiles(Me)
        End Sub

        Friend Function GetItem(rowHandle As Integer) As TileViewItem
            Dim it As TileViewItem = Nothing
            If Not _items.TryGetValue(rowHandle, it) Then
                it = New TileViewItem(Me, rowHandle)
                _items(rowHandle) = it
            End If
            Return it
        End Function

        Friend Overrides Sub OnDataChanged()
            _items.Clear()
            MyBase.OnDataChanged()
        End Sub

        Private Function ColumnCount(width As Integer) As Integer
            Dim o As TileViewOptionsTiles = OptionsTiles, step_ As Integer = o.ItemSize.Width + o.IndentBetweenItems
            Return Math.Max(1, (width - o.Padding.Horizontal - o.IndentBetweenItems) \ Math.Max(1, step_))
        End Function

        Private Function Bounds(rowHandle As Integer, width As Integer) As Rectangle
            Dim o As TileViewOptionsTiles = OptionsTiles, n As Integer = ColumnCount(width)
            Return New Rectangle(o.Padding.Left + o.IndentBetweenItems + (rowHandle Mod n) * (o.ItemSize.Width + o.IndentBetweenItems),
                                 o.Padding.Top + o.IndentBetweenItems + (rowHandle \ n) * (o.ItemSize.Height + o.IndentBetweenItems), o.ItemSize.Width, o.ItemSize.Height)
        End Function

        Friend Overrides Function ContentHeight(width As Integer) As Integer
            If DataRowCount = 0 Then Return 0
            Return Bounds(DataRowCount - 1, width).Bottom + OptionsTiles.IndentBetweenItems + OptionsTiles.Padding.Bottom
        End Function

        Friend Overrides Function RowBounds(rowHandle As Integer) As Rectangle
            Return Bounds(rowHandle, GridControl.ContentWidth)
        End Function

        ' Tile bounds in control coordinates (scroll applied).
        Private Function ScreenBounds(rowHandle As Integer) As Rectangle
            Dim r As Rectangle = RowBounds(rowHandle)
            r.Offset(0, -GridControl.ScrollOffset)
            Return r
        End Function

        Private Function VisibleRows() As IEnumerable(Of Integer)
            Return Enumerable.Range(0, DataRowCount).Where(Function(i) ScreenBounds(i).IntersectsWith(GridControl.ClientRectangle))
        End Function

        Protected Overrides Function RowAt(pt As Point) As Integer
            For Each i As Integer In VisibleRows()
                If ScreenBounds(i).Contains(pt) Then Return i
            Next
            Return NoRow
        End Function

        Public Function CalcHitInfo(pt As Point) As TileViewHitInfo
            Dim r As Integer = RowAt(pt)
            If r < 0 Then Return New TileViewHitInfo(NoRow, Nothing, Nothing)
            Return New TileViewHitInfo(r, GetItem(r), DevExpress.XtraEditors.TileControlHitTest.Item)
        End Function

        Public Function GetViewInfo() As TileViewInfoCore
            Dim group As New TileViewGroupInfo
            For Each i As Integer In VisibleRows()
                group.Items.Add(New TileViewItemInfo(GetItem(i)))
            Next
            Return New TileViewInfoCore(group)
        End Function

        Friend Overrides Sub OnMouseClickCore(e As MouseEventArgs)
            Dim r As Integer = RowAt(e.Location)
            If e.Button = MouseButtons.Left AndAlso r >= 0 Then RaiseEvent ItemClick(Me, New TileViewItemClickEventArgs(GetItem(r)))
        End Sub

        Friend Overrides Sub Draw(g As Graphics)
            Painting = True
            Try
                For Each i As Integer In VisibleRows().ToList()
                    Dim item As TileViewItem = GetItem(i)
                    RaiseEvent ItemCustomize(Me, New TileViewItemCustomizeEventArgs(item))
                    DrawTile(g, item, ScreenBounds(i))
                Next
            Finally
                Painting = False
            End Try
        End Sub

        ' A tile with a background image shows it (stretched) under dark text; one without is filled
        ' with the tile colour under white text. The focused tile gets an orange frame.
        Private Sub DrawTile(g As Graphics, item As TileViewItem, r As Rectangle)
            Dim plain As Boolean = item.BackgroundImage Is Nothing
            If plain Then
                Using b As New SolidBrush(Color.FromArgb(62, 112, 202)) : g.FillRectangle(b, r) : End Using
            Else
                g.DrawImage(item.BackgroundImage, r)
                g.DrawRectangle(Pens.Silver, r.X, r.Y, r.Width - 1, r.Height - 1)
            End If
            Dim content As New Rectangle(r.X + OptionsTiles.ItemPadding.Left, r.Y + OptionsTiles.ItemPadding.Top, r.Width - OptionsTiles.ItemPadding.Horizontal, r.Height - OptionsTiles.ItemPadding.Vertical)
            Dim weights As List(Of Double) = TileRows.Select(Function(t) CDbl(t.Length.Value)).ToList()
            If weights.Count = 0 Then weights.Add(1)
            Dim total As Double = weights.Sum()
            For Each el As TileViewItemElement In TileTemplate
                ' Each element spans the full content width of its TileRows band. TileColumns is
                ' ignored, so elements sharing a row index draw over each other, where DevExpress
                ' places them in table columns.
                Dim ri As Integer = Math.Min(el.RowIndex, weights.Count - 1)
                Dim top As Double = content.Y + content.Height * weights.Take(ri).Sum() / total
                Dim band As New Rectangle(content.X, CInt(top), content.Width, CInt(content.Height * weights(ri) / total))
                Dim value As Object = If(el.Column Is Nothing, el.Text, GetRowCellValue(item.RowHandle, el.Column))
                Dim img As Image = TryCast(value, Image)
                If img IsNot Nothing Then
                    DrawImage(g, img, band)
                ElseIf value IsNot Nothing Then
                    ' Text is always centred in its band whatever the element's TextAlignment,
                    ' which DevExpress applies.
                    TextRenderer.DrawText(g, value.ToString(), GridControl.Font, band, If(plain, Color.White, Color.Black), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                End If
            Next
            ' The focused tile is framed from the first paint on, whatever
            ' HighlightFocusedTileOnGridLoad says.
            If item.RowHandle = FocusedRowHandle Then
                Using p As New Pen(Color.DarkOrange, 3) : g.DrawRectangle(p, r.X + 1, r.Y + 1, r.Width - 3, r.Height - 3) : End Using
            End If
        End Sub

        ' The image is drawn whole, zoomed to fit and centred, whatever the scale mode: DevExpress's ZoomOutside
        ' would crop a portrait page's top and bottom in the near-square band, hiding its first lines.
        Private Shared Sub DrawImage(g As Graphics, img As Image, band As Rectangle)
            Dim s As Double = Math.Min(band.Width / img.Width, band.Height / img.Height)
            Dim w As Integer = CInt(img.Width * s), h As Integer = CInt(img.Height * s)
            g.DrawImage(img, band.X + (band.Width - w) \ 2, band.Y + (band.Height - h) \ 2, w, h)
            g.DrawRectangle(Pens.Silver, band.X + (band.Width - w) \ 2, band.Y + (band.Height - h) \ 2, w - 1, h - 1)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Tile.ViewInfo
    Public Class TileViewHitInfo
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Item As TileViewItem
        Public ReadOnly Property HitTest As DevExpress.XtraEditors.TileControlHitTest
        Friend Sub New(rowHandle As Integer, item As TileViewItem, hitTest As DevExpress.XtraEditors.TileControlHitTest)
            Me.RowHandle = rowHandle
            Me.Item = item
            Me.HitTest = hitTest
        End Sub
    End Class

    Public Class TileViewItemInfo
        Public ReadOnly Property Item As TileViewItem
        Friend Sub New(item As TileViewItem)
            Me.Item = item
        End Sub
    End Class

    Public Class TileViewGroupInfo
        Public ReadOnly Property Items As New List(Of TileViewItemInfo)
    End Class

    Public Class TileViewControlInfo
        Public ReadOnly Property Groups As New List(Of TileViewGroupInfo)
    End Class

    ' What GetViewInfo returns: ViewInfo.Groups(0).Items are the tiles currently on screen.
    Public Class TileViewInfoCore
        Public ReadOnly Property ViewInfo As New TileViewControlInfo
        Friend Sub New(group As TileViewGroupInfo)
            ViewInfo.Groups.Add(group)
        End Sub
    End Class
End Namespace
