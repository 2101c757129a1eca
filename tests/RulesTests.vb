' The rules the reading jobs rest on: the patterns Class_Regex builds from the import settings,
' the zero filter of titles and the title hierarchy of Class_Corpus.
Public Class RulesTests

    ' Settings as Main builds them from the settings store's defaults.
    Private Shared Function Parametres(Optional prefixes As Boolean = True, Optional suffixes As Boolean = False, Optional casse As Boolean = False) As Class_Parametres_import
        Dim p As New Class_Parametres_import With {.Lire_Prefixes = prefixes, .Lire_Suffixes = suffixes, .Lire_casse = casse}
        p.ListSeparateur.AddRange({".", ",", "-"})
        p.ListLocalisation.AddRange({"LOCALISATION", "LIEU"})
        p.ListPrefixes.AddRange({"Lots n°", "Lot n°", "Lots", "Lot"})
        p.ListSuffixes.AddRange({"A", "B", "C"})
        Return p
    End Function

    <Fact>
    Public Sub Regex_TitreAvecEtSansPrefixe()
        Dim r As New Class_Regex(Parametres())
        Assert.Equal("\.|\,|\-", r.EnsembleSeparateurs)
        Assert.Equal("", r.EnsembleSuffixes)
        ' Without a prefix: numbers joined by separators, spaces or nothing between them.
        Assert.Equal("1.2-3", r.RegexTestTitre.Match("  1.2-3 Maçonnerie").Value)
        Assert.Equal("4 5", r.RegexTestTitre.Match("4 5 Enduits").Value)
        Assert.False(r.RegexTestTitre.IsMatch("Voir article 3"))
        ' With a prefix: the test pattern keeps the number only, the full one takes the prefix too.
        Assert.Equal("3.1", r.RegexTestTitre.Match("Lot n° 3.1 Gros oeuvre").Value)
        Assert.Equal("Lot n° 3.1", r.RegexRecupererToutTitre.Match("Lot n° 3.1 Gros oeuvre").Value)
        Assert.Equal("Lots", r.RegexSavoirPresencePrefixe.Match("Lots 2 Charpente").Value)
        Assert.False(r.RegexSavoirPresencePrefixe.IsMatch("2 Charpente"))
        ' A prefix counts only at the start of a line and before a number.
        Assert.False(r.RegexSavoirPresencePrefixe.IsMatch("Lots de finition"))
        Assert.False(r.RegexRecupererToutTitre.IsMatch("Voir Lot 3 Charpente"))
        ' Every prefix, the last one too, is read as plain text, accents included.
        Dim p = Parametres()
        p.ListPrefixes.Clear()
        p.ListPrefixes.AddRange({"Numéro", "Art."})
        Dim art As New Class_Regex(p)
        Assert.Equal("Numéro", art.RegexSavoirPresencePrefixe.Match("Numéro 4 Sols").Value)
        Assert.Equal("2", art.RegexTestTitre.Match("Art. 2 Murs").Value)
        Assert.False(art.RegexTestTitre.IsMatch("Arts 2 Murs"))
        ' Prefixes off: a prefixed line is no title.
        Dim sans As New Class_Regex(Parametres(prefixes:=False))
        Assert.False(sans.RegexTestTitre.IsMatch("Lot 3.1 Gros oeuvre"))
        Assert.Null(sans.RegexSavoirPresencePrefixe)
    End Sub

    <Fact>
    Public Sub Regex_Suffixes()
        Dim r As New Class_Regex(Parametres(suffixes:=True))
        Assert.Equal("A|B|C", r.EnsembleSuffixes)
        ' A suffix glued to a number counts when the title is followed by a space.
        Assert.Equal("1.2B", r.RegexTestTitre.Match("1.2B Cloisons").Value)
        Assert.Equal("1.2", r.RegexTestTitre.Match("1.2B").Value)
        Assert.Equal("Lot 2A.1", r.RegexRecupererToutTitre.Match("Lot 2A.1 Murs").Value)
        Assert.False(r.RegexRecupererToutTitre.IsMatch("Voir Lot 3 Murs"))
        ' Suffixes read but none set: titles are read without them.
        Dim p = Parametres(suffixes:=True)
        p.ListSuffixes.Clear()
        Assert.Equal("1.2", New Class_Regex(p).RegexTestTitre.Match("1.2 Cloisons").Value)
    End Sub

    <Theory>
    <InlineData(False, "LIEU : Hall", True)>
    <InlineData(False, "lieu : Hall", False)>
    <InlineData(True, "lieu : Hall", True)>
    <InlineData(True, "Le lieu : Hall", False)>
    Public Sub Regex_LocalisationEtCasse(casse As Boolean, texte As String, attendu As Boolean)
        Dim r As New Class_Regex(Parametres(casse:=casse))
        Assert.Equal(attendu, r.RegexTitreLocalisation.IsMatch(texte))
        ' The case setting reaches the title patterns too.
        Assert.Equal(casse, r.RegexSavoirPresencePrefixe.IsMatch("LOT 1 Terrassement"))
    End Sub

    <Fact>
    Public Sub Regex_SansLocalisationNiSeparateur()
        Dim p = Parametres()
        p.ListLocalisation.Clear()
        Assert.Null(New Class_Regex(p).RegexTitreLocalisation)
        p.ListSeparateur.Clear()
        Assert.Throws(Of InvalidOperationException)(Function() New Class_Regex(p))
    End Sub

    <Theory>
    <InlineData("01.02", "1.2")>
    <InlineData("10.5", "10.5")>
    <InlineData("1.0", "1.0")>
    <InlineData("00", "0")>
    <InlineData("0.5", "0.5")>
    <InlineData("1.00.2", "1.0.2")>
    Public Sub FiltrerTitreParagraphe_EnleveLesZerosDeTete(titre As String, attendu As String)
        Assert.Equal(attendu, Class_Paragraphe.FiltrerTitreParagraphe(titre))
    End Sub

    <Theory>
    <InlineData("Lot n° 01 - 2/3 Murs", "1.2")>
    <InlineData("2 , 05 Sols", "2.5")>
    <InlineData("Généralités", "")>
    Public Sub DefinirTitre_EnTeteEnFormePointee(texte As String, attendu As String)
        Dim r As New Class_Regex(Parametres())
        Dim c As New Class_Corpus(1)
        c.DefinirTitre(r.RegexTestTitre, r.RegexRecupererToutTitre, r.EnsembleSeparateurs, texte)
        Assert.Equal(attendu, c.EnTete)
        Assert.Equal(texte, c.CorpsEntier)
        ' A corpus built from its ID alone, with no paragraph, is disposed as well.
        c.Dispose()
    End Sub

    Private Shared Function Corpus(ParamArray titres As String()) As List(Of Class_Corpus)
        Return titres.Select(Function(t, i) New Class_Corpus(i + 1) With {.EnTete = t}).ToList()
    End Function

    <Fact>
    Public Sub DefinirPereEtGetPeres_SuiventLaNumerotation()
        Dim titres As New List(Of String) From {"1", "1.1", "1.1.2", "2.4"}
        Dim liste = Corpus(titres.ToArray())
        Dim sep As New List(Of String) From {"."}
        Assert.Equal(2, Class_Corpus.DefinirPere(liste(2), titres, sep, "\."))
        Assert.Equal(0, Class_Corpus.DefinirPere(liste(0), titres, sep, "\."))
        Assert.Equal(0, Class_Corpus.DefinirPere(liste(3), titres, sep, "\."))
        Assert.Equal({2, 1, 0}, Class_Corpus.GetPeres(liste(2), liste, titres, sep, "\."))
        Assert.Equal({3}, Class_Corpus.GetPeres(liste(3), liste, titres, sep, "\."))
        Assert.Null(Class_Corpus.GetPeres(Nothing, liste, titres, sep, "\."))
    End Sub

End Class
