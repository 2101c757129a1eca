''' <summary>
''' Classe contenant une localisation
''' </summary>
Public Class Class_Localisation

#Region "Attributs"
    Private m_id As Integer
    Private m_localisation As String
#End Region

#Region "Constructeur"
    ''' <summary>
    ''' The caller supplies the ID. Unlike Class_Description there is no automatic numbering, so
    ''' keeping IDs unique is up to the caller.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal Text As String)
        Me.m_id = id
        Me.m_localisation = Text
    End Sub
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' ID de la localisation
    ''' </summary>
    Public Property ID As Integer
        Get
            Return Me.m_id
        End Get
        Set(value As Integer)
            Me.m_id = value
        End Set
    End Property

    ''' <summary>
    ''' Texte de la localisation
    ''' </summary>
    Public Property Localisation As String
        Get
            Return Me.m_localisation
        End Get
        Set(value As String)
            Me.m_localisation = value
        End Set
    End Property
#End Region
End Class
