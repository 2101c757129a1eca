''' <summary>
''' Classe contenant une description
''' </summary>
Public Class Class_Description
#Region "Attributs"
    Private m_id As Integer
    Private m_description As String
    ''' <summary>
    ''' Shared by all instances. IDs run 1, 2, 3… in creation order across every import in the
    ''' process, and this class never resets the counter.
    ''' </summary>
    Private Shared NbInstance As Integer = 1
#End Region

#Region "Constructeur"
    Public Sub New(ByVal Text As String)
        Me.m_id = NbInstance
        NbInstance += 1
        Me.m_description = Text
    End Sub
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' ID de la d'introduction
    ''' </summary>
    Public Property ID As Integer
        Get
            Return Me.m_id
        End Get
        Set(value As Integer)
            ' Setting ID does not move the counter, so a value set here can equal an ID handed out
            ' later.
            Me.m_id = value
        End Set
    End Property

    ''' <summary>
    ''' Texte de la description
    ''' </summary>
    Public Property Description As String
        Get
            Return Me.m_description
        End Get
        Set(value As String)
            Me.m_description = value
        End Set
    End Property
#End Region
End Class
