' Builds, from one Class_Parametres_import, the regular expressions that find numbered titles and
' localisation headings at the start of a line. It also holds shared patterns for splitting a
' title number. The constructor reads the parameters once, and patterns whose settings are off
' stay Nothing, so callers must test them before use. Class_Corpus.DefinirTitre combines
' RegexTestTitre, EnsembleSeparateurs and Regex_Forme_Zero_Nombre to turn a matched number into a
' dotted title.
Imports System.Text.RegularExpressions

Public Class Class_Regex
    Implements IDisposable


#Region "Attributs"
    ''' <summary>
    ''' Finds a number segment that opens with a zero, at the start or right after a dot: "01.2"
    ''' gives "01" and "1.05" gives "05". "10" and "1.0" don't match, since the zero must open the
    ''' segment and be followed by a digit.
    ''' </summary>
    Public Shared Regex_Forme_Zero_Nombre As New Regex("(^|(?<=\.))0\d+")
    ''' <summary>
    ''' Picks the last number of a chain, with any trailing letters. The lookahead rejects a match
    ''' followed by a dot, digit or letter, so in "2.3.4b" the "2" and "3" fail and the result is
    ''' "4b". In "12.3" the candidates "12" and "1" are rejected, giving "3".
    ''' </summary>
    Public Shared Regex_Recuperer_Fin_Titre As New Regex("\d+[A-Za-z]*(?!(\.|\d|[A-Za-z]))")
    ''' <summary>
    ''' Same as [0-9]+, so Match returns the first run of digits, e.g. "12" in "Art 12.3".
    ''' </summary>
    Public Shared Regex_Savoir_Chiffres_Debut As New Regex("[0-9][0-9]*")

    ''' <summary>
    ''' Set once by the constructor from m_param and never rebuilt afterwards.
    ''' </summary>
    Dim m_regexTitreLocalisation As Regex
    Dim m_titre As Regex
    Dim m_savoir_si_prefixe As Regex
    Dim m_tout_recuperer As Regex
    Dim m_param As Class_Parametres_import

    ''' <summary>
    ''' Bare alternations with no surrounding parentheses. Every pattern here wraps them in a group,
    ''' and Class_Corpus.DefinirTitre passes the separator one straight to Regex.Replace.
    ''' </summary>
    Dim m_ensemble_pret_regex_separateurs As String
    Dim m_ensemble_suffixe_regex As String
#End Region

#Region "Constructeur"
    Public Sub New(ByVal Param As Class_Parametres_import)
        Me.m_param = Param
        ' SetEnsemblesRegex must run first because SetSeparateur splices EnsembleSeparateurs and
        ' EnsembleSuffixes into its patterns. While they are still Nothing, concatenation would
        ' silently leave the separators out.
        SetEnsemblesRegex()
        SetMotLocalisation()
        SetSeparateur()
        SetLecteurPrefixe()
    End Sub

#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Assigning new parameters rebuilds nothing: the patterns and alternation strings keep the
    ''' values computed in the constructor.
    ''' </summary>
    Public Property Parametres As Class_Parametres_import
        Get
            Return Me.m_param
        End Get
        Set(value As Class_Parametres_import)
            Me.m_param = value
        End Set
    End Property

    Public Property EnsembleSeparateurs As String
        Get
            Return Me.m_ensemble_pret_regex_separateurs
        End Get
        Set(value As String)
            Me.m_ensemble_pret_regex_separateurs = value
        End Set
    End Property

    Public Property EnsembleSuffixes As String
        Get
            Return Me.m_ensemble_suffixe_regex
        End Get
        Set(value As String)
            Me.m_ensemble_suffixe_regex = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing when ListLocalisation is empty.
    ''' </summary>
    Public Property RegexTitreLocalisation As Regex
        Get
            Return Me.m_regexTitreLocalisation
        End Get
        Set(value As Regex)
            Me.m_regexTitreLocalisation = value
        End Set
    End Property

    Public Property RegexTestTitre As Regex
        Get
            Return Me.m_titre
        End Get
        Set(value As Regex)
            Me.m_titre = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing when prefixes are off or the prefix list is empty.
    ''' </summary>
    Public Property RegexSavoirPresencePrefixe As Regex
        Get
            Return Me.m_savoir_si_prefixe
        End Get
        Set(value As Regex)
            Me.m_savoir_si_prefixe = value
        End Set
    End Property

    ''' <summary>
    ''' Matches the same number as RegexTestTitre, but any prefix is consumed and returned with it.
    ''' </summary>
    Public Property RegexRecupererToutTitre As Regex
        Get
            Return Me.m_tout_recuperer
        End Get
        Set(value As Regex)
            Me.m_tout_recuperer = value
        End Set
    End Property
#End Region

#Region "Méthodes"
    ''' <summary>
    ''' Permet de convertir une chaines de caractère en Regex (Caractère par Caractère)
    ''' </summary>
    Public Shared Function ConvertirStringRegex(ByVal Texte As String)
        ' Word characters (Unicode letters, digits, underscore) are kept, each space becomes \s*,
        ' and every other character is escaped, so "Art. " gives "Art\.\s*". An empty string gives
        ' an empty pattern.
        Dim NewText As String = ""
        For Each Carac In Texte
            If Regex.IsMatch(Carac, "\w") Then
                NewText = NewText & Carac
            ElseIf Carac = " " Then
                NewText = NewText & "\s*"
            Else
                NewText = NewText & "\" & Carac
            End If
        Next
        Return NewText
    End Function

    ''' <summary>
    ''' Names go in raw, not through ConvertirStringRegex, so regex syntax in them stays active.
    ''' With "Lieu" and "Site" the result is ^((\s*)|\t*)(Lieu|Site)(\s*:)?, which matches a line
    ''' opening with either name after leading whitespace, with an optional colon.
    ''' </summary>
    Private Sub SetMotLocalisation()
        If Me.Parametres.ListLocalisation.Count > 0 Then
            Dim Regex_pret_Localisation As String
            Regex_pret_Localisation = "^((\s*)|\t*)("
            ' Every name but the last gets a trailing "|"; with one name this loop runs zero
            ' times.
            For Indexlist As Integer = 0 To Me.Parametres.ListLocalisation.Count - 2 Step 1
                Regex_pret_Localisation = Regex_pret_Localisation & Me.Parametres.ListLocalisation.Item(Indexlist) & "|"
            Next
            Regex_pret_Localisation = Regex_pret_Localisation & Me.Parametres.ListLocalisation.Item(Me.Parametres.ListLocalisation.Count - 1) & ")(\s*:)?"
            If Parametres.Lire_casse Then
                RegexTitreLocalisation = New Regex(Regex_pret_Localisation, RegexOptions.IgnoreCase)
            Else
                RegexTitreLocalisation = New Regex(Regex_pret_Localisation)
            End If
        Else
            RegexTitreLocalisation = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each branch builds two patterns. In RegexTestTitre the prefix sits inside the lookbehind, so
    ''' the match starts at the first digit. In RegexRecupererToutTitre the lookbehind closes before
    ''' the prefix group, so the prefix is consumed. With prefix "Art. " and separator ".", "Art.
    ''' 4.1 Objet" gives "4.1" and "Art. 4.1" respectively.
    ''' </summary>
    Private Sub SetSeparateur()
        If Parametres.ListSeparateur.Count > 0 Then
            Dim Regex_pret_Titre As String
            If Parametres.Lire_Suffixes Then
                Regex_pret_Titre = ""
                Dim Regex_pret_Titre_Recupere_Elements_avant_chiffre As String = ""
                Dim Index As Integer
                If Parametres.Lire_Prefixes AndAlso Parametres.ListPrefixes.Count > 0 Then
                    Regex_pret_Titre = Regex_pret_Titre & "((?<=^\s*)|(?<=^\s*("
                    Regex_pret_Titre_Recupere_Elements_avant_chiffre = Regex_pret_Titre_Recupere_Elements_avant_chiffre & "((?<=^\s*)|(?<=^\s*)("
                    For Index = 0 To Parametres.ListPrefixes.Count - 2 Step 1
                        Regex_pret_Titre = Regex_pret_Titre + ConvertirStringRegex((Parametres.ListPrefixes.Item(Index))) + "|"
                        Regex_pret_Titre_Recupere_Elements_avant_chiffre = Regex_pret_Titre_Recupere_Elements_avant_chiffre + ConvertirStringRegex((Parametres.ListPrefixes.Item(Index))) + "|"
                    Next
                    Regex_pret_Titre = Regex_pret_Titre & ConvertirStringRegex(Parametres.ListPrefixes.Last) & ")\s*))((\d+("
                    Regex_pret_Titre_Recupere_Elements_avant_chiffre = Regex_pret_Titre_Recupere_Elements_avant_chiffre & ConvertirStringRegex(Parametres.ListPrefixes.Last) & ")\s*)((\d+("
                Else
                    Regex_pret_Titre = Regex_pret_Titre & "(?<=^\s*)((\d+("
                    Regex_pret_Titre_Recupere_Elements_avant_chiffre = Regex_pret_Titre_Recupere_Elements_avant_chiffre & "(?<=^\s*)((\d+("
                End If
                ' When ListSuffixes is empty, EnsembleSuffixes is "", so the later suffix groups
                ' become ()? and match nothing.
                If Parametres.ListSuffixes.Count > 0 Then
                    Regex_pret_Titre = Regex_pret_Titre & EnsembleSuffixes & ")?(\s*(("
                    Regex_pret_Titre_Recupere_Elements_avant_chiffre = Regex_pret_Titre_Recupere_Elements_avant_chiffre & EnsembleSuffixes & ")?(\s*(("
                Else
                    Regex_pret_Titre = Regex_pret_Titre & "\s*(("
                    Regex_pret_Titre_Recupere_Elements_avant_chiffre = Regex_pret_Titre_Recupere_Elements_avant_chiffre & "\s*(("
                End If
                ' There are two alternatives. The first is a chain whose numbers may each carry a
                ' suffix, and it must be followed by whitespace. The second is a plain chain with
                ' no such condition. With suffix "bis", "2.1bis Texte" gives "2.1bis", but at the
                ' end of the text the lookahead fails and the result is "2.1".
                Regex_pret_Titre = Regex_pret_Titre & EnsembleSeparateurs & ")\s*)?\d+(" & EnsembleSuffixes & ")?)*)(?=\s)|(\d+(\s*((" & EnsembleSeparateurs & ")\s*)?\s*\d+)*))"
                Regex_pret_Titre_Recupere_Elements_avant_chiffre = Regex_pret_Titre_Recupere_Elements_avant_chiffre & EnsembleSeparateurs & ")\s*)?\d+(" & EnsembleSuffixes & ")?)*)(?=\s)|(\d+(\s*((" & EnsembleSeparateurs & ")\s*)?\s*\d+)*))"

                If Parametres.Lire_casse Then
                    RegexTestTitre = New Regex(Regex_pret_Titre, RegexOptions.IgnoreCase)
                    RegexRecupererToutTitre = New Regex(Regex_pret_Titre_Recupere_Elements_avant_chiffre, RegexOptions.IgnoreCase)
                Else
                    RegexTestTitre = New Regex(Regex_pret_Titre)
                    RegexRecupererToutTitre = New Regex(Regex_pret_Titre_Recupere_Elements_avant_chiffre)
                End If
            Else
                Dim Regex_pret_Titre_avant As String = ""
                Dim Regex_pret_Titre_avant_recup_chiffre_uniquement As String = ""
                Dim Index As Integer

                If Parametres.Lire_Prefixes AndAlso Parametres.ListPrefixes.Count > 0 Then
                    Regex_pret_Titre_avant = Regex_pret_Titre_avant & "((?<=^\s*)|(?<=^\s*("
                    Regex_pret_Titre_avant_recup_chiffre_uniquement = Regex_pret_Titre_avant_recup_chiffre_uniquement & "((?<=^\s*)|(?<=^\s*)("
                    For Index = 0 To Parametres.ListPrefixes.Count - 2 Step 1
                        Regex_pret_Titre_avant = Regex_pret_Titre_avant + ConvertirStringRegex((Parametres.ListPrefixes.Item(Index))) + "|"
                        Regex_pret_Titre_avant_recup_chiffre_uniquement = Regex_pret_Titre_avant_recup_chiffre_uniquement + ConvertirStringRegex((Parametres.ListPrefixes.Item(Index))) + "|"
                    Next
                    ' A chain is digits followed by any number of groups made of optional
                    ' whitespace, an optional separator and more digits. With "." and "-", "  3.2
                    ' - 1 Texte" gives "3.2 - 1". Because the separator is optional, "12 34" also
                    ' matches whole.
                    Regex_pret_Titre_avant = Regex_pret_Titre_avant & ConvertirStringRegex(Parametres.ListPrefixes.Last) & ")\s*))\d+(\s*((" & EnsembleSeparateurs & ")\s*)?\d+)*"
                    Regex_pret_Titre_avant_recup_chiffre_uniquement = Regex_pret_Titre_avant_recup_chiffre_uniquement & ConvertirStringRegex(Parametres.ListPrefixes.Last) & ")\s*)\d+(\s*((" & EnsembleSeparateurs & ")\s*)?\d+)*"
                Else
                    Regex_pret_Titre_avant = Regex_pret_Titre_avant & "(?<=^\s*)\d+(\s*((" & EnsembleSeparateurs & ")\s*)?\d+)*"
                    Regex_pret_Titre_avant_recup_chiffre_uniquement = Regex_pret_Titre_avant_recup_chiffre_uniquement & "(?<=^\s*)\d+(\s*((" & EnsembleSeparateurs & ")\s*)?\d+)*"
                End If
                If Parametres.Lire_casse Then
                    RegexTestTitre = New Regex(Regex_pret_Titre_avant, RegexOptions.IgnoreCase)
                    RegexRecupererToutTitre = New Regex(Regex_pret_Titre_avant_recup_chiffre_uniquement, RegexOptions.IgnoreCase)
                Else
                    RegexTestTitre = New Regex(Regex_pret_Titre_avant)
                    RegexRecupererToutTitre = New Regex(Regex_pret_Titre_avant_recup_chiffre_uniquement)
                End If
            End If
        Else
            RegexTestTitre = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Matches only the prefix, and only when a number chain follows it, after optional whitespace
    ''' as in the title patterns. The lookahead keeps the digits out of the match.
    ''' </summary>
    Private Sub SetLecteurPrefixe()
        ' One digit after the prefix is enough, since the chain part of the lookahead may repeat
        ' zero times. With prefix "Art. " on "Art. 4.1", the match is "Art. " with its space,
        ' because ConvertirStringRegex turned the space into \s*.
        If Me.Parametres.ListSeparateur.Count > 0 Then
            If Me.Parametres.Lire_Prefixes AndAlso Parametres.ListPrefixes.Count > 0 Then
                Dim Regex_Savoir_prefixe As String
                Regex_Savoir_prefixe = "(?<=^\s*)("
                For Indexlist As Integer = 0 To Parametres.ListPrefixes.Count - 2 Step 1
                    Regex_Savoir_prefixe = Regex_Savoir_prefixe + ConvertirStringRegex(Parametres.ListPrefixes.Item(Indexlist)) + "|"
                Next
                Regex_Savoir_prefixe = Regex_Savoir_prefixe & ConvertirStringRegex(Parametres.ListPrefixes.Last) & ")(?=\s*\d+(\s*(("
                For Indexlist As Integer = 0 To Parametres.ListSeparateur.Count - 2 Step 1
                    Regex_Savoir_prefixe = Regex_Savoir_prefixe & "\" & Parametres.ListSeparateur.Item(Indexlist) & "|"
                Next
                Regex_Savoir_prefixe = Regex_Savoir_prefixe & "\" & Parametres.ListSeparateur.Last & ")\s*)?\d+)*)"
                If Parametres.Lire_casse Then
                    RegexSavoirPresencePrefixe = New Regex(Regex_Savoir_prefixe, RegexOptions.IgnoreCase)
                Else
                    RegexSavoirPresencePrefixe = New Regex(Regex_Savoir_prefixe)
                End If
            Else
                RegexSavoirPresencePrefixe = Nothing
            End If
        Else
            RegexSavoirPresencePrefixe = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Separators become an escaped alternation, so "." and "-" give "\.|\-". Suffixes are joined
    ''' raw, so "bis" and "ter" give "bis|ter". The suffix set stays empty when Lire_Suffixes is
    ''' False or no suffix is set.
    ''' </summary>
    Private Sub SetEnsemblesRegex()
        Me.m_ensemble_pret_regex_separateurs = ""
        For i As Integer = 0 To Me.Parametres.ListSeparateur.Count - 2
            Me.m_ensemble_pret_regex_separateurs += "\" & Me.Parametres.ListSeparateur.Item(i) & "|"
        Next
        ' ListSeparateur must hold at least one entry, because Last on an empty list throws
        ' InvalidOperationException and the constructor fails.
        Me.m_ensemble_pret_regex_separateurs += "\" & Me.Parametres.ListSeparateur.Last
        Me.m_ensemble_suffixe_regex = ""
        If Parametres.Lire_Suffixes AndAlso Parametres.ListSuffixes.Count > 0 Then
            For i As Integer = 0 To Parametres.ListSuffixes.Count - 2 Step 1
                Me.m_ensemble_suffixe_regex += Parametres.ListSuffixes.Item(i) & "|"
            Next
            Me.m_ensemble_suffixe_regex += Parametres.ListSuffixes.Last
        End If
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Me.m_regexTitreLocalisation = Nothing
            Me.m_titre = Nothing
            Me.m_savoir_si_prefixe = Nothing
            Me.m_tout_recuperer = Nothing
            ' This also disposes the Class_Parametres_import given to the constructor, which
            ' resets its flags for every other holder of that object. The Shared patterns are
            ' untouched.
            Me.m_param.Dispose()
            Me.m_ensemble_pret_regex_separateurs = Nothing
            Me.m_ensemble_suffixe_regex = Nothing
        End If
        Me.disposedValue = True
    End Sub

#End Region

End Class
