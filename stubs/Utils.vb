' Stand-in for DevExpress Utils: appearances, tooltips, images (SVG, image collections), menus, behaviours.
' Only what src/ and the other stand-ins use; pictures are blank white placeholders.
Imports System.Globalization

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum ToolTipIconType
        None
        Hand
    End Enum

    Public Enum ToolTipAnchor
        [Default]
    End Enum

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseBorderColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseImage As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
    End Class

    ''' <summary>Appearance settings; Changed lets the owning control apply font and colours.</summary>
    Public Class AppearanceObject
        Public Event Changed As EventHandler
        Private _font As Font, _fore As Color, _back As Color
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        ''' <summary>
        ''' BackColor2, BorderColor, Options and TextOptions are only stored in this stub, and
        ''' setting them raises no Changed, unlike DevExpress, where changing any appearance setting
        ''' raises Changed.
        ''' </summary>
        Public Property BackColor2 As Color
        Public Property BorderColor As Color
        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Copies the set font and colours onto a control.</summary>
        Public Sub ApplyTo(c As Control)
            ' The Use flags in Options are ignored here, so any font or colour that has been set
            ' is copied whatever those flags hold, whereas DevExpress applies an appearance
            ' setting only when its Use option is on.
            If _font IsNot Nothing Then c.Font = _font
            If Not _fore.IsEmpty Then c.ForeColor = _fore
            If Not _back.IsEmpty Then c.BackColor = _back
        End Sub
    End Class

    Public Class SerializableAppearanceObject
        Inherits AppearanceObject
    End Class

    Public Class ToolTipItem
        Public Property Text As String
        Public Property LeftIndent As Integer
    End Class

    Public Class ToolTipTitleItem
        Inherits ToolTipItem
    End Class

    Public Class SuperToolTip
        Public ReadOnly Property Items As New List(Of ToolTipItem)
        Public Overrides Function ToString() As String
            Return String.Join(vbCrLf, Items.Select(Function(i) i.Text))
        End Function
    End Class

    Public Class KeyShortcut
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As Keys
    End Class

    ''' <summary>Images of an ImageCollection; names are only remembered.</summary>
    Public Class ImageCollectionImages
        Inherits List(Of Image)
        Public ReadOnly Property Keys As New Dictionary(Of Integer, String)
        Public Sub SetKeyName(index As Integer, name As String)
            Keys(index) = name
        End Sub
    End Class

    ''' <summary>Resource form of an image list: here just how many blank images it holds ("N" in the .resx).</summary>
    <TypeConverter(GetType(ImageCollectionStreamerConverter))>
    Public Class ImageCollectionStreamer
        Public Property Count As Integer
    End Class

    Public Class ImageCollectionStreamerConverter
        Inherits TypeConverter
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            Return New ImageCollectionStreamer With {.Count = Integer.Parse(CStr(value).Trim(), CultureInfo.InvariantCulture)}
        End Function
    End Class

    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Property ImageSize As New Size(16, 16)
        Public ReadOnly Property Images As New ImageCollectionImages
        ''' <summary>Setting the stream fills Images with that many blank white pictures of ImageSize.</summary>
        Public Property ImageStream As ImageCollectionStreamer
            Get
                Return New ImageCollectionStreamer With {.Count = Images.Count}
            End Get
            Set(value As ImageCollectionStreamer)
                Images.Clear()
                For i = 1 To value.Count
                    Dim b As New Bitmap(ImageSize.Width, ImageSize.Height)
                    Using g = Graphics.FromImage(b)
                        g.Clear(Color.White)
                    End Using
                    Images.Add(b)
                Next
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Svg

    ''' <summary>An SVG picture kept as its text; the .resx gives it as a string.</summary>
    <TypeConverter(GetType(SvgImageConverter))>
    Public Class SvgImage
        Public Property Xml As String
    End Class

    Public Class SvgImageConverter
        Inherits TypeConverter
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            Return New SvgImage With {.Xml = CStr(value)}
        End Function
    End Class

End Namespace

Namespace DevExpress.Utils.Menu

    Public Class DXMenuItem
        Public Event Click As EventHandler
        Public Property Caption As String
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class DXSubMenuItem
        Inherits DXMenuItem
        Public ReadOnly Property Items As New List(Of DXMenuItem)
    End Class

End Namespace

Namespace DevExpress.Utils.Behaviors

    Public Class BehaviorManager
        Inherits Component
        Implements ISupportInitialize
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
