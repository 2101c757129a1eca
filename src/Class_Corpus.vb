Imports System.Text.RegularExpressions
''' <summary>
''' Instance Corpus : Un paragraphe contenant un titre de description/localisation
''' </summary>
Public Class Class_Corpus
    Implements IDisposable

#Region "Attributs"
    Private m_id As Integer
    Private m_pere_id As Integer
    Private m_corps As String
    Private m_EnTete As String
    Private m_description As Boolean
    Private m_localisation As Boolean
    Private m_possede_ambiguite As Boolean
    Private m_paragraphe As Class_Paragraphe

#End Region

#Region "Constructeur"
    ''' <summary>
    ''' Constructeur classique d'un Corpus
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Paragraph As Class_Paragraphe, ByVal ListSeparateurs As List(Of String), ByVal EnsembleSeparateurs As String)
        Me.m_description = False
        Me.m_localisation = False
        Me.m_id = ID
        Me.m_paragraphe = Paragraph
    End Sub

    ''' <summary>
    ''' Constructeur brut d'un Corpus vide
    ''' </summary>
    Public Sub New(ByVal ID As Integer)
        Me.m_description = False
        Me.m_localisation = False
        Me.m_id = ID
    End Sub

#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Identifiant du Corpus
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
    ''' Corps du Corpus
    ''' </summary>
    Public Property CorpsEntier As String
        Get
            Return Me.m_corps
        End Get
        Set(value As String)
            Me.m_corps = value
        End Set
    End Property

    ''' <summary>
    ''' Entete du Corpus, possède les titres et enchaînements de titres
    ''' </summary>
    Public Property EnTete As String
        Get
            Return Me.m_EnTete
        End Get
        Set(value As String)
            Me.m_EnTete = value
        End Set
    End Property

    ''' <summary>
    ''' Confirmation de sa présence en Description
    ''' </summary>
    Public Property Description As Boolean
        Get
            Return Me.m_description
        End Get
        Set(value As Boolean)
            Me.m_description = value
        End Set
    End Property

    ''' <summary>
    ''' Savoir si le Corpus possède des possibles ambiguités
    ''' </summary>
    Public Property Possede_Ambiguite As Boolean
        Get
            Return Me.m_possede_ambiguite
        End Get
        Set(value As Boolean)
            Me.m_possede_ambiguite = value
        End Set
    End Property

    ''' <summary>
    ''' Identifiant du parent
    ''' </summary>
    Public Property Pere As Integer
        Get
            Return Me.m_pere_id
        End Get
        Set(value As Integer)
            Me.m_pere_id = value
        End Set
    End Property

    ''' <summary>
    ''' Confirmation de sa présence en Localisation
    ''' </summary>
    Public Property Localisation As Boolean
        Get
            Return Me.m_localisation
        End Get
        Set(value As Boolean)
            Me.m_localisation = value
        End Set
    End Property

    Public Property Paragraph As Class_Paragraphe
        Get
            Return Me.m_paragraphe
        End Get
        Set(value As Class_Paragraphe)
            Me.m_paragraphe = value
        End Set
    End Property

#End Region

#Region "Methodes"
    ''' <summary>
    ''' Takes the first match of RegexTestTitre in Text as the header and keeps the whole text as
    ''' the body. RegexTestTitre must not be Nothing, and a failed match gives an empty header.
    ''' </summary>
    Public Sub DefinirTitre(ByVal RegexTestTitre As Regex, ByVal RegexTestTitre_Recupere_Elements_Avant_Titre As Regex, ByVal EnsembleSeparateurs As String, ByVal Text As String)
        Dim Titre_defini As String = RegexTestTitre.Match(Text).ToString()

        ' Whitespace is removed first, then every separator becomes ".", so EnTete always uses "."
        ' whatever the document used. With EnsembleSeparateurs "\-|\/", "1 - 2/3" gives "1.2.3".
        ' DefinirPere and GetPeres rely on this dot form.
        Titre_defini = Regex.Replace(Regex.Replace(Titre_defini, "\s", ""), EnsembleSeparateurs, ".")
        ' Only headers with a zero-padded part, such as "01.2" or "1.05", go through
        ' FiltrerTitreParagraphe.
        If Class_Regex.Regex_Forme_Zero_Nombre.IsMatch(Titre_defini) Then
            Titre_defini = Class_Paragraphe.FiltrerTitreParagraphe(Titre_defini)
        End If

        Me.EnTete = Titre_defini
        Me.CorpsEntier = Text
    End Sub

    ''' <summary>
    ''' Permet de retourner le père du Corpus dans une Liste donnée (nécessite une liste de titre du parent (List(Of String)), la liste de tous les corpus (List(Of Class_Corpus)) et  ne retourne peut se retrouver en racine (0)
    ''' </summary>
    Public Shared Function DefinirPere(ByVal Corpus As Class_Corpus, ByVal List_Titres As List(Of String), ByVal List_Separateurs As List(Of String), ByVal EnsembleSeparateurs As String) As Integer
        ' The parent title is EnTete up to its last "." so "1.2.3" gives "1.2". The result is that
        ' title's position in List_Titres plus one. 0 means root: the header has no "." or the
        ' parent is not listed. With duplicate titles IndexOf picks the first.
        Dim Titre As String = Corpus.EnTete

        If Not Titre.Contains(".") Then
            Return 0
        Else
            If List_Titres.Contains(Titre.Substring(0, Titre.LastIndexOf("."))) Then
                Return List_Titres.IndexOf(Titre.Substring(0, Titre.LastIndexOf("."))) + 1
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Permet de retourner tout les pères possibles du corpus (définissable par la fonction DefinirPere) possèdent la structure d'un Numérotation continue (1/2/3) uniquement <para />
    ''' Nécessite comme variables :  <para />
    ''' - Le Corpus de Base <para />
    ''' - La liste de tout les Corpus (List(Of Class_Corpus)) <para />
    ''' - La Liste de tout les titres enregistré (List(Of String)) <para />
    ''' - La liste des séparateurs <para />
    ''' - L'ensemble des séparateurs pret pour Regex
    ''' </summary>
    Public Shared Function GetPeres(ByVal Corpus As Class_Corpus, ByVal List_Corpus As List(Of Class_Corpus), List_Titres As List(Of String), ByVal List_Separateurs As List(Of String), ByVal EnsembleSeparateurs As String) As List(Of Integer)
        ' Returns zero-based positions: the corpus itself first (ID - 1), then each ancestor,
        ' nearest first. Titles "1", "1.1", "1.1.2" with ID 3 give 2, 1, 0. Position i of
        ' List_Titres must describe List_Corpus(i). With that alignment the loop ends, because
        ' each parent title is shorter than its child's.
        If Corpus IsNot Nothing Then
            Dim NewList As New List(Of Integer)
            Dim Index As Integer = Corpus.ID
            Dim Titre As String = ""
            Do
                NewList.Add(Index - 1)
                Titre = Corpus.EnTete
                If Not Titre.Contains(".") Then
                    Index = 0
                Else
                    If List_Titres.Contains(Titre.Substring(0, Titre.LastIndexOf("."))) Then
                        Index = List_Titres.IndexOf(Titre.Substring(0, Titre.LastIndexOf("."))) + 1
                        Corpus = List_Corpus.Item(Index - 1)
                    Else
                        Index = 0
                    End If
                End If
            Loop While Index <> 0

            Return NewList
        Else
            ' Nothing, not an empty list, when no Corpus is given.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Permet de retournner le Corpus associé à un paragraphe précis donné sous forme de liste (List(Of Class_Corpus))
    ''' </summary>
    Public Shared Function GetCorpus(ByVal Par As Class_Paragraphe, ByVal ListCorpus As List(Of Class_Corpus)) As Class_Corpus
        If Par.Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse Par.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer OrElse Par.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
            Dim Index As Integer = 0
            ' The scan stops at the first corpus past Par, so ListCorpus must be sorted by
            ' ascending ParagrapheIndex. Otherwise a later match is never reached and Nothing is
            ' returned.
            While Index <= ListCorpus.Count - 1 AndAlso Par.ParagrapheIndex >= ListCorpus.Item(Index).Paragraph.ParagrapheIndex
                If Par.ParagrapheIndex = ListCorpus.Item(Index).Paragraph.ParagrapheIndex Then
                    Return ListCorpus.Item(Index)
                End If
                Index += 1
            End While
            Return Nothing
        End If
        Return Nothing
    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Disposing the Corpus also disposes its Class_Paragraphe, if any, so that paragraph can't be used
    ''' through other references afterwards. Once disposedValue is set, later calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Me.m_id = Nothing
            Me.m_pere_id = Nothing
            Me.m_corps = Nothing
            Me.m_EnTete = Nothing
            Me.m_description = Nothing
            Me.m_localisation = Nothing
            If Me.m_paragraphe IsNot Nothing Then Me.m_paragraphe.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#End Region

End Class
