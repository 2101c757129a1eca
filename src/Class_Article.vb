Public Class Class_Article

    ''' <summary>
    ''' This counter is shared by every article and is bumped before use, so the first ID is 4. It
    ''' is never reset between documents.
    ''' </summary>
    Private Shared clef As Integer = 3
    Private m_id As Integer
    Private m_pere_id As Integer
    Private m_EnTete As String
    Private m_corps As String
    Private m_description As Class_Description
    Private m_localisation As Class_Localisation
    Private m_id_prefixe As Integer = 0
    Private m_id_suffixe As Integer = 0
    Private m_mis_a_jour As Boolean = False
    Private m_regex_titre As Text.RegularExpressions.Regex
    Private m_Ensemble_sep_regex As String
    Private m_list_sep As List(Of String) = New List(Of String)

    Public Sub New(Text As String, Document As Class_Document)
        clef += 1
        ID = clef
        m_regex_titre = Document.Regex_Import.RegexTestTitre
        m_list_sep = Document.Regex_Import.Parametres.ListSeparateur
        m_Ensemble_sep_regex = Document.Regex_Import.EnsembleSeparateurs
        DefinirTitre(Text, Document.Regex_Import.RegexTestTitre, Document.Regex_Import.RegexSavoirPresencePrefixe, Document.Regex_Import.RegexRecupererToutTitre, Document.Regex_Import.Parametres.ListPrefixes, Document.Regex_Import.Parametres.ListSuffixes)
    End Sub

    Public Property ID As Integer
        Get
            Return m_id
        End Get
        Set(value As Integer)
            m_id = value
        End Set
    End Property
    Public Property Corps As String
        Get
            Return m_corps
        End Get
        Set(value As String)
            m_corps = value
        End Set
    End Property
    Public Property EnTete As String
        Get
            Return m_EnTete
        End Get
        Set(value As String)
            m_EnTete = value
        End Set
    End Property
    Public Property Description As Class_Description
        Get
            Return m_description
        End Get
        Set(value As Class_Description)
            m_description = value
        End Set
    End Property
    Public Property Pere As Integer
        Get
            Return m_pere_id
        End Get
        Set(value As Integer)
            m_pere_id = value
        End Set
    End Property
    Public Property Localisation As Class_Localisation
        Get
            Return m_localisation
        End Get
        Set(value As Class_Localisation)
            m_localisation = value
        End Set
    End Property
    Public Property Id_Prefixe As Integer
        Get
            Return m_id_prefixe
        End Get
        Set(value As Integer)
            m_id_prefixe = value
        End Set
    End Property
    Public Property Id_Suffixe As Integer
        Get
            Return m_id_suffixe
        End Get
        Set(value As Integer)
            m_id_suffixe = value
        End Set
    End Property
    Public Property Mise_A_Jour As Boolean
        Get
            Return m_mis_a_jour
        End Get
        Set(value As Boolean)
            m_mis_a_jour = value
        End Set
    End Property

    'Methode qui définit l'entete et le corps de l'article.. Paramètres : Le texte a analyser, l'expression regex du titre
    Public Overloads Sub DefinirTitre(Text As String, RegexTestTitre As Text.RegularExpressions.Regex, Regex_Savoir_Si_Prefixe As Text.RegularExpressions.Regex, RegexTestTitre_Recupere_Elements_Avant_Titre As Text.RegularExpressions.Regex, ByRef List_Prefixes As List(Of String), ByRef List_suffixe As List(Of String))
        'Recupe le titre de l'article grâce à l'expression régulière
        Dim TextTitre As String = RegexTestTitre.Match(Text).ToString
        'Cas où le titre serait un nombre avec plusieurs zéros devant
        If (Class_Regex.Regex_Forme_Zero_Nombre.IsMatch(TextTitre)) Then
            TextTitre = Class_Paragraphe.FiltrerTitreParagraphe(TextTitre)
        End If
        'Cas où le titre contient un préfixe
        If Not Regex_Savoir_Si_Prefixe Is Nothing AndAlso Regex_Savoir_Si_Prefixe.IsMatch(Text) AndAlso List_Prefixes.Contains(Regex_Savoir_Si_Prefixe.Match(Text).ToString) Then
            ' Adds 2 so that 0 keeps meaning "no prefix". For example, the first entry in
            ' List_Prefixes gives 2 and the second gives 3.
            m_id_prefixe = List_Prefixes.IndexOf(Regex_Savoir_Si_Prefixe.Match(Text).ToString) + 2
        End If
        'Cas où le titre contient un suffixe
        Dim TextTitre_suffixe As String = TextTitre
        If TextTitre_suffixe.Contains(".") Then
            ' Keeps only what follows the last dot, for example "02.BBIS" gives "BBIS". Other
            ' separators are not split on here.
            TextTitre_suffixe = TextTitre_suffixe.Substring(TextTitre_suffixe.LastIndexOf(".") + 1, TextTitre_suffixe.Length - (TextTitre_suffixe.LastIndexOf(".") + 1))
        End If
        Dim Regex_suffixe As New Text.RegularExpressions.Regex("[A-Za-z]+")
        If Regex_suffixe.IsMatch(TextTitre_suffixe) AndAlso List_suffixe.Contains(Regex_suffixe.Match(TextTitre_suffixe).ToString) Then
            ' Uses the same +2 offset as the prefix, so 0 means no suffix.
            m_id_suffixe = List_suffixe.IndexOf((Regex_suffixe.Match(TextTitre_suffixe).ToString)) + 2
        End If
        'Enlever les espaces
        TextTitre = System.Text.RegularExpressions.Regex.Replace(TextTitre, "\s", "")
        EnTete = TextTitre
        ' If nothing matches, the match length is 0 and Corps keeps the whole text.
        Corps = Text.Substring(RegexTestTitre_Recupere_Elements_Avant_Titre.Match(Text).ToString.Length)
    End Sub

    Public Overloads Sub DefinirDescription(Text As String)
        'Definit l'objet Description
        Description = New Class_Description(Text)
    End Sub

    Public Overloads Sub DefinirLocalisation(Text As String, ExpressionRegex As String)
        'Recupere le match Regex de la Localisation
        Dim Regex_Localisation As New System.Text.RegularExpressions.Regex(ExpressionRegex)
        Dim MatchRegex As System.Text.RegularExpressions.Match = Regex_Localisation.Match(Text)
        'Instancie l'objet Localisation
        Localisation = New Class_Localisation(ID, Text.Substring(MatchRegex.Length))
    End Sub

    Public Function GetNumero()
        Dim value As String = m_regex_titre.Match(EnTete).ToString
        ' All separators become "." first, so only the last segment is read. For example,
        ' "1-2-03B" becomes "1.2.03B" and returns "03". If there are no digits, it returns "".
        value = Text.RegularExpressions.Regex.Replace(Text.RegularExpressions.Regex.Replace(value, "\s", ""), m_Ensemble_sep_regex, ".")
        'Cas où le Titre contient un suffixe ex: 02.BBIS
        If value.Contains(".") Then
            Return Text.RegularExpressions.Regex.Match(value.Substring(value.LastIndexOf(".") + 1, value.Length - (value.LastIndexOf(".") + 1)), "\d+").ToString

        Else
            Return Text.RegularExpressions.Regex.Match(value, "\d+").ToString
        End If
    End Function

    Public Function GetMaj()
        If Mise_A_Jour Then
            ' Returns "2" when the article was updated and "0" otherwise.
            Return "2"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' Finds the parent ID by comparing separator counts in EnTete. For example, if the last title
    ''' is "1.2" (one separator) and the new one is "1.2.3" (two), the parent is "1.2". If the new
    ''' one is "1.3" (one), the last title is dropped and the one before it is checked. Titles are
    ''' removed from List_Titres as it goes, so the caller's list is changed.
    ''' </summary>
    Public Shared Function TrouverPere(Titre As Class_Article, List_Titres As List(Of Class_Article), Liste_separateur As List(Of String))
        'Dans le cas où il n'y a pas encore de titres dans la liste, les nouveaux titres deviennent Fils de articles
        If List_Titres.Count = 0 Then
            ' The value 2 stands for the root. Generated IDs start at 4, so they never equal it.
            Return 2
        End If

        'Cas ou liste_titres contient des articles
        Dim NbreSepa_Dernier As Integer = 0
        Dim NbreSepa_TitreAnalyse As Integer = 0

        'Connaitre le nombre de séparateurs du dernier Titre dans la liste
        For Each lettre As Char In List_Titres.Last.EnTete
            ' Each character is looked up on its own, so only single-character separators are
            ' counted.
            If Liste_separateur.Contains(lettre) Then
                NbreSepa_Dernier += 1
            End If
        Next

        'Connaitre le nombre de séparateurs du Titre soumis
        For Each lettre As Char In Titre.EnTete
            If Liste_separateur.Contains(lettre) Then
                NbreSepa_TitreAnalyse += 1
            End If
        Next

        'Si le titre soumis a autant voire plus de séparateurs que le dernier titre ajouté, on cherche récursivement parmi ses prédécesseurs
        If NbreSepa_Dernier >= NbreSepa_TitreAnalyse Then
            List_Titres.Remove(List_Titres.Last)
            Return TrouverPere(Titre, List_Titres, Liste_separateur)
        Else
            Return List_Titres.Last.ID
        End If
    End Function
End Class
