''' <summary>
''' """Outils permettant de faire fonctionner le module d'importation de descriptif d'une fiche carto
''' </summary>
Public Class Class_Parametres_import
    Implements IDisposable

#Region "Attributs"

    ''' <summary>
    ''' Class_Regex reads these settings once in its constructor, so later changes don't affect
    ''' regexes already built. Location names go raw into an alternation anchored at line start.
    ''' Regex symbols in a name therefore take effect, and "Lieu" also matches "Lieux".
    ''' </summary>
    Private _ListLocalisation As List(Of String)
    ''' <summary>
    ''' Must hold at least one entry, because Class_Regex calls Last on it and that throws on an
    ''' empty list. Each entry gets one leading backslash, so a symbol like "-" becomes the literal
    ''' "\-".
    ''' </summary>
    Private _ListSeparateur As List(Of String)
    Private _ListPrefixes As List(Of String)
    ''' <summary>
    ''' Only read when Lire_Suffixes is True, and then it must not be empty because Last throws.
    ''' Entries go raw into the pattern, joined with "|".
    ''' </summary>
    Private _ListSuffixes As List(Of String)
    Private _Lire_Prefixes As Boolean = False
    ''' <summary>
    ''' When True, every regex built by Class_Regex gets IgnoreCase.
    ''' </summary>
    Private _Lire_casse As Boolean = False
    Private _Lire_tableau As Boolean = False
    Private _Chemin_Sauvegarde As String
    Private _Supprimer_Field As Boolean
    Private _Lire_Suffixes As Boolean

#End Region

#Region "Constructeur"
    ''' <summary>
    ''' Defaults are empty lists, every reading option off except Supprimer_Field, and an empty save
    ''' path. A Class_Regex can't be built from these defaults until a separator is added.
    ''' </summary>
    Public Sub New()

        Me._ListLocalisation = New List(Of String)
        Me._ListSeparateur = New List(Of String)
        Me._ListPrefixes = New List(Of String)
        Me._ListSuffixes = New List(Of String)
        Me._Lire_Prefixes = False
        Me._Lire_casse = False
        Me._Lire_tableau = False
        Me._Lire_Suffixes = False
        Me._Supprimer_Field = True
        Me._Chemin_Sauvegarde = ""
    End Sub


#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Liste des Noms de localisation
    ''' </summary>
    Public Property ListLocalisation As List(Of String)
        Get
            Return Me._ListLocalisation
        End Get
        Set(value As List(Of String))
            Me._ListLocalisation = value
        End Set
    End Property

    ''' <summary>
    ''' Liste des Séparateurs de titre
    ''' </summary>
    Public Property ListSeparateur As List(Of String)
        Get
            Return Me._ListSeparateur
        End Get
        Set(value As List(Of String))
            Me._ListSeparateur = value
        End Set
    End Property

    ''' <summary>
    ''' Liste de mot pouvant se placer en début de titre
    ''' </summary>
    Public Property ListPrefixes As List(Of String)
        Get
            Return Me._ListPrefixes
        End Get
        Set(value As List(Of String))
            Me._ListPrefixes = value
        End Set
    End Property


    Public Property ListSuffixes As List(Of String)
        Get
            Return Me._ListSuffixes
        End Get
        Set(value As List(Of String))
            Me._ListSuffixes = value
        End Set
    End Property


    Public Property Lire_tableau As Boolean
        Get
            Return Me._Lire_tableau
        End Get
        Set(value As Boolean)
            Me._Lire_tableau = value
        End Set
    End Property


    ''' <summary>
    ''' Savoir si le lecteur devra lire les titres en ignorant la casse
    ''' </summary>
    Public Property Lire_casse As Boolean
        Get
            Return Me._Lire_casse
        End Get
        Set(value As Boolean)
            Me._Lire_casse = value
        End Set
    End Property

    ''' <summary>
    ''' Savoir si le lecteur devra lire les préfixes ou non
    ''' </summary>
    Public Property Lire_Prefixes As Boolean
        Get
            Return Me._Lire_Prefixes
        End Get
        Set(value As Boolean)
            Me._Lire_Prefixes = value
        End Set
    End Property
    ''' <summary>
    ''' Savoir si le lecteur devra lire les suffixes ou non
    ''' </summary>
    Public Property Lire_Suffixes As Boolean
        Get
            Return Me._Lire_Suffixes
        End Get
        Set(value As Boolean)
            Me._Lire_Suffixes = value
        End Set
    End Property

    Public Property Supprimer_Field As Boolean
        Get
            Return Me._Supprimer_Field
        End Get
        Set(value As Boolean)
            Me._Supprimer_Field = value
        End Set
    End Property

    ''' <summary>
    ''' Chemin de sauvegarde
    ''' </summary>
    Public Property Chemin_Sauvegarde As String
        Get
            Return Me._Chemin_Sauvegarde
        End Get
        Set(value As String)
            Me._Chemin_Sauvegarde = value
        End Set
    End Property
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Me._Lire_Prefixes = False
            Me._Lire_casse = False
            Me._Lire_tableau = False
            Me._Lire_Suffixes = False
            ' Assigning Nothing to a Boolean gives False.
            Me._Supprimer_Field = Nothing
            Me._Chemin_Sauvegarde = Nothing
        End If
        Me.disposedValue = True
    End Sub

#End Region

End Class
