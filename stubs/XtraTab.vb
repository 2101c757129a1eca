' Stand-in for DevExpress XtraTab: a Windows Forms TabControl with the designer's settings.
Imports DevExpress.Utils

Namespace DevExpress.XtraTab

    Public Enum TabHeaderLocation
        Top = TabAlignment.Top
        Left = TabAlignment.Left
        Right = TabAlignment.Right
        Bottom = TabAlignment.Bottom
    End Enum

    Public Enum TabOrientation
        [Default]
        Horizontal
        Vertical
    End Enum

    Public Class PageAppearance
        Public ReadOnly Property Header As New AppearanceObject
        Public ReadOnly Property HeaderActive As New AppearanceObject
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Public Shadows ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearancePage As New PageAppearance
        Public Property HeaderOrientation As TabOrientation
        ''' <summary>
        ''' Only stored in this stub. DevExpress hides the tab headers when this is False.
        ''' </summary>
        Public Property ShowTabHeader As DefaultBoolean
        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return CType(Alignment, TabHeaderLocation)
            End Get
            Set(value As TabHeaderLocation)
                Alignment = CType(value, TabAlignment)
            End Set
        End Property
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                SelectedTab = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage
        ''' <summary>
        ''' Only stored in this stub, which draws no close button, unlike DevExpress.
        ''' </summary>
        Public Property ShowCloseButton As DefaultBoolean
    End Class

End Namespace
