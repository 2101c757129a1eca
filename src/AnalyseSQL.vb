Imports Mono.Data.Sqlite

''' <summary>
''' Writes the imported articles into a .mddx file, an SQLite database made from the template
''' Modele_Creation_Affaires.mddx (its schema stands in Modele_Creation_Affaires.sql).
''' </summary>
Public Class AnalyseSQL
    ''' <summary>
    ''' Path of the copy made by the constructor; each Executer call opens its own connection on it,
    ''' so no connection stays open between calls.
    ''' </summary>
    Private ReadOnly m_chemin As String

    ''' <summary>
    ''' The template replaces whatever the chosen file held.
    ''' </summary>
    Public Sub New(CleRegistre As String, SousCleOptions As String, CheminFichier As String, CheminModele As String)
        ' Overwrite is True, so an existing file at CheminFichier is replaced without asking; if
        ' the copy throws, the constructor fails before m_chemin is set.
        System.IO.File.Copy(CheminModele, CheminFichier, True)
        m_chemin = CheminFichier
    End Sub

    Public Sub Mettre_A_Jour_Table_Suffixe(ListSuffixes As List(Of String))
        RemplirTable("Suffixes", ListSuffixes)
    End Sub

    Public Sub Mettre_A_Jour_Table_Prefixes(ListPrefixes As List(Of String))
        RemplirTable("Prefixes", ListPrefixes)
    End Sub

    ''' <summary>
    ''' The IDs follow Class_Article: list index + 2, so 0 keeps meaning "none".
    ''' </summary>
    Private Sub RemplirTable(Table As String, Liste As List(Of String))
        ' The delete and the inserts share one transaction, so the table ends up holding exactly
        ' the list, or keeps its earlier rows if an insert throws. The table name is concatenated
        ' because SQL parameters cannot stand for a table; only the two fixed names from the
        ' public methods reach it.
        Executer(Sub(cnx)
                     Using cmd As New SqliteCommand("DELETE FROM " & Table, cnx)
                         cmd.ExecuteNonQuery()
                     End Using
                     For i = 0 To Liste.Count - 1
                         Using cmd As New SqliteCommand("INSERT INTO " & Table & " (ID, Texte) VALUES (@id, @texte)", cnx)
                             ' Index 0 gives ID 2, so the list a, b becomes the rows (2, a) and
                             ' (3, b).
                             cmd.Parameters.AddWithValue("@id", i + 2)
                             cmd.Parameters.AddWithValue("@texte", Liste(i))
                             cmd.ExecuteNonQuery()
                         End Using
                     Next
                 End Sub)
    End Sub

    Public Sub InsererTable(Articles As IEnumerable(Of Class_Article))
        ' All articles of one call go into one transaction, so an exception on any row leaves
        ' nothing of this call in the file.
        Executer(Sub(cnx)
                     For Each article In Articles
                         ' DBNull.Value writes SQL NULL into Id_Description or Id_Localisation for
                         ' an article that has none.
                         Dim idDescription As Object = DBNull.Value
                         Dim idLocalisation As Object = DBNull.Value
                         If article.Description IsNot Nothing Then
                             idDescription = article.Description.ID
                             ' The Descriptions row is written before the article row that refers
                             ' to its ID, and the Localisations row below follows the same order.
                             Inserer(cnx, "INSERT INTO Descriptions (ID, Rtf) VALUES (@id, @rtf)", "@id", idDescription, "@rtf", article.Description.Description)
                         End If
                         If article.Localisation IsNot Nothing Then
                             idLocalisation = article.Localisation.ID
                             Inserer(cnx, "INSERT INTO Localisations (ID, Rtf) VALUES (@id, @rtf)", "@id", idLocalisation, "@rtf", article.Localisation.Localisation)
                         End If
                         Inserer(cnx, "INSERT INTO Articles (ID, Pere, EnTete, Corps, Numero, Id_Prefixe, Id_Suffixe, Mise_A_Jour, Id_Description, Id_Localisation) VALUES (@id, @pere, @entete, @corps, @numero, @prefixe, @suffixe, @maj, @description, @localisation)",
                                 "@id", article.ID, "@pere", article.Pere, "@entete", article.EnTete, "@corps", article.Corps, "@numero", article.GetNumero(),
                                 "@prefixe", article.Id_Prefixe, "@suffixe", article.Id_Suffixe, "@maj", article.GetMaj(), "@description", idDescription, "@localisation", idLocalisation)
                     Next
                 End Sub)
    End Sub

    Private Shared Sub Inserer(cnx As SqliteConnection, Sql As String, ParamArray NomsEtValeurs() As Object)
        Using cmd As New SqliteCommand(Sql, cnx)
            For i = 0 To NomsEtValeurs.Length - 1 Step 2
                cmd.Parameters.AddWithValue(NomsEtValeurs(i), NomsEtValeurs(i + 1))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Each call runs in one transaction on its own connection.
    ''' </summary>
    Private Sub Executer(Action As Action(Of SqliteConnection))
        Using cnx As New SqliteConnection("Data Source=" & m_chemin)
            cnx.Open()
            Using tr = cnx.BeginTransaction()
                Action(cnx)
                ' Commit runs only when Action returns normally; an exception skips it, and the
                ' transaction is disposed uncommitted when the Using block is left.
                tr.Commit()
            End Using
        End Using
    End Sub
End Class
