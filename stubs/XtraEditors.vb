' Stand-in for DevExpress XtraEditors: the editors are plain Windows Forms controls with the
' members and events src/ uses (EditValue, EditValueChanging/Changed, Properties, ImageOptions...).
Imports DevExpress.Utils
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        [Default]
        MiddleCenter
        MiddleLeft
        MiddleRight
    End Enum

    Public Enum ImageAlignToText
        None
        LeftCenter
        RightCenter
        TopCenter
    End Enum

    Public Enum TileItemContentAlignment
        [Default]
        MiddleCenter
    End Enum

    Public Enum TileItemImageScaleMode
        [Default]
        ZoomOutside
    End Enum

    Public Enum TileControlHitTest
        None
        Item
    End Enum

    Public Class XtraForm
        Inherits Form
        Public ReadOnly Property IconOptions As New FormIconOptions(Me)
        ' A child's Disposed handler may dispose the form again while it is being disposed, or dispose a
        ' dialog from inside its modal loop, which Mono's loop does not survive: as under Windows, that
        ' ends the loop (with Cancel where no DialogResult is set yet), and the owner disposes the dialog.
        Protected Overrides Sub Dispose(disposing As Boolean)
            If Me.Disposing Then Return
            If disposing AndAlso Modal AndAlso Visible Then
                If DialogResult = DialogResult.None Then DialogResult = DialogResult.Cancel
                Return
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class FormIconOptions
        Private ReadOnly _form As Form
        Public Sub New(form As Form)
            _form = form
        End Sub
        Public Property Image As Image
        Public Property Icon As Icon
            Get
                Return _form.Icon
            End Get
            Set(value As Icon)
                _form.Icon = value
            End Set
        End Property
        Public Property ShowIcon As Boolean
            Get
                Return _form.ShowIcon
            End Get
            Set(value As Boolean)
                _form.ShowIcon = value
            End Set
        End Property
    End Class

    Public Class XtraUserControl
        Inherits UserControl
    End Class

    Public Class XtraMessageBox
        ''' <summary>
        ''' Both overloads show the standard Windows Forms message box, not the skinned DevExpress
        ''' dialog.
        ''' </summary>
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
    End Class

    ''' <summary>Image settings of a label or button; Changed tells the owner to redraw.</summary>
    Public Class BaseImageOptions
        Public Event Changed As EventHandler
        Private _image As Image
        Private _toText As ImageAlignToText
        Public Property SvgImage As SvgImage
        Public Property LargeImage As Image
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property Location As ImageLocation
        Public Property ImageToTextAlignment As ImageAlignToText
            Get
                Return _toText
            End Get
            Set(value As ImageAlignToText)
                _toText = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>A label drawing ImageOptions.Image at its left and the text beside it.</summary>
    Public Class LabelControl
        Inherits Label
        Private ReadOnly _tip As New ToolTip
        Private _superTip As SuperToolTip
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property ImageOptions As New BaseImageOptions
        Public Property ImageAlignToText As ImageAlignToText
        Public Property ToolTipIconType As ToolTipIconType
        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
            AddHandler ImageOptions.Changed, Sub() Invalidate()
        End Sub
        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                _tip.SetToolTip(Me, If(value Is Nothing, Nothing, value.ToString()))
            End Set
        End Property
        ''' <summary>
        ''' The image is always drawn at the left edge with the text after it. ImageAlignToText,
        ''' ImageOptions.Alignment and ImageOptions.Location are ignored, and ImageOptions.SvgImage
        ''' is never drawn. DevExpress's LabelControl honours all of these.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim img = ImageOptions.Image
            If img Is Nothing Then
                MyBase.OnPaint(e)
                Return
            End If
            e.Graphics.DrawImage(img, 0, Math.Max(0, (Height - img.Height) \ 2), img.Width, img.Height)
            Dim r As New Rectangle(img.Width + 4, 0, Math.Max(0, Width - img.Width - 4), Height)
            TextRenderer.DrawText(e.Graphics, Text, Font, r, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property Appearance As New AppearanceObject
        ''' <summary>
        ''' AppearanceHovered, ButtonStyle and PaintStyle are only stored here and never change how
        ''' the button looks. DevExpress applies them when painting.
        ''' </summary>
        Public ReadOnly Property AppearanceHovered As New AppearanceObject
        Public ReadOnly Property ImageOptions As New BaseImageOptions
        Public Property ButtonStyle As BorderStyles
        Public Property PaintStyle As PaintStyles
        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
            AddHandler ImageOptions.Changed, Sub() ShowImage()
        End Sub
        Private Sub ShowImage()
            Image = ImageOptions.Image
            Select Case ImageOptions.ImageToTextAlignment
                Case ImageAlignToText.TopCenter : TextImageRelation = TextImageRelation.ImageAboveText
                Case ImageAlignToText.RightCenter : TextImageRelation = TextImageRelation.TextBeforeImage
                Case Else : TextImageRelation = TextImageRelation.ImageBeforeText
            End Select
        End Sub
    End Class

    ''' <summary>A text box whose EditValueChanging handlers may cancel a change, which restores the old text.</summary>
    Public Class TextEdit
        Inherits TextBox
        Public Event EditValueChanging As ChangingEventHandler
        Public Event EditValueChanged As EventHandler
        Private _accepted As String = ""
        Private _reverting As Boolean
        Public ReadOnly Property Properties As New RepositoryItemTextEdit
        Public Sub New()
            Properties.OwnerEdit = Me
        End Sub
        ''' <summary>
        ''' EditValue is always the text as a string here, so a number assigned to it reads back as
        ''' its ToString form. DevExpress's TextEdit keeps the assigned object as its EditValue.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If _reverting Then Return
            Dim args As New ChangingEventArgs(_accepted, Text)
            RaiseEvent EditValueChanging(Me, args)
            If args.Cancel Then
                Dim caret = Math.Max(0, SelectionStart - (Text.Length - _accepted.Length))
                _reverting = True
                Text = _accepted
                _reverting = False
                SelectionStart = Math.Min(caret, Text.Length)
                Return
            End If
            _accepted = Text
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A check box whose EditValue is its Boolean state and Properties.Caption its text.</summary>
    Public Class CheckEdit
        Inherits CheckBox
        Public ReadOnly Property Properties As New RepositoryItemCheckEdit
        Public Sub New()
            Properties.OwnerEdit = Me
            AutoSize = False
        End Sub
        Public Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(value As Object)
                Checked = CBool(value)
            End Set
        End Property
    End Class

    Public Class ComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As New RepositoryItemComboBox
        Public Sub New()
            Properties.OwnerEdit = Me
        End Sub
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) AndAlso DropDownStyle = ComboBoxStyle.DropDownList Then
                    SelectedIndex = -1
                Else
                    MyBase.Text = value
                End If
            End Set
        End Property
    End Class

    ''' <summary>A progress bar (0..100) whose EditValue accumulates fractions, as in EditValue += 100 / n.</summary>
    Public Class ProgressBarControl
        Inherits ProgressBar
        Private _value As Double
        Public ReadOnly Property Properties As New RepositoryItemProgressBar
        Public Sub New()
            Maximum = 100
        End Sub
        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = If(value Is Nothing, 0, CDbl(value))
                Me.Value = CInt(Math.Max(Minimum, Math.Min(Maximum, _value)))
            End Set
        End Property
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
        Public Sub New()
            AddHandler AppearanceCaption.Changed, Sub() AppearanceCaption.ApplyTo(Me)
        End Sub
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraScrollableControl
        Inherits Panel
        Public Property AlwaysScrollActiveControlIntoView As Boolean
        Public Sub New()
            AutoScroll = True
        End Sub
    End Class

    ''' <summary>A track bar (0..10) raising EditValueChanged when its Value moves.</summary>
    Public Class ZoomTrackBarControl
        Inherits TrackBar
        Public Event EditValueChanged As EventHandler
        Public ReadOnly Property Properties As New RepositoryItemZoomTrackBar
        Public Property MenuManager As Object
        Public Sub New()
            Maximum = 10
            TickStyle = TickStyle.None
            AutoSize = False
            ' Mono's TrackBar raises ValueChanged without calling OnValueChanged.
            AddHandler ValueChanged, Sub() RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub
        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = CInt(value)
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Glyph
        Combo
        Close
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Enum BorderStyles
        [Default]
        NoBorder
        HotFlat
    End Enum

    Public Enum PaintStyles
        [Default]
        Light
    End Enum

    Public Enum CheckBoxStyle
        [Default]
        SvgToggle1
    End Enum

    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class

    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)

    Public Class EditorButtonImageOptions
        Public Property Image As Image
    End Class

    Public Class EditorButton
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean,
                       isLeft As Boolean, imageOptions As EditorButtonImageOptions, shortcut As KeyShortcut,
                       appearance As SerializableAppearanceObject, appearanceHovered As SerializableAppearanceObject,
                       appearancePressed As SerializableAppearanceObject, appearanceDisabled As SerializableAppearanceObject,
                       toolTip As String, tag As Object, superTip As SuperToolTip, toolTipAnchor As ToolTipAnchor)
            Me.Kind = kind
            Me.Caption = caption
            Me.Enabled = enabled
            Me.Visible = visible
            Me.ImageOptions = imageOptions
        End Sub
        Public ReadOnly Property Kind As ButtonPredefines
        Public Property Caption As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property ImageOptions As New EditorButtonImageOptions
    End Class

    Public Class EditorButtonCollection
        Inherits List(Of EditorButton)
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Editor settings shared by a control's Properties and by grid/tree column editors.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        ''' <summary>The editor control these settings belong to, when there is one.</summary>
        Public Property OwnerEdit As Control
        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceFocused As New AppearanceObject
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class MaskProperties
        Public Property EditMask As String
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Private _maxLength As Integer
        Public ReadOnly Property Mask As New MaskProperties
        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(value As Integer)
                _maxLength = value
                ' A MaxLength of zero or less caps the text box at 32767 characters, the Windows
                ' Forms default. In DevExpress a MaxLength of 0 means no limit.
                If TypeOf OwnerEdit Is TextBox Then DirectCast(OwnerEdit, TextBox).MaxLength = If(value <= 0, 32767, value)
            End Set
        End Property
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public ReadOnly Property Buttons As New EditorButtonCollection
        Public Overridable Property TextEditStyle As TextEditStyles
    End Class

    ''' <summary>Items are the owning combo box's items when there is one.</summary>
    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Private ReadOnly _items As New ComboBox.ObjectCollection(New ComboBox)
        Public Property AllowDropDownWhenReadOnly As DefaultBoolean
        Public Property UseReadOnlyAppearance As Boolean = True
        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return If(TypeOf OwnerEdit Is ComboBox, DirectCast(OwnerEdit, ComboBox).Items, _items)
            End Get
        End Property
        Public Overrides Property TextEditStyle As TextEditStyles
            Get
                Return MyBase.TextEditStyle
            End Get
            Set(value As TextEditStyles)
                MyBase.TextEditStyle = value
                If TypeOf OwnerEdit Is ComboBox Then
                    DirectCast(OwnerEdit, ComboBox).DropDownStyle = If(value = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                End If
            End Set
        End Property
    End Class

    Public Class RepositoryItemFontEdit
        Inherits RepositoryItemComboBox
    End Class

    Public Class RepositoryItemPageNumberEdit
        Inherits RepositoryItemTextEdit
        Public Property TotalPageCount As Integer
    End Class

    Public Class CheckEditImageOptions
        Public Property ImageChecked As Image
        Public Property ImageIndexChecked As Integer = -1
        Public Property ImageIndexGrayed As Integer = -1
        Public Property ImageIndexUnchecked As Integer = -1
    End Class

    Public Class CheckBoxOptions
        Public Property Style As CheckBoxStyle
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Private _caption As String
        Public ReadOnly Property ImageOptions As New CheckEditImageOptions
        Public ReadOnly Property CheckBoxOptions As New CheckBoxOptions
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                If OwnerEdit IsNot Nothing Then OwnerEdit.Text = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemZoomTrackBar
        Inherits RepositoryItem
    End Class

End Namespace

Namespace DevExpress.XtraEditors.TableLayout

    Public Class TableDefinitionLength
        Public Property Value As Double
    End Class

    Public Class TableColumnDefinition
        Public ReadOnly Property Length As New TableDefinitionLength
    End Class

    Public Class TableRowDefinition
        Public ReadOnly Property Length As New TableDefinitionLength
    End Class

End Namespace
