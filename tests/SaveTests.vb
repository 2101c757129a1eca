Imports Mono.Data.Sqlite

' Job 15: AnalyseSQL as Main calls it, on articles built through Class_Article.
Public Class SaveTests
    ''' <summary>
    ''' Opens its own connection to the database file and returns each row as its columns' text
    ''' joined by "|"; a NULL column reads as DBNull, whose text is empty, so a row ending in two
    ''' NULLs ends in "||".
    ''' </summary>
    Private Shared Function Lire(Fichier As String, Sql As String) As List(Of String)
        Dim lignes As New List(Of String)
        Using cnx As New SqliteConnection("Data Source=" & Fichier)
            cnx.Open()
            Using cmd As New SqliteCommand(Sql, cnx), r = cmd.ExecuteReader()
                While r.Read()
                    lignes.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetValue(i).ToString())))
                End While
            End Using
        End Using
        Return lignes
    End Function

    <Fact>
    Public Sub InsererTable_EcritArticlesDescriptionsLocalisationsEtTables()
        Dim params As New Class_Parametres_import With {.Lire_Prefixes = True, .Lire_Suffixes = True}
        params.ListSeparateur.AddRange({".", "-"})
        ' The order counts: the Prefixes table numbers them in list order, 2 for "Lot n°" and 3
        ' for "Lot", as asserted below.
        params.ListPrefixes.AddRange({"Lot n°", "Lot"})
        params.ListSuffixes.AddRange({"B", "T"})
        params.ListLocalisation.Add("LIEU")
        Dim erreurs As New BindingList(Of Class_Erreur), paragraphes As New BindingList(Of Class_Paragraphe)
        Dim serveur As New DevExpress.XtraRichEdit.RichEditDocumentServer()
        Dim doc As New Class_Document(serveur.Document, erreurs, paragraphes) With {.Regex_Import = New Class_Regex(params)}

        Dim titre As New Class_Article("Lot 1 Gros oeuvre", doc)
        ' The title has no article before it, so its parent is sought in an empty list; the child
        ' is matched against the title and is expected to carry the title's ID as Pere.
        titre.Pere = Class_Article.TrouverPere(titre, New List(Of Class_Article), params.ListSeparateur)
        Dim enfant As New Class_Article("1.02B Murs", doc)
        enfant.Pere = Class_Article.TrouverPere(enfant, New List(Of Class_Article) From {titre}, params.ListSeparateur)
        enfant.DefinirDescription("{\rtf1 Murs en parpaing\par}")
        enfant.DefinirLocalisation("LIEU : Rez-de-chaussée", doc.Regex_Import.RegexTitreLocalisation.ToString)

        Dim cible = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".mddx")
        ' The target already exists and holds plain text, so AnalyseSQL has to put a database in
        ' its place for the reads below to find any table.
        File.WriteAllText(cible, "ancien contenu")
        Dim modele = Path.Combine(Path.GetDirectoryName(GetType(AnalyseSQL).Assembly.Location), "Modele_Creation_Affaires.mddx")
        Try
            Dim analyse As New AnalyseSQL("SOFTWARE\TALSAVAN\MultiDoc12", "\Options", cible, modele)
            ' Only the second call's rows are expected and no "Ancien" row is left, so an update
            ' replaces the earlier prefix list.
            analyse.Mettre_A_Jour_Table_Prefixes(New List(Of String) From {"Ancien"})
            analyse.Mettre_A_Jour_Table_Prefixes(params.ListPrefixes)
            analyse.Mettre_A_Jour_Table_Suffixe(params.ListSuffixes)
            analyse.InsererTable(New BindingList(Of Class_Article) From {titre, enfant})

            Assert.Equal({"2|Lot n°", "3|Lot"}, Lire(cible, "SELECT ID, Texte FROM Prefixes ORDER BY ID"))
            Assert.Equal({"2|B", "3|T"}, Lire(cible, "SELECT ID, Texte FROM Suffixes ORDER BY ID"))
            ' Worked through: the title gets prefix 3 ("Lot"), number 1, no suffix and no
            ' description or localisation; the child "1.02B" gets Pere titre, EnTete "1.2B",
            ' number 2, suffix 2 ("B") and a localisation ID equal to its own ID. Only the row
            ' with ID 2 and Pere 0 is cut down to those two fields.
            Assert.Equal({"2|0", $"{titre.ID}|2|1|1|3|0||", $"{enfant.ID}|{titre.ID}|1.2B|2|0|2|{enfant.Description.ID}|{enfant.ID}"},
                         Lire(cible, "SELECT ID, Pere, EnTete, Numero, Id_Prefixe, Id_Suffixe, Id_Description, Id_Localisation FROM Articles ORDER BY ID").Select(Function(l) If(l.StartsWith("2|0|"), "2|0", l)))
            Assert.Equal({"{\rtf1 Murs en parpaing\par}"}, Lire(cible, "SELECT Rtf FROM Descriptions"))
            ' Only the text after the "LIEU :" title is stored, leading space included.
            Assert.Equal({" Rez-de-chaussée"}, Lire(cible, "SELECT Rtf FROM Localisations"))
        Finally
            File.Delete(cible)
        End Try
    End Sub
End Class
