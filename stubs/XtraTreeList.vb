' Stand-in for DevExpress XtraTreeList: a drawn tree list bound to a list of rows (nodes by KeyFieldName and
' ParentFieldName, Node.Id = the row's index in the list), with columns, check boxes, a state button, hit info
' and the events the correction screen handles. Only what src/ calls.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList

    Public Enum TreeListViewStyle
        [Default]
        TreeList
        TreeView
    End Enum

    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedRow
        ShowForFocusedCell
        ShowOnlyInEditor
    End Enum

    Public Enum DrawFocusRectStyle
        None
        RowFocus
        CellFocus
        RowFullFocus
    End Enum

    Public Enum HitInfoType
        None
        Empty
        Column
        Cell
        Button
        RowIndent
        RowIndicator
    End Enum

    Public Class TreeListOptionsCustomization
        Public Property AllowBandMoving As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
    End Class

    Public Class TreeListOptionsSelection
        ''' <summary>
        ''' Ignored in this stub, which highlights every cell of the focused row alike. DevExpress
        ''' paints the focused cell with its own appearance when this is True.
        ''' </summary>
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

    Public Class TreeListOptionsView
        ''' <summary>
        ''' Ignored in this stub, which draws no focus rectangle. DevExpress draws one in the chosen
        ''' style.
        ''' </summary>
        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowVertLines As Boolean = True
        Public Property ShowIndicator As Boolean = True
    End Class

    Public Class TreeListHitInfo
        Public Property HitInfoType As HitInfoType
        Public Property Node As TreeListNode
        Public Property Column As TreeListColumn
    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Property Allow As Boolean = True
    End Class

    ''' <summary>
    ''' In this stub the arguments carry only Node, Column and Appearance, so handlers can change
    ''' colours. Unlike in DevExpress, they cannot draw the cell themselves or mark it as handled.
    ''' </summary>
    Public Class CustomDrawNodeCellEventArgs
        Inherits EventArgs
        Public Property Node As TreeListNode
        Public Property Column As TreeListColumn
        Public Property Appearance As AppearanceObject
    End Class

    Public Class GetCustomNodeCellEditEventArgs
        Inherits EventArgs
        Public Property Node As TreeListNode
        Public Property Column As TreeListColumn
        Public Property RepositoryItem As RepositoryItem
    End Class

    Public Class RowCellClickEventArgs
        Inherits MouseEventArgs
        Sub New(m As MouseEventArgs, node As TreeListNode, column As TreeListColumn)
            MyBase.New(m.Button, m.Clicks, m.X, m.Y, m.Delta)
            Me.Node = node : Me.Column = column
        End Sub
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Column As TreeListColumn
    End Class

    Public Class TreeListNodesIterator
        Private ReadOnly tree As TreeList
        Friend Sub New(t As TreeList)
            tree = t
        End Sub
        Public Sub DoOperation(op As Action(Of TreeListNode))
            For Each n In tree.AllNodes()
                op(n)
            Next
        End Sub
    End Class

    ''' <summary>A drawn tree list: a header row, then one row per visible node; the first visible column holds
    ''' the indent and the expand box. Nodes are rebuilt from DataSource whenever its list changes.</summary>
    Public Class TreeList
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Columns As New TreeListColumnCollection
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public ReadOnly Property OptionsCustomization As New TreeListOptionsCustomization
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection
        Public ReadOnly Property OptionsView As New TreeListOptionsView
        Public ReadOnly Property NodesIterator As TreeListNodesIterator
        Public Property KeyFieldName As String = "ID"
        Public Property ParentFieldName As String = "ParentID"
        Public Property FixedLineWidth As Integer = 12
        Public Property RowHeight As Integer = 20
        ''' <summary>
        ''' ShowButtonMode and ViewStyle are only stored in this stub, which opens no in-place
        ''' editors and always draws the same layout.
        ''' </summary>
        Public Property ShowButtonMode As ShowButtonModeEnum
        Public Property ViewStyle As TreeListViewStyle

        Public Event Load As EventHandler
        Public Event PopupMenuShowing As EventHandler(Of PopupMenuShowingEventArgs)
        Public Event CustomDrawNodeCell As EventHandler(Of CustomDrawNodeCellEventArgs)
        Public Event CustomNodeCellEdit As EventHandler(Of GetCustomNodeCellEditEventArgs)
        Public Event RowCellClick As EventHandler(Of RowCellClickEventArgs)

        Private ReadOnly rootNodes As New TreeListNodes
        Private _dataSource As Object
        Private boundList As IBindingList
        Private dirty As Boolean
        Private _focused As TreeListNode
        Private topRow As Integer
        Private ReadOnly scroll As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
        Private ReadOnly builtInMenu As New ContextMenuStrip

        Sub New()
            NodesIterator = New TreeListNodesIterator(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                     ControlStyles.Selectable Or ControlStyles.UserPaint, True)
            BackColor = SystemColors.Window
            Controls.Add(scroll)
            AddHandler scroll.ValueChanged, Sub()
                                                topRow = scroll.Value
                                                Invalidate()
                                            End Sub
            builtInMenu.Items.Add("Développer tout", Nothing, Sub() ExpandAll())
            builtInMenu.Items.Add("Réduire tout", Nothing, Sub() CollapseAll())
        End Sub

        ''' <summary>
        ''' Empty in this stub. DevExpress suspends layout updates between BeginInit and EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "data"
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                If boundList IsNot Nothing Then RemoveHandler boundList.ListChanged, AddressOf OnListChanged
                _dataSource = value
                boundList = TryCast(value, IBindingList)
                If boundList IsNot Nothing Then AddHandler boundList.ListChanged, AddressOf OnListChanged
                OnListChanged(Nothing, Nothing)
            End Set
        End Property

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            dirty = True
            Invalidate()
        End Sub

        Private Function Rows() As IList
            Dim s = _dataSource
            If TypeOf s Is IListSource Then s = DirectCast(s, IListSource).GetList()
            Return If(TryCast(s, IList), New ArrayList)
        End Function

        Friend Shared Function FieldValue(row As Object, field As String) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(field) Then Return Nothing
            Dim p = TypeDescriptor.GetProperties(row).Find(field, True)
            Return If(p Is Nothing, Nothing, p.GetValue(row))
        End Function

        ''' <summary>Rebuilds the nodes from the rows; expanded rows (by key) and the focused row stay so.</summary>
        Friend Sub EnsureNodes()
            If Not dirty Then Return
            dirty = False
            Dim expandedKeys As New HashSet(Of Object)(AllNodes().Where(Function(n) n.Expanded).Select(Function(n) n.Key))
            Dim focusedKey = If(_focused Is Nothing, Nothing, _focused.Key)
            rootNodes.Clear()
            _focused = Nothing
            Dim list = Rows()
            Dim byKey As New Dictionary(Of Object, TreeListNode)
            Dim nodes As New List(Of TreeListNode)
            For i = 0 To list.Count - 1
                Dim n As New TreeListNode(Me, i, list(i))
                n.Key = FieldValue(list(i), KeyFieldName)
                nodes.Add(n)
                If n.Key IsNot Nothing AndAlso Not byKey.ContainsKey(n.Key) Then byKey(n.Key) = n
            Next
            For Each n In nodes
                Dim parentKey = FieldValue(n.Row, ParentFieldName)
                Dim parent As TreeListNode = Nothing
                If parentKey IsNot Nothing AndAlso byKey.TryGetValue(parentKey, parent) AndAlso parent IsNot n AndAlso Not IsAncestor(n, parent) Then
                    n.ParentNode = parent
                    parent.Nodes.Add(n)
                Else
                    rootNodes.Add(n)
                End If
                n.Expanded = expandedKeys.Contains(n.Key)
                If focusedKey IsNot Nothing AndAlso Equals(n.Key, focusedKey) AndAlso _focused Is Nothing Then _focused = n
            Next
            If _focused Is Nothing AndAlso rootNodes.Count > 0 Then _focused = rootNodes(0)
            UpdateScroll()
        End Sub

        Private Shared Function IsAncestor(n As TreeListNode, candidate As TreeListNode) As Boolean
            Dim p = candidate.ParentNode
            While p IsNot Nothing
                If p Is n Then Return True
                p = p.ParentNode
            End While
            Return False
        End Function

        Public ReadOnly Property Nodes As TreeListNodes
            Get
                EnsureNodes()
                Return rootNodes
            End Get
        End Property

        ''' <summary>All nodes, depth first (parents before their children).</summary>
        Friend Iterator Function AllNodes(Optional from As TreeListNodes = Nothing) As IEnumerable(Of TreeListNode)
            If from Is Nothing Then from = Nodes
            For Each n In from.ToList()
                Yield n
                For Each c In AllNodes(n.Nodes)
                    Yield c
                Next
            Next
        End Function

        Private Function VisibleNodes() As List(Of TreeListNode)
            Dim result As New List(Of TreeListNode)
            Dim add As Action(Of TreeListNodes) = Nothing
            add = Sub(ns)
                      For Each n In ns
                          result.Add(n)
                          If n.Expanded Then add(n.Nodes)
                      Next
                  End Sub
            add(Nodes)
            Return result
        End Function
#End Region

#Region "focus and expansion"
        Public Property FocusedNode As TreeListNode
            Get
                EnsureNodes()
                Return _focused
            End Get
            Set(value As TreeListNode)
                EnsureNodes()
                _focused = value
                If value IsNot Nothing Then
                    Dim p = value.ParentNode
                    While p IsNot Nothing
                        p.Expanded = True
                        p = p.ParentNode
                    End While
                    MakeVisible(value)
                End If
                Invalidate()
            End Set
        End Property

        Public Sub SetFocusedNode(node As TreeListNode)
            FocusedNode = node
        End Sub

        Public Function GetFocusedRow() As Object
            Return If(FocusedNode Is Nothing, Nothing, FocusedNode.Row)
        End Function

        Public Sub ExpandAll()
            For Each n In AllNodes()
                n.Expanded = True
            Next
            Changed()
        End Sub

        Public Sub CollapseAll()
            For Each n In AllNodes()
                n.Expanded = False
            Next
            Changed()
        End Sub

        Friend Sub Changed()
            UpdateScroll()
            Invalidate()
        End Sub

        Private Sub MakeVisible(node As TreeListNode)
            UpdateScroll()
            Dim i = VisibleNodes().IndexOf(node)
            If i < 0 Then Return
            Dim pageRows = Math.Max(1, (ClientSize.Height - RowHeight) \ RowHeight)
            If i < topRow Then
                SetTop(i)
            ElseIf i >= topRow + pageRows Then
                SetTop(i - pageRows + 1)
            End If
        End Sub

        Private Sub SetTop(i As Integer)
            topRow = Math.Max(0, Math.Min(i, scroll.Maximum))
            If scroll.Value <> topRow Then scroll.Value = topRow
            Invalidate()
        End Sub

        Private Sub UpdateScroll()
            Dim pageRows = Math.Max(1, (ClientSize.Height - RowHeight) \ RowHeight)
            Dim count = If(dirty, 0, VisibleNodes().Count)
            Dim max = Math.Max(0, count - pageRows)
            scroll.Visible = max > 0
            scroll.LargeChange = pageRows
            scroll.Maximum = max + pageRows - 1
            If topRow > max Then SetTop(max)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If Not dirty Then UpdateScroll()
        End Sub
#End Region

#Region "layout, drawing and hit test"
        Private Function VisibleColumns() As List(Of TreeListColumn)
            Return Columns.Where(Function(c) c.Visible AndAlso c.VisibleIndex >= 0).OrderBy(Function(c) c.VisibleIndex).ToList()
        End Function

        Private Function IndicatorWidth() As Integer
            Return If(OptionsView.ShowIndicator, 16, 0)
        End Function

        Private Function ColumnBounds(col As TreeListColumn, y As Integer) As Rectangle
            Dim x = IndicatorWidth()
            For Each c In VisibleColumns()
                If c Is col Then Return New Rectangle(x, y, c.Width, RowHeight)
                x += c.Width
            Next
            Return Rectangle.Empty
        End Function

        ''' <summary>The editor a cell uses: the column's ColumnEdit unless CustomNodeCellEdit picks another.</summary>
        Friend Function CellEdit(node As TreeListNode, col As TreeListColumn) As RepositoryItem
            Dim e As New GetCustomNodeCellEditEventArgs With {.Node = node, .Column = col, .RepositoryItem = col.ColumnEdit}
            RaiseEvent CustomNodeCellEdit(Me, e)
            Return e.RepositoryItem
        End Function

        Public Function CalcHitInfo(pt As Point) As TreeListHitInfo
            Dim info As New TreeListHitInfo With {.HitInfoType = HitInfoType.Empty}
            If pt.Y < RowHeight Then
                info.HitInfoType = HitInfoType.Column
                info.Column = VisibleColumns().FirstOrDefault(Function(c) ColumnBounds(c, 0).Contains(pt.X, 0))
                Return info
            End If
            Dim rowIndex = topRow + (pt.Y - RowHeight) \ RowHeight
            Dim vis = VisibleNodes()
            If rowIndex >= vis.Count Then Return info
            Dim node = vis(rowIndex)
            info.Node = node
            If pt.X < IndicatorWidth() Then
                info.HitInfoType = HitInfoType.RowIndicator
                Return info
            End If
            info.Column = VisibleColumns().FirstOrDefault(Function(c) ColumnBounds(c, 0).Contains(pt.X, 0))
            If info.Column Is Nothing Then
                info.HitInfoType = HitInfoType.Empty
            ElseIf info.Column.VisibleIndex = VisibleColumns()(0).VisibleIndex AndAlso pt.X < IndicatorWidth() + TextIndent(node) Then
                info.HitInfoType = If(node.HasChildren AndAlso pt.X >= IndicatorWidth() + TextIndent(node) - FixedLineWidth - 6, HitInfoType.Button, HitInfoType.RowIndent)
            Else
                info.HitInfoType = HitInfoType.Cell
            End If
            Return info
        End Function

        Private Function TextIndent(node As TreeListNode) As Integer
            Return (node.Level + 1) * (FixedLineWidth + 6)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            EnsureNodes()
            Dim g = e.Graphics
            Dim cols = VisibleColumns()
            Dim x = IndicatorWidth()
            For Each c In cols
                Dim r As New Rectangle(x, 0, c.Width, RowHeight)
                g.FillRectangle(SystemBrushes.Control, r)
                ControlPaint.DrawBorder3D(g, r, Border3DStyle.Etched)
                TextRenderer.DrawText(g, c.Caption, Font, r, SystemColors.ControlText,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                x += c.Width
            Next
            Dim vis = VisibleNodes()
            Dim y = RowHeight
            For i = topRow To vis.Count - 1
                If y > ClientSize.Height Then Exit For
                DrawRow(g, vis(i), cols, y)
                y += RowHeight
            Next
        End Sub

        Private Sub DrawRow(g As Graphics, node As TreeListNode, cols As List(Of TreeListColumn), y As Integer)
            Dim focused = node Is _focused
            If IndicatorWidth() > 0 Then
                Dim r As New Rectangle(0, y, IndicatorWidth(), RowHeight)
                g.FillRectangle(SystemBrushes.Control, r)
                If focused Then TextRenderer.DrawText(g, "►", Font, r, SystemColors.ControlText)
            End If
            For Each c In cols
                Dim r = ColumnBounds(c, y)
                Dim ap As New AppearanceObject With {.BackColor = If(focused, SystemColors.Highlight, BackColor),
                                                     .ForeColor = If(focused, SystemColors.HighlightText, ForeColor)}
                Dim value = FieldValue(node.Row, c.FieldName)
                Dim args As New CustomDrawNodeCellEventArgs With {.Node = node, .Column = c, .Appearance = ap}
                RaiseEvent CustomDrawNodeCell(Me, args)
                Using b As New SolidBrush(If(Enabled, ap.BackColor, SystemColors.Control))
                    g.FillRectangle(b, r)
                End Using
                Dim content = r
                If c Is cols(0) Then
                    Dim indent = TextIndent(node)
                    If node.HasChildren Then
                        Dim box As New Rectangle(r.X + indent - FixedLineWidth - 4, y + (RowHeight - 9) \ 2, 9, 9)
                        g.FillRectangle(Brushes.White, box)
                        g.DrawRectangle(Pens.Gray, box)
                        g.DrawLine(Pens.Black, box.X + 2, box.Y + 4, box.Right - 2, box.Y + 4)
                        If Not node.Expanded Then g.DrawLine(Pens.Black, box.X + 4, box.Y + 2, box.X + 4, box.Bottom - 2)
                    End If
                    content = New Rectangle(r.X + indent, r.Y, Math.Max(0, r.Width - indent), r.Height)
                End If
                Dim edit = CellEdit(node, c)
                If TypeOf edit Is RepositoryItemCheckEdit Then
                    Dim sz = 13
                    Dim box As New Rectangle(content.X + (content.Width - sz) \ 2, y + (RowHeight - sz) \ 2, sz, sz)
                    ControlPaint.DrawCheckBox(g, box, If(CBool(If(value, False)), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                ElseIf TypeOf edit Is RepositoryItemButtonEdit Then
                    If DirectCast(edit, RepositoryItemButtonEdit).Buttons.Any(Function(b) b.Visible) Then
                        Dim btn As New Rectangle(content.X + (content.Width - 22) \ 2, y + 2, 22, RowHeight - 4)
                        ControlPaint.DrawButton(g, btn, ButtonState.Normal)
                        ' For any button editor with a visible button, this stub draws one fixed
                        ' red mark. DevExpress draws the editor's own buttons with their kinds and
                        ' captions.
                        TextRenderer.DrawText(g, "!", Font, btn, Color.Red, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                    End If
                Else
                    TextRenderer.DrawText(g, If(value Is Nothing, "", value.ToString()), Font, content, If(Enabled, ap.ForeColor, SystemColors.GrayText),
                                          TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
                End If
                If OptionsView.ShowVertLines Then g.DrawLine(Pens.LightGray, r.Right - 1, r.Y, r.Right - 1, r.Bottom - 1)
                If OptionsView.ShowHorzLines Then g.DrawLine(Pens.LightGray, r.X, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            Next
        End Sub

#End Region

#Region "mouse"
        Private createdOnce As Boolean
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If createdOnce Then Return
            createdOnce = True
            EnsureNodes()
            RaiseEvent Load(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' In this stub a click only focuses a row or toggles its expansion, and no cell editor
        ''' ever opens. In DevExpress, clicking an editable cell can start editing.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            Dim info = CalcHitInfo(e.Location)
            If info.Node IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                If info.HitInfoType = HitInfoType.Button Then
                    info.Node.Expanded = Not info.Node.Expanded
                    Changed()
                Else
                    FocusedNode = info.Node
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim info = CalcHitInfo(e.Location)
            If info.Node IsNot Nothing AndAlso info.HitInfoType = HitInfoType.Cell Then
                RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(e, info.Node, info.Column))
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Right Then Return
            Dim args As New PopupMenuShowingEventArgs
            RaiseEvent PopupMenuShowing(Me, args)
            If args.Allow Then builtInMenu.Show(Me, e.Location)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return {Keys.Up, Keys.Down, Keys.Left, Keys.Right}.Contains(keyData) OrElse MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Up and Down move the focus over the shown rows, Left collapses, Right expands.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim n = FocusedNode
            If n Is Nothing Then Return
            Dim vis = VisibleNodes()
            Dim i = vis.IndexOf(n)
            Select Case e.KeyCode
                Case Keys.Up : If i > 0 Then FocusedNode = vis(i - 1)
                Case Keys.Down : If i < vis.Count - 1 Then FocusedNode = vis(i + 1)
                Case Keys.Left : n.Collapse()
                Case Keys.Right : n.Expand()
            End Select
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If scroll.Visible Then SetTop(topRow - Math.Sign(e.Delta) * 3)
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub
#End Region

    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Columns

    ''' <summary>
    ''' These options are only stored in this stub, which has no editing, sorting, resizing or
    ''' filtering, so they change nothing. In DevExpress they do.
    ''' </summary>
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property FixedWidth As Boolean
    End Class

    Public Class OptionsColumnFilter
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property ShowEmptyDateFilter As Boolean = True
    End Class

    Public Class TreeListColumn
        Public Property Name As String
        Public Property Caption As String
        Public Property FieldName As String
        ''' <summary>
        ''' In this stub Visible and VisibleIndex are independent. A column shows only when Visible
        ''' is True and VisibleIndex is 0 or more. DevExpress keeps the two in step when either is
        ''' set.
        ''' </summary>
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75
        Public Property MinWidth As Integer
        Public Property ColumnEdit As RepositoryItem
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Public ReadOnly Property AppearanceHeader As New AppearanceObject
    End Class

    Public Class TreeListColumnCollection
        Inherits List(Of TreeListColumn)
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Nodes

    Public Class TreeListNode
        Friend Sub New(tree As TreeList, id As Integer, row As Object)
            TreeList = tree : Me.Id = id : Me.Row = row
        End Sub
        Public ReadOnly Property TreeList As TreeList
        Public ReadOnly Property Id As Integer
        Friend ReadOnly Property Row As Object
        Friend Property Key As Object
        Public Property ParentNode As TreeListNode
        Public ReadOnly Property Nodes As New TreeListNodes
        ''' <summary>
        ''' In this stub, setting this directly neither updates the scroll bar nor repaints. Expand,
        ''' Collapse and the control's own expand paths call Changed for that. DevExpress refreshes
        ''' the tree on any change.
        ''' </summary>
        Public Property Expanded As Boolean
        Public ReadOnly Property HasChildren As Boolean
            Get
                Return Nodes.Count > 0
            End Get
        End Property
        Public ReadOnly Property Level As Integer
            Get
                Return If(ParentNode Is Nothing, 0, ParentNode.Level + 1)
            End Get
        End Property
        Public Sub Expand()
            Expanded = True
            TreeList.Changed()
        End Sub
        Public Sub Collapse()
            Expanded = False
            TreeList.Changed()
        End Sub
    End Class

    Public Class TreeListNodes
        Inherits List(Of TreeListNode)
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Nodes.Operations

    Public MustInherit Class TreeListOperation
        Public MustOverride Sub Execute(node As TreeListNode)
    End Class

End Namespace
