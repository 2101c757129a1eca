Imports System.Reflection
Imports DocumentFormat.OpenXml.Packaging
Imports Mono.Data.Sqlite
Imports W = DocumentFormat.OpenXml.Wordprocessing

' Jobs 1 to 15 in one run of Main, answered as a user answers each window it shows: a draft chosen, then
' the document through Changer de fichier, its formatting removed (the preview built again, the button then
' disabled), page 2 left out, the correction screen ended with Terminer despite its doubt, the name offered,
' a wrong extension and a file held open refused in the save dialog, then the .mddx written.
Public Class ImportTests
    Private Shared Sub Ecrire(fichier As String, pages As String()())
        Using doc = WordprocessingDocument.Create(fichier, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim corps As New W.Body()
            For p = 0 To pages.Length - 1
                For Each ligne In pages(p)
                    ' A line starting with * is bold.
                    Dim run As New W.Run(New W.Text(ligne.TrimStart("*"c)))
                    If ligne.StartsWith("*") Then run.PrependChild(New W.RunProperties(New W.Bold()))
                    corps.Append(New W.Paragraph(run))
                Next
                If p < pages.Length - 1 Then corps.Append(New W.Paragraph(New W.Run(New W.Break() With {.Type = W.BreakValues.Page})))
            Next
            doc.AddMainDocumentPart().Document = New W.Document(corps)
        End Using
    End Sub

    ' Fills the file name box of Mono's file dialog and presses its first button (Open or Save).
    Private Shared Sub Choisir(dialogue As Form, fichier As String)
        Dim tous = Enfants(dialogue).ToList()
        tous.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fichier
        tous.OfType(Of Button).First(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", ""))).PerformClick()
    End Sub

    ' Runs Main as a user starts it. Each window it shows goes once to repondre, which answers it and returns True,
    ' or returns False: then the correction screen is ended with Terminer, a message box answered Yes (or OK),
    ' and any other window offered again. Each answer is posted, so that the timer is free again while the
    ' window it opens runs its own loop.
    Private Shared Sub LancerMain(repondre As Func(Of Form, Boolean))
        Dim traites As New HashSet(Of Form)
        Dim minuterie As New Timer With {.Interval = 100}
        AddHandler minuterie.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso traites.Add(x)).ToList()
                    If repondre(f) Then
                    ElseIf TypeOf f Is frm_CorrecteurDocxEtRtf Then
                        f.BeginInvoke(Sub() CType(Membre(f, "btn_terminer"), DevExpress.XtraBars.BarItem).PerformClick())
                    ElseIf f.GetType().Name = "MessageBoxForm" Then
                        f.DialogResult = If(Enfants(f).OfType(Of Button).Any(Function(b) b.Text.Replace("&", "") = "Yes"), DialogResult.Yes, DialogResult.OK)
                    Else
                        traites.Remove(f)
                    End If
                Next
            End Sub
        minuterie.Start()
        Try
            GetType(Class_Article).Assembly.GetType("ImportDescriptifWord.Main").GetMethod("Main").Invoke(Nothing, Nothing)
        Finally
            minuterie.Dispose()
        End Try
    End Sub

    ' In the page selection: the page of the row given is left out, then Terminer.
    Private Shared Sub LaisserPage(f As Form, ligne As Integer)
        f.BeginInvoke(Sub()
                          CType(Membre(f, "TileView1"), DevExpress.XtraGrid.Views.Tile.TileView).FocusedRowHandle = ligne
                          CType(Membre(f, "Deselectionner"), DevExpress.XtraBars.BarItem).PerformClick()
                          CType(Membre(f, "btn_terminer"), Button).PerformClick()
                      End Sub)
    End Sub

    <Fact>
    Public Sub Main_ImporteLeDocumentDansUnFichierMddx()
        Dim dossier = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dossier)
        Dim docx = Path.Combine(dossier, "Descriptif.docx")
        Ecrire(docx, {New String() {"Sommaire", "1 Gros oeuvre", "*Fondations.", "1.1 Murs", "Murs en parpaing.", "LOCALISATION : Rez-de-chaussée"},
                      New String() {"Page de garde à enlever"},
                      New String() {"1.3 Dalles", "Dalle béton.", "2 Second oeuvre", "Cloisons placo.", "LIEU : Etage"}})
        Dim brouillon = Path.Combine(dossier, "Brouillon.docx")
        File.Copy(docx, brouillon)
        ' The target exists and is held open, as by another program, until the third try.
        Dim verrou As New FileStream(Path.Combine(dossier, "Affaire.mddx"), FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        Dim vus As New List(Of String), sauvegardes = 0, ouvertures = 0, selections = 0, bouton_actif = True, nom_propose = ""
        LancerMain(Function(f)
                       If f.Text = "Sélection du document à importer" Then
                           ouvertures += 1
                           Dim choix = If(ouvertures = 1, brouillon, docx)
                           f.BeginInvoke(Sub() Choisir(f, choix))
                       ElseIf TypeOf f Is frm_SelectionDesPagesEnPdf AndAlso selections < 2 Then
                           selections += 1
                           Dim bouton = If(selections = 1, "ChangerFichier", "btn_supp_formatting")
                           f.BeginInvoke(Sub() CType(Membre(f, bouton), DevExpress.XtraBars.BarItem).PerformClick())
                       ElseIf TypeOf f Is frm_SelectionDesPagesEnPdf Then
                           bouton_actif = CType(Membre(f, "btn_supp_formatting"), DevExpress.XtraBars.BarItem).Enabled
                           LaisserPage(f, 1)
                       ElseIf Enfants(f).OfType(Of Button).Any(Function(b) b.Text.Replace("&", "") = "Save") Then
                           sauvegardes += 1
                           If sauvegardes = 1 Then nom_propose = Enfants(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text
                           If sauvegardes = 3 Then verrou.Dispose()
                           Dim nom = If(sauvegardes = 1, "Affaire.txt", "Affaire.mddx")
                           f.BeginInvoke(Sub() Choisir(f, Path.Combine(dossier, nom)))
                       Else
                           If f.GetType().Name = "MessageBoxForm" Then vus.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                           Return False
                       End If
                       Return True
                   End Function)

        Assert.False(bouton_actif)
        Assert.Equal("Descriptif.mddx", nom_propose)
        Assert.Contains(vus, Function(m) m.Contains("malgrès la présence de doutes"))
        Assert.Contains(vus, Function(m) m.Contains("doit être enregistré au format mddx"))
        Assert.Contains(vus, Function(m) m.Contains("Le fichier ne doit pas être ouvert"))
        Dim articles As New List(Of String), descriptionFondations = ""
        ' The words of the document each article's description and localisation hold.
        Dim mots = Function(rtf As Object) String.Join("+", {"Fondations", "Cloisons", "Rez-de-chauss", "Etage", "garde"}.Where(Function(m) rtf.ToString().Contains(m)))
        Using cnx As New SqliteConnection("Data Source=" & Path.Combine(dossier, "Affaire.mddx"))
            cnx.Open()
            Using cmd As New SqliteCommand("SELECT a.EnTete, p.EnTete, d.Rtf, l.Rtf FROM Articles a LEFT JOIN Articles p ON p.ID = a.Pere LEFT JOIN Descriptions d ON d.ID = a.Id_Description LEFT JOIN Localisations l ON l.ID = a.Id_Localisation WHERE a.ID > 2 ORDER BY a.ID", cnx), r = cmd.ExecuteReader()
                While r.Read()
                    If r.GetValue(2).ToString().Contains("Fondations") Then descriptionFondations = r.GetValue(2).ToString()
                    articles.Add(String.Join("|", r.GetValue(0), r.GetValue(1), mots(r.GetValue(2)), mots(r.GetValue(3))))
                End While
            End Using
        End Using
        Assert.DoesNotContain("\b", descriptionFondations)
        ' The settings read again at each pass of the preview replace those of the pass before.
        Using cnx As New SqliteConnection("Data Source=" & Path.Combine(dossier, "Affaire.mddx")), cmd As New SqliteCommand("SELECT COUNT(*) - COUNT(DISTINCT Texte) FROM Prefixes", cnx)
            cnx.Open()
            Assert.Equal(0L, cmd.ExecuteScalar())
        End Using
        Assert.Equal({"1||Fondations|", "1.1|1||Rez-de-chauss", "2||Cloisons|Etage"}, articles)
        Directory.Delete(dossier, True)
    End Sub

    ' Job 7: the list numbers become text before a page is left out, so the titles after that page keep their numbers.
    <Fact>
    Public Sub Main_NumerosDeListeGardesApresLaPageEnlevee()
        Dim docx = DocumentTests.CreerDocx(DocumentTests.Para("Préambule", "Heading1") & "<w:p><w:r><w:br w:type=""page""/></w:r></w:p>" & DocumentTests.Para("Gros oeuvre", "Heading1") &
                                           DocumentTests.Para("Fondations.") & DocumentTests.Para("Murs", "Heading2") & DocumentTests.Para("Second oeuvre", "Heading1"))
        Dim mddx = Path.ChangeExtension(docx, ".mddx")
        LancerMain(Function(f)
                       If f.Text = "Sélection du document à importer" Then
                           f.BeginInvoke(Sub() Choisir(f, docx))
                       ElseIf TypeOf f Is frm_SelectionDesPagesEnPdf Then
                           LaisserPage(f, 0)
                       ElseIf Enfants(f).OfType(Of Button).Any(Function(b) b.Text.Replace("&", "") = "Save") Then
                           f.BeginInvoke(Sub() Choisir(f, mddx))
                       Else
                           Return False
                       End If
                       Return True
                   End Function)
        Dim titres As New List(Of String)
        Using cnx As New SqliteConnection("Data Source=" & mddx), cmd As New SqliteCommand("SELECT EnTete FROM Articles WHERE ID > 2 ORDER BY ID", cnx)
            cnx.Open()
            Using r = cmd.ExecuteReader()
                While r.Read()
                    titres.Add(r.GetString(0))
                End While
            End Using
        End Using
        Assert.Equal({"2", "2.1", "3"}, titres)
        File.Delete(docx)
        File.Delete(mddx)
    End Sub

    Private Shared Function Lancer(exe As String, args As String) As Process
        Return Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    ' Job 1: the program started as a user starts it shows the open dialog, and Cancel (Escape) ends it quietly.
    <Fact>
    Public Sub Demarrage_DialogueOuvert_AnnulerTermineSansMessage()
        Using programme = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ImportDescriptifWord.exe") & """") With {.UseShellExecute = False})
            Dim fenetre = ""
            For essai = 1 To 100
                Using recherche = Lancer("xdotool", "search --onlyvisible --name ""document .* importer""")
                    fenetre = recherche.StandardOutput.ReadToEnd().Trim()
                    recherche.WaitForExit()
                End Using
                If fenetre <> "" Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.NotEqual("", fenetre)
            ' Other tests' windows may hold the focus: the dialog is given it first.
            Lancer("xdotool", "windowfocus " & fenetre.Split(CChar(vbLf))(0) & " key Escape").WaitForExit()
            Dim fini = programme.WaitForExit(20000)
            If Not fini Then programme.Kill()
            Assert.True(fini)
            Assert.Equal(0, programme.ExitCode)
        End Using
    End Sub
End Class
