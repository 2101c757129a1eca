Imports System.Reflection
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraTreeList
Imports T = ImportDescriptifWord.Class_Paragraphe.TypePossibleParagraphe

' Jobs 8 to 13: the correction screen joined as Main joins it (SetDoc, ActualiserHierarchie, Charger, ShowDialog),
' driven from its buttons, ribbon items, keys and mouse, on a .docx with an ambiguity of each kind:
' 6 repeats 4 (TitreIdentiquePrecedent), 7 skips 1.3 (DecalageTitrePrecedent), 10 has no parent 2.1 (ParentIntrouvable),
' 12 follows the rejected 2.1.5 (DecalageTitrePrecedent).
Public Class CorrectionTests
    ''' <summary>
    ''' Zero-based paragraph indexes used by the tests follow this array, so "1.2 Fouilles" is both
    ''' paragraph 4 and paragraph 6. "LOCALISATION" at index 2 matches a keyword that Ouvrir adds,
    ''' which makes paragraph 2 Localisation and leaves paragraph 3 as its text. Ouvrir uses this
    ''' array whenever no other text is passed.
    ''' </summary>
    Private Shared ReadOnly Lignes As String() = {"1.1 Terrassement", "Travaux de terrassement.", "LOCALISATION", "Bâtiment A",
        "1.2 Fouilles", "Fouilles en rigole.", "1.2 Fouilles", "1.4 Remblais", "Remblais compactés.", "2 Maçonnerie",
        "2.1.5 Murs", "Murs en parpaing.", "2.2 Enduits"}

    ''' <summary>Answers each message box shown meanwhile (Mono's MessageBoxForm) and keeps its caption and text.</summary>
    Private Class Reponses
        Implements IDisposable
        ''' <summary>
        ''' Each entry is "caption: text", in the order the boxes were answered; tests compare the
        ''' whole array, so both the count and the order of boxes matter.
        ''' </summary>
        Public ReadOnly Vus As New List(Of String)
        ''' <summary>
        ''' Read again on every tick, so setting it just before a click chooses the answer to the
        ''' next box; Ouvrir sets Yes before closing the window.
        ''' </summary>
        Public Reponse As DialogResult = DialogResult.OK
        ''' <summary>
        ''' A WinForms timer ticks on the UI thread through the message loop, which keeps running
        ''' while a modal box waits, so ticks still arrive during MessageBox.Show.
        ''' </summary>
        Private ReadOnly minuterie As New Timer With {.Interval = 20}
        Sub New()
            AddHandler minuterie.Tick, Sub()
                                           ' Boxes are matched by type name and visibility; the
                                           ' list is copied first because answering a box makes it
                                           ' close while the loop is still running.
                                           For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible).ToList()
                                               Vus.Add(f.Text & ": " & f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                                               ' Setting DialogResult on a modal form ends its
                                               ' ShowDialog with that value, so the code that
                                               ' showed the box receives Reponse.
                                               f.DialogResult = Reponse
                                           Next
                                       End Sub
            ' Started in the constructor, so every box shown inside Ouvrir's Using block is
            ' answered; Dispose stops it when that block ends.
            minuterie.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            minuterie.Dispose()
        End Sub
    End Class

    ''' <summary>The screen while ShowDialog runs, with the ways a user reaches its handlers.</summary>
    Private Class Ecran
        ''' <summary>
        ''' Filled in by Ouvrir; the controls are fetched through C, by property name.
        ''' </summary>
        Public frm As frm_CorrecteurDocxEtRtf, panel As User_GestionnaireProbleme, rich As RichEditControl, tree As TreeList
        Public doc As Class_Document, boites As Reponses
        Public Function C(nom As String) As Object
            ' The panel is searched first, but only for non-public instance properties; when the
            ' panel is Nothing or lacks the name, the form is used. The lookup is case-sensitive,
            ' so "btn_terminer" and "Btn_Terminer" can resolve to different members.
            Dim o As Object = If(panel IsNot Nothing AndAlso panel.GetType().GetProperty(nom, BindingFlags.Instance Or BindingFlags.NonPublic) IsNot Nothing, panel, frm)
            Return o.GetType().GetProperty(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(o)
        End Function
        ''' <summary>
        ''' The call is late-bound on whatever C returns, so any control or ribbon item with a
        ''' PerformClick method works. DoEvents lets work posted by the handler run before the next
        ''' assertion.
        ''' </summary>
        Public Sub Clic(nom As String)
            C(nom).PerformClick()
            Application.DoEvents()
        End Sub
        Public Function Caret() As Integer
            Return rich.Document.CaretPosition.ToInt
        End Function
        ''' <summary>
        ''' Same indexes as the text given to Ouvrir, counting from zero.
        ''' </summary>
        Public Function Par(i As Integer) As Class_Paragraphe
            Return doc.ListParagraphe(i)
        End Function
        ''' <summary>A mouse event on the tree at a row (0 = first shown row) and x.</summary>
        Public Sub Souris(methode As String, ligne As Integer, x As Integer, Optional bouton As MouseButtons = MouseButtons.Left)
            ' One extra row height is added to clear the column header, plus 5 pixels to land
            ' inside the row. For example, with a row height of 20, ligne 2 gives y = 65, which
            ' falls in the third data row.
            Dim e As New MouseEventArgs(bouton, 1, x, tree.RowHeight * (ligne + 1) + 5, 0)
            ' This calls the protected Control handler directly on the tree, not real input.
            ' OnDoubleClick takes plain EventArgs; the other handlers take the MouseEventArgs. The
            ' x value chooses the column that is hit.
            GetType(Control).GetMethod(methode, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tree, If(methode = "OnDoubleClick", {EventArgs.Empty}, {e}))
        End Sub
        Public Function Compte() As String
            ' Errors shown / warnings shown / ambiguities in List / entries in BookC. For example,
            ' "2/2/4/4" is the untouched default text.
            Return $"{C("Txt_NbErreurs").Text}/{C("Txt_NbAvertissement").Text}/{doc.List.Count}/{doc.BookC.Count}"
        End Function
    End Class

    Private Shared Function CreerDocx(lignes As String()) As String
        ' A fresh GUID name keeps tests from sharing a file; Ouvrir deletes the file once it is
        ' loaded.
        Dim chemin = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx")
        Using d = WordprocessingDocument.Create(chemin, WordprocessingDocumentType.Document)
            ' Builds one Word paragraph per string; Space Preserve keeps leading and trailing
            ' spaces in each run.
            d.AddMainDocumentPart().Document = New W.Document(New W.Body(lignes.Select(
                Function(l) New W.Paragraph(New W.Run(New W.Text(l) With {.Space = SpaceProcessingModeValues.Preserve})))))
        End Using
        Return chemin
    End Function

    ''' <summary>Main's join (lines after "Etape 3 sur 3"); action runs once the dialog is shown, then the window
    ''' is closed (answering Yes) if still open. Returns ShowDialog's result and the articles.</summary>
    Private Shared Function Ouvrir(action As Action(Of Ecran), Optional ByRef titres As BindingList(Of Class_Article) = Nothing,
                                   Optional texte As String() = Nothing) As DialogResult
        ' Import settings for Class_Regex: separators, localisation keywords, suffixes and
        ' prefixes. The last test checks the prefix and suffix ids they produce.
        Dim params As New Class_Parametres_import With {.Lire_Prefixes = True, .Lire_Suffixes = True}
        ' Each character of ".,-" becomes its own separator.
        For Each c In ".,-" : params.ListSeparateur.Add(c) : Next
        params.ListLocalisation.AddRange({"LOCALISATION", "LIEU"})
        params.ListSuffixes.AddRange({"A", "B", "C"})
        params.ListPrefixes.AddRange({"Lots n°", "Lot n°", "Lots", "Lot"})
        ' The action runs inside ShowDialog's loop, so an assertion failure there is stored and
        ' thrown only after the form and timer are disposed.
        Dim erreur As Exception = Nothing, resultat As DialogResult
        Using boites As New Reponses
            Dim frm As New frm_CorrecteurDocxEtRtf
            Dim e As New Ecran With {.frm = frm, .boites = boites}
            ' The panel is still Nothing at this point, so all three names, including the panel
            ' itself, resolve on the form.
            e.rich = e.C("RichEditControl1") : e.panel = e.C("Usr_GestionnaireProbleme1") : e.tree = e.C("TreeList2")
            Dim chemin = CreerDocx(If(texte, Lignes))
            e.rich.LoadDocument(chemin, DevExpress.XtraRichEdit.DocumentFormat.OpenXml)
            File.Delete(chemin)
            ' The document reads into the form's own ListErreurs and ListParagraphe, so the form
            ' sees what LireErreur finds.
            e.doc = New Class_Document(e.rich.Document, frm.ListErreurs, frm.ListParagraphe)
            e.doc.Regex_Import = New Class_Regex(params)
            ' The progress bar is created here and not placed on any form.
            e.doc.LireErreur(New DevExpress.XtraEditors.ProgressBarControl)
            ' Same order as Main: the document is handed over, the tree is built from it, and then
            ' the panel loads from the form. The tests assert on the tree and panel state that
            ' results.
            frm.SetDoc(e.doc)
            frm.ActualiserHierarchie()
            e.panel.Charger(frm)
            ' Shown fires once the window is visible and its modal loop is running, so the action
            ' drives a live screen; the first DoEvents settles pending messages before any
            ' assertion.
            AddHandler frm.Shown, Sub()
                                      Try
                                          Application.DoEvents()
                                          action(e)
                                      Catch ex As Exception
                                          erreur = ex
                                      End Try
                                      ' Yes answers the close confirmation. The form is closed
                                      ' only if a Terminer in the action has not already disposed
                                      ' it.
                                      boites.Reponse = DialogResult.Yes
                                      If Not frm.IsDisposed Then frm.Close()
                                  End Sub
            resultat = frm.ShowDialog()
            ' Read after ShowDialog returns but before Dispose, while the form still holds the
            ' built articles.
            titres = frm.GetListeTitres()
            frm.Dispose()
        End Using
        ' The rethrow keeps the original exception as InnerException so its stack survives.
        If erreur IsNot Nothing Then Throw New Exception(erreur.Message, erreur)
        Return resultat
    End Function

    ''' <summary>
    ''' Checks the initial reading, then reaches every navigation path: panel buttons, ribbon items,
    ''' tree levels and mouse events on the tree.
    ''' </summary>
    <Fact>
    Public Sub Ecran_MontreAmbiguitesArbreEtPanneau_EtNavigue()
        Ouvrir(Sub(e)
                   Assert.Equal({T.Titre, T.Descriptif, T.Localisation, T.Descriptif, T.Titre, T.Descriptif, T.TitreErrone, T.TitreErrone,
                                 T.Descriptif, T.Titre, T.TitreErrone, T.Descriptif, T.TitreErrone}, e.doc.ListParagraphe.Select(Function(p) p.Type).ToArray())
                   ' Ambiguities are listed in paragraph order; the panel's Position indexes this
                   ' list, so Position 1 means paragraph 7.
                   Assert.Equal({6, 7, 10, 12}, e.doc.List.Select(Function(x) x.ParagrapheIndex).ToArray())
                   Assert.Equal("2/2/4/4", e.Compte())
                   Assert.True(e.rich.ReadOnly)
                   ' The tree: a placeholder parent "1" for the first title, 1.1 and 1.2 under it, 2 at the root.
                   Assert.Equal({"1Insérez un titre", "2 Maçonnerie"}, e.tree.Nodes.Select(Function(n) e.frm.ListCorpusPourHierarchie(n.Id).CorpsEntier).ToArray())
                   ' Ids index ListCorpusPourHierarchie: 0 is the placeholder, 1 is 1.1, 2 is 1.2
                   ' and 3 is "2 Maçonnerie".
                   Assert.Equal({1, 2}, e.tree.Nodes(0).Nodes.Select(Function(n) n.Id).ToArray())
                   Assert.True(e.tree.Nodes(0).Expanded)
                   ' The panel shows the first ambiguity, the caret at its end.
                   Assert.Equal("1.2 Fouilles", e.C("Txt_Localisation").Text)
                   Assert.Equal("Article précédent : 1.2 Fouilles", e.C("TextTitrePre").Text)
                   Assert.Equal(e.Par(6).ParagrapheRange.End.ToInt, e.Caret())
                   ' At Position 0 there is nothing earlier to go back to.
                   Assert.False(e.C("Btn_precedent").Enabled)

                   e.Clic("Btn_suivant")
                   Assert.Equal("1.4 Remblais", e.C("Txt_Localisation").Text)
                   Assert.Equal(e.Par(7).ParagrapheRange.End.ToInt, e.Caret())
                   ' The tree focuses the last accepted title before the ambiguity: 1.2 Fouilles
                   ' (paragraph 4) for paragraph 7, and "2 Maçonnerie" (id 3) for paragraph 10.
                   Assert.Equal(2, e.tree.FocusedNode.Id)
                   ' Shown here because paragraph 7 skips a number, a case the anchor button
                   ' handles.
                   Assert.True(e.C("Btn_ancrer").Visible)
                   e.Clic("ambiguite_next")
                   Assert.Equal("2.1.5 Murs", e.C("Txt_Localisation").Text)
                   Assert.Equal(3, e.tree.FocusedNode.Id)
                   e.Clic("ambiguite_pre")
                   Assert.Equal(1, e.panel.Position)
                   e.Clic("btn_go_art_pre")
                   Assert.Equal(e.Par(4).ParagrapheRange.End.ToInt, e.Caret())
                   e.Clic("btn_go_art_cur")
                   Assert.Equal(e.Par(7).ParagrapheRange.End.ToInt, e.Caret())

                   ' Title navigation from the ribbon.
                   e.Clic("Button_first_title")
                   ' Title navigation stops only at paragraphs of type Titre (0, 4, 9), stepping
                   ' over the rejected titles at 6 and 7.
                   Assert.Equal(0, e.Caret())
                   e.Clic("next_title")
                   Assert.Equal(e.Par(4).ParagrapheRange.Start.ToInt, e.Caret())
                   e.Clic("next_title")
                   Assert.Equal(e.Par(9).ParagrapheRange.Start.ToInt, e.Caret())
                   e.Clic("prev_title")
                   Assert.Equal(e.Par(4).ParagrapheRange.Start.ToInt, e.Caret())
                   e.Clic("opt_last_titre")
                   ' The caret is expected after the start of the last paragraph and no later than
                   ' its end, not at one fixed offset.
                   Assert.InRange(e.Caret(), e.Par(12).ParagrapheRange.Start.ToInt + 1, e.Par(12).ParagrapheRange.End.ToInt)

                   ' Tree levels, expand and collapse.
                   e.Clic("btn_niv_0")
                   Assert.False(e.tree.Nodes(0).Expanded)
                   e.Clic("btn_niv_1")
                   Assert.True(e.tree.Nodes(0).Expanded)
                   e.Clic("btn_collapse")
                   Assert.False(e.tree.Nodes(0).Expanded)
                   e.Clic("btn_niveau_max")
                   Assert.True(e.tree.Nodes(0).Expanded)

                   ' Mouse on the tree: a click focuses a row, go_to and a double-click move the caret to its title.
                   e.Souris("OnMouseDown", 1, 50)
                   Assert.Equal(1, e.tree.FocusedNode.Id)
                   e.Clic("go_to")
                   Assert.Equal(e.Par(0).ParagrapheRange.Start.ToInt, e.Caret())
                   e.Souris("OnMouseDown", 3, 50)
                   e.Souris("OnDoubleClick", 3, 50)
                   Assert.Equal(e.Par(9).ParagrapheRange.Start.ToInt, e.Caret())
                   ' Find the ambiguity of the focused title (2 Maçonnerie): the ribbon button, then the state column.
                   e.Clic("trouver_erreur")
                   ' Position 2 is the ambiguity at paragraph 10, the one under the focused "2
                   ' Maçonnerie".
                   Assert.Equal(2, e.panel.Position)
                   e.Souris("OnMouseDown", 2, 300)
                   ' The down and click events are sent in the order a real click gives them; for
                   ' row 2 (1.2 Fouilles) the state column leads to the ambiguity at paragraph 6.
                   e.Souris("OnMouseClick", 2, 300)
                   Assert.Equal(0, e.panel.Position)
                   Assert.Equal(e.Par(6).ParagrapheRange.End.ToInt, e.Caret())
                   ' A right click focuses the row under the mouse (PopupMenu1 opens there).
                   e.Souris("OnMouseDown", 0, 50, MouseButtons.Right)
                   Assert.Equal(0, e.tree.FocusedNode.Id)
               End Sub)
    End Sub

    ''' <summary>
    ''' Walks through each resolution button in turn, then restarts, checking counts, paragraph
    ''' types and the tree after every step.
    ''' </summary>
    <Fact>
    Public Sub Resolution_IgnorerAncrerEtTitrePrecedent_PuisRecommencer()
        Ouvrir(Sub(e)
                   e.Clic("Btn_Ignorer")
                   ' Errors fall from 2 to 1, so paragraph 6 had been counted as an error; its
                   ' bookmark leaves with it.
                   Assert.Equal("1/2/3/3", e.Compte())
                   Assert.Equal(T.Ignorer, e.Par(6).Type)
                   Assert.Equal("1.4 Remblais", e.C("Txt_Localisation").Text)
                   Assert.True(e.C("Btn_ancrer").Visible)

                   ' Ancrer: 1.4 becomes an anchored title, re-read up to the next title, and joins the tree under "1".
                   e.Clic("Btn_ancrer")
                   ' Only paragraph 7 is resolved here: warnings fall from 2 to 1 and List from 3
                   ' to 2, leaving paragraphs 10 and 12.
                   Assert.Equal("1/1/2/2", e.Compte())
                   Assert.Equal(T.TitreAncrer, e.Par(7).Type)
                   Assert.Equal({"1.1 Terrassement", "1.2 Fouilles", "1.4 Remblais"}, e.tree.Nodes(0).Nodes.Select(Function(n) e.frm.ListCorpusPourHierarchie(n.Id).CorpsEntier).ToArray())
                   Assert.Equal("2 Maçonnerie", e.frm.ListCorpusPourHierarchie(e.tree.FocusedNode.Id).CorpsEntier)
                   Assert.Equal("2.1.5 Murs", e.C("Txt_Localisation").Text)
                   Assert.Equal("Article précédent : 2 Maçonnerie", e.C("TextTitrePre").Text)

                   ' The problem comes from the previous title: "2" is demoted, 2.2 becomes a child error of 2.1.5.
                   e.Clic("Btn_probleme_prov_pre")
                   ' List drops from 2 to 1 because paragraph 12 moves under the item for
                   ' paragraph 10 as a child, not because it is resolved.
                   Assert.Equal("1/0/1/1", e.Compte())
                   Assert.Equal(T.Ignorer, e.Par(9).Type)
                   Assert.Equal({12}, e.doc.List(0).Fille.Select(Function(f) f.ParagrapheIndex).ToArray())
                   Assert.DoesNotContain(e.frm.ListCorpusPourHierarchie, Function(c) c.CorpsEntier = "2 Maçonnerie")
                   Assert.Equal("Article précédent : 1.4 Remblais", e.C("TextTitrePre").Text)
                   Assert.Equal(e.Par(10).ParagrapheRange.End.ToInt, e.Caret())
                   ' Ignorer on an ambiguity with a child promotes the child (bookmarked in its place).
                   e.Clic("Btn_Ignorer")
                   Assert.Equal(T.Ignorer, e.Par(10).Type)
                   ' The counts do not change, because the child takes the parent's place in List.
                   Assert.Equal("1/0/1/1", e.Compte())
                   Assert.Equal(12, e.doc.List(0).ParagrapheIndex)
                   Assert.Equal("2.2 Enduits", e.C("Txt_Localisation").Text)

                   ' Recommencer asks first; No keeps the corrections, Yes reads the document again.
                   e.boites.Reponse = DialogResult.No
                   ' The first confirmation is answered No; the counts stay at 1/0/1/1.
                   e.Clic("btn_recommencer")
                   Assert.Equal("1/0/1/1", e.Compte())
                   e.boites.Reponse = DialogResult.Yes
                   e.Clic("btn_recommencer")
                   Assert.Equal("2/2/4/4", e.Compte())
                   Assert.Equal(T.TitreErrone, e.Par(6).Type)
                   ' Restarting rebuilds the hierarchy too: back to the placeholder plus the three
                   ' accepted titles.
                   Assert.Equal(4, e.frm.ListCorpusPourHierarchie.Count)
                   ' Both restart questions are recorded; the closing message comes from the
                   ' re-reading after Yes.
                   Assert.Equal({"Fermer: Voulez-vous reprendre la correction du début ?", "Fermer: Voulez-vous reprendre la correction du début ?",
                                 "Message: Fin du mode de modifications et relecture effectuée"}, e.boites.Vus.ToArray())
               End Sub)
    End Sub

    ' The first title demoted, no title is left before the remaining ambiguity: going to the previous article
    ' goes to the first paragraph.
    <Fact>
    Public Sub ArticlePrecedent_SansTitreAvant_VaAuPremierParagraphe()
        Ouvrir(Sub(e)
                   e.Clic("Btn_probleme_prov_pre")
                   ' Only the ambiguity at paragraph 2 is left once the first title has been
                   ' demoted.
                   Assert.Equal({2}, e.doc.List.Select(Function(x) x.ParagrapheIndex).ToArray())
                   e.Clic("btn_go_art_pre")
                   Assert.Equal(e.Par(0).ParagrapheRange.End.ToInt, e.Caret())
               End Sub, texte:={"1 Généralités", "1 Généralités", "1 Généralités"})
    End Sub

    ''' <summary>
    ''' Covers closing, edit mode and Terminer with ambiguities left, then checks the articles that
    ''' ShowDialog hands back.
    ''' </summary>
    <Fact>
    Public Sub ModeEdition_Relire_Fermeture_EtTerminerAvecDoutes()
        Dim titres As BindingList(Of Class_Article) = Nothing
        Dim resultat = Ouvrir(Sub(e)
                                  ' Closing asks; No keeps the screen open.
                                  e.boites.Reponse = DialogResult.No
                                  e.frm.Close()
                                  Assert.True(e.frm.Visible)
                                  ' Ctrl+Alt+O unlocks the text and leaves Relire as the way on.
                                  e.boites.Reponse = DialogResult.OK
                                  ' The key handler is invoked on the form directly; OK answers
                                  ' the "mode de modification" warning it shows.
                                  GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(e.frm, {New KeyEventArgs(Keys.O Or Keys.Control Or Keys.Alt)})
                                  Assert.False(e.rich.ReadOnly)
                                  Assert.True(e.C("relire").Visible)
                                  ' While the text is editable, the tree and Terminer are switched
                                  ' off and Ignorer is hidden, so only Relire moves on.
                                  Assert.False(e.tree.Enabled)
                                  Assert.False(e.C("Btn_Terminer").Enabled)
                                  Assert.False(e.C("Btn_Ignorer").Visible)
                                  e.Clic("relire")
                                  Assert.True(e.rich.ReadOnly)
                                  Assert.False(e.C("relire").Visible)
                                  Assert.True(e.tree.Enabled)
                                  ' Relire reads the document again and finds the same four
                                  ' ambiguities.
                                  Assert.Equal("2/2/4/4", e.Compte())
                                  ' Terminer while ambiguities remain asks first: No stays, Yes builds the articles and ends OK.
                                  e.boites.Reponse = DialogResult.No
                                  ' The lowercase name resolves to a different member than the
                                  ' panel's Btn_Terminer; each asks the same question, so the
                                  ' Compilation message appears twice.
                                  e.Clic("btn_terminer")
                                  Assert.False(e.panel.IsDisposed)
                                  e.boites.Reponse = DialogResult.Yes
                                  e.Clic("Btn_Terminer")
                                  ' A disposed panel shows that the screen finished building and
                                  ' closed.
                                  Assert.True(e.panel.IsDisposed)
                                  Assert.Equal({"Fermer: Êtes-vous certains de vouloir arrêter l'importation?", "Message: Mode de modification activé ! À vos risques et périls ",
                                                "Message: Fin du mode de modifications et relecture effectuée", "Compilation: Êtes-vous sûr de vouloir générer malgrès la présence de doutes ?",
                                                "Compilation: Êtes-vous sûr de vouloir générer malgrès la présence de doutes ?"}, e.boites.Vus.ToArray())
                              End Sub, titres)
        Assert.Equal(DialogResult.OK, resultat)
        ' Articles: a placeholder parent "1" for the first title 1.1, the rejected titles left inside descriptions.
        Assert.Equal({"1|Insérez un titre", "1.1| Terrassement", "1.2| Fouilles", "2| Maçonnerie"}, titres.Select(Function(a) a.EnTete & "|" & a.Corps).ToArray())
        Assert.True(titres(0).Mise_A_Jour)
        ' 1.1 and 1.2 sit under the placeholder, and "2" sits under the placeholder's parent.
        Assert.Equal({titres(0).ID, titres(0).ID, titres(0).Pere}, {titres(1).Pere, titres(2).Pere, titres(3).Pere})
        ' Descriptions are RTF, so accented letters appear as \'xx escapes, as in "compact\'e9s".
        ' The checks search "timent A" to avoid the accent.
        Assert.StartsWith("{\rtf1", titres(1).Description.Description)
        Assert.Contains("Travaux de terrassement.", titres(1).Description.Description)
        Assert.DoesNotContain("timent A", titres(1).Description.Description)
        Assert.Contains("B\'e2timent A", titres(1).Localisation.Localisation)
        ' The keyword paragraph itself is left out; only the text after it goes into the
        ' localisation.
        Assert.DoesNotContain("LOCALISATION", titres(1).Localisation.Localisation)
        Assert.Contains("1.4 Remblais", titres(2).Description.Description)
        Assert.Contains("Remblais compact\'e9s.", titres(2).Description.Description)
        Assert.Contains("2.2 Enduits", titres(3).Description.Description)
    End Sub

    ''' <summary>
    ''' With no ambiguity, Terminer builds at once; the text exercises a "Lot" prefix and an "A"
    ''' suffix.
    ''' </summary>
    <Fact>
    Public Sub Terminer_SansAmbiguite_ConstruitSansQuestion_AvecPrefixeEtSuffixe()
        Dim titres As BindingList(Of Class_Article) = Nothing
        Dim resultat = Ouvrir(Sub(e)
                                  Assert.Equal(0, e.doc.List.Count)
                                  ' With an empty List, the resolution button and the error
                                  ' counter are hidden.
                                  Assert.False(e.C("Btn_Ignorer").Visible)
                                  Assert.False(e.C("Txt_NbErreurs").Visible)
                                  e.Clic("Btn_Terminer")
                                  Assert.True(e.panel.IsDisposed)
                                  Assert.Empty(e.boites.Vus)
                              End Sub, titres, {"Lot 2 Gros oeuvre", "Béton armé.", "2.1 Fondations", "Semelles.", "2.1A Fondations complémentaires", "Longrines.", "2.2 Murs"})
        Assert.Equal(DialogResult.OK, resultat)
        ' The prefix is removed from EnTete ("Lot 2" gives "2"), while the suffix stays part of it
        ' ("2.1A").
        Assert.Equal({"2| Gros oeuvre", "2.1| Fondations", "2.1A| Fondations complémentaires", "2.2| Murs"}, titres.Select(Function(a) a.EnTete & "|" & a.Corps).ToArray())
        ' Only the prefixed and suffixed titles get non-zero ids.
        Assert.Equal({5, 0, 0, 0}, titres.Select(Function(a) a.Id_Prefixe).ToArray())
        Assert.Equal({0, 0, 2, 0}, titres.Select(Function(a) a.Id_Suffixe).ToArray())
        ' Every later title hangs directly under "2", the suffixed 2.1A included.
        Assert.Equal({titres(0).ID, titres(0).ID, titres(0).ID}, titres.Skip(1).Select(Function(a) a.Pere).ToArray())
        Assert.Contains("Longrines.", titres(2).Description.Description)
    End Sub
End Class
