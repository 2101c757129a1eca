' Hosts the correction screen for an imported document: a read-only rich-text view, a tree of
' headings (TreeList2) bound to ListCorpusPourHierarchie, and Usr_GestionnaireProbleme1, which
' steps through the errors. ActualiserHierarchie turns the typed paragraphs of ListParagraphe into
' Class_Corpus nodes with parent links, inserting placeholder headings for missing levels. Tree
' clicks, ribbon buttons and popup menus move the caret to a heading's paragraph or ask the
' problem manager to jump to the first error at or after it. Mise_A_Jour_Hierarchie goes the other
' way, expanding and focusing the tree node of the heading above a given paragraph. Closing is
' guarded by the manager's CanBeClose, and disposal of that control closes the form with OK.
Imports System.Reflection
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Commands

Public Class frm_CorrecteurDocxEtRtf


#Region "variable public"
    ''' <summary>
    ''' Imported document; its Regex_Import supplies the title regexes and separator set used when
    ''' building and navigating the hierarchy, so it must be set through SetDoc before
    ''' ActualiserHierarchie or Mise_A_Jour_Hierarchie run.
    ''' </summary>
    Public doc As Class_Document
    ''' <summary>
    ''' Replaced wholesale by SetListe and handed back as Object by GetListeTitres; the form itself
    ''' only creates it.
    ''' </summary>
    Dim ListeTitres As BindingList(Of Class_Article)
    ''' <summary>
    ''' The error-lookup handlers read it as ordered by ParagrapheIndex ascending; the first entry
    ''' whose index is not below a heading's paragraph is the one jumped to.
    ''' </summary>
    Public ListErreurs As BindingList(Of Class_Erreur)
    ''' <summary>
    ''' Paragraphs in document order; Mise_A_Jour_Hierarchie indexes it with ParagrapheIndex, so
    ''' each item's position must equal its ParagrapheIndex.
    ''' </summary>
    Public ListParagraphe As BindingList(Of Class_Paragraphe)

    ''' <summary>
    ''' Data source of TreeList2 through CorpusBindingSource; it is only appended to by CreateNodes
    ''' and emptied by ActualiserHierarchie.
    ''' </summary>
    Public ListCorpusPourHierarchie As BindingList(Of Class_Corpus)

    Public Naviguable As Boolean
#End Region
    Sub New()
        Try
            ' Cet appel est requis par le concepteur.
            InitializeComponent()

            ' Ajoutez une fonction d'initialisation après l'appel InitializeComponent().
            ListeTitres = New BindingList(Of Class_Article)
            ListErreurs = New BindingList(Of Class_Erreur)
            ListParagraphe = New BindingList(Of Class_Paragraphe)
            ListCorpusPourHierarchie = New BindingList(Of Class_Corpus)

            ' Bookmarks are shown in red and enabled, and a clashing bookmark name is renamed
            ' rather than rejected.
            RichEditControl1.Options.Bookmarks.Visibility = DevExpress.XtraRichEdit.RichEditBookmarkVisibility.Visible
            RichEditControl1.Options.Bookmarks.Color = Color.Red
            RichEditControl1.Options.Bookmarks.ConflictNameResolution = DevExpress.XtraRichEdit.ConflictNameAction.Rename
            RichEditControl1.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Enabled
            Naviguable = True
            RichEditControl1.ReadOnly = False
            ' The control ends up read-only; the Ctrl+Alt+O handler is the only place here that
            ' turns editing back on.
            RichEditControl1.ReadOnly = True

            ' Binding the list instance itself lets later Add and Clear calls on it refresh the
            ' tree.
            CorpusBindingSource.DataSource = ListCorpusPourHierarchie

        Catch ex As Exception
            MessageErreur(ex.Message, Me.Name, MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
        End Try

    End Sub

#Region "Connection avec le document Traiter"

    ''' <summary>
    ''' Returns the form itself typed as Object, so callers must cast it.
    ''' </summary>
    Public Function GetThis() As Object
        Return Me
    End Function
    Public Function GetDoc() As Object
        Return doc
    End Function

    Public Sub SetDoc(DOCUMENTALIRE As Class_Document)
        doc = DOCUMENTALIRE
    End Sub

    ''' <summary>
    ''' Runs when the problem-manager control is disposed: the form records OK as its result and
    ''' disposes itself with it.
    ''' </summary>
    Public Sub Destroy(sender As Object, e As EventArgs) Handles Usr_GestionnaireProbleme1.Disposed
        DialogResult = DialogResult.OK
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Swaps in the caller's list, dropping the empty one made in the constructor.
    ''' </summary>
    Public Sub SetListe(list As BindingList(Of Class_Article))
        ListeTitres = list
    End Sub

    Public Function GetListeTitres() As Object
        Return ListeTitres
    End Function
#End Region


#Region "RichEditControl"

    ''' <summary>
    ''' An autocorrect change in the editor makes the problem manager disable its components.
    ''' </summary>
    Private Sub RichEditControl1_AutoCorrect(sender As Object, e As DevExpress.XtraRichEdit.AutoCorrectEventArgs) Handles RichEditControl1.AutoCorrect
        Usr_GestionnaireProbleme1.Desactiver_Composants()
    End Sub

    ''' <summary>
    ''' Closing goes ahead silently when the problem manager allows it; otherwise the user must
    ''' answer Yes, and any other answer cancels the close.
    ''' </summary>
    Private Sub Frm_CorrecteurDocxEtRtf_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Not Usr_GestionnaireProbleme1.CanBeClose _
            AndAlso MessageBox.Show("Êtes-vous certains de vouloir arrêter l'importation?",
                                                     "Fermer",
                                                     MessageBoxButtons.YesNo,
                                                     MessageBoxIcon.Question) _
                    <> DialogResult.Yes Then
            e.Cancel = True
        End If
    End Sub
#End Region


#Region "Création des Corpus"

    ''' <summary>
    ''' Turns ListParagraphe into Class_Corpus heading nodes. Paragraphs before the first title are
    ''' ignored; each later title stores the pending node and opens a new one, while localisation,
    ''' descriptive and erroneous-title paragraphs only set flags on the pending node. Parents are
    ''' resolved only after every node exists.
    ''' </summary>
    Private Sub CreateNodes()
        Dim index As Integer = 1
        Dim newCorpus As Class_Corpus = New Class_Corpus(index)
        ' Set by a localisation paragraph and reset at each title, so descriptions after the
        ' localisation no longer count.
        Dim DejaLocaliser As Boolean = False
        ' True until the first title is met; until then non-title paragraphs are skipped.
        Dim PremiereIterationDeCreation As Boolean = True
        Dim Vect_Corpus_en_cours As New List(Of Class_Corpus)
        For Each corpus As Class_Paragraphe In ListParagraphe
            If Not PremiereIterationDeCreation Then

                If corpus.Type = Class_Paragraphe.TypePossibleParagraphe.Titre _
                    OrElse corpus.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer _
                    OrElse corpus.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                    ' The pending node is only stored when the next title arrives, so the last one
                    ' has to be added after the loop.
                    Vect_Corpus_en_cours.Add(newCorpus)
                    newCorpus = New Class_Corpus(index, corpus, doc.Regex_Import.Parametres.ListSeparateur, doc.Regex_Import.EnsembleSeparateurs)
                    newCorpus.DefinirTitre(doc.Regex_Import.RegexTestTitre, doc.Regex_Import.RegexRecupererToutTitre, doc.Regex_Import.EnsembleSeparateurs, corpus.TextNonRtf)
                    index += 1
                    DejaLocaliser = False
                ElseIf corpus.Type = Class_Paragraphe.TypePossibleParagraphe.Localisation Then
                    newCorpus.Localisation = True
                    DejaLocaliser = True
                ElseIf corpus.Type = Class_Paragraphe.TypePossibleParagraphe.Descriptif Then
                    ' Before localisation, a non-empty descriptive paragraph marks the heading as
                    ' having a description; empty ones and those after localisation are ignored.
                    If Not DejaLocaliser Then
                        If corpus.TextNonRtf <> "" Then
                            newCorpus.Description = True
                        End If
                    End If
                ElseIf corpus.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone Then
                    If Not DejaLocaliser Then
                        newCorpus.Description = True
                        newCorpus.Possede_Ambiguite = True
                    Else
                        newCorpus.Possede_Ambiguite = True
                    End If
                End If
            Else
                If corpus.Type = Class_Paragraphe.TypePossibleParagraphe.Titre _
                    OrElse corpus.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer _
                    OrElse corpus.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                    Dim Debut_EnTete As String = ""
                    newCorpus.DefinirTitre(doc.Regex_Import.RegexTestTitre, doc.Regex_Import.RegexRecupererToutTitre, doc.Regex_Import.EnsembleSeparateurs, corpus.TextNonRtf)
                    newCorpus.Paragraph = corpus
                    ' For the first title, every separator in its heading number stands for a
                    ' parent level with no title of its own, so a placeholder named after the
                    ' prefix read so far is created. Example: if '.' is a separator and the number
                    ' is 2.1.4, placeholders are built at the prefixes 2 and 2.1 with IDs 1 and 2,
                    ' and the title itself takes ID 3.
                    For Each car As Char In newCorpus.EnTete
                        If Not doc.Regex_Import.EnsembleSeparateurs.Contains(car) Then
                            Debut_EnTete += car
                        Else
                            Dim titre_ajouter_sur_le_chemin As New Class_Corpus(index)
                            titre_ajouter_sur_le_chemin.DefinirTitre(doc.Regex_Import.RegexTestTitre, doc.Regex_Import.RegexRecupererToutTitre, doc.Regex_Import.EnsembleSeparateurs, Debut_EnTete + "Insérez un titre")
                            ' Placeholders share the title's paragraph, so navigating from them
                            ' lands on the same spot.
                            titre_ajouter_sur_le_chemin.Paragraph = corpus
                            index += 1
                            Vect_Corpus_en_cours.Add(titre_ajouter_sur_le_chemin)
                            Debut_EnTete += car
                        End If
                    Next
                    ' The title is renumbered after its placeholders so IDs follow creation order.
                    newCorpus.ID = index
                    index += 1
                    PremiereIterationDeCreation = False
                End If
            End If
        Next
        ' Adds the pending node unless the list is empty and that node has no paragraph, or the
        ' last stored node already carries its ID.
        If (Vect_Corpus_en_cours.Count() = 0 AndAlso newCorpus.Paragraph IsNot Nothing) OrElse Vect_Corpus_en_cours.Count() > 0 AndAlso Vect_Corpus_en_cours.Last.ID <> newCorpus.ID Then Vect_Corpus_en_cours.Add(newCorpus)

        ' A failure while resolving parents ends the pass silently, leaving the nodes added so far
        ' in the tree.
        Try
            ' DefinirPere receives the complete list of headings, so that list is built before any
            ' parent is resolved.
            Dim ListeEnTete As New List(Of String)
            For Each corpus As Class_Corpus In Vect_Corpus_en_cours
                ListeEnTete.Add(corpus.EnTete)
            Next

            For Each corp As Class_Corpus In Vect_Corpus_en_cours
                corp.Pere = Class_Corpus.DefinirPere(corp, ListeEnTete, doc.Regex_Import.Parametres.ListSeparateur, doc.Regex_Import.EnsembleSeparateurs)
                ListCorpusPourHierarchie.Add(corp)
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clearing first is required because CreateNodes only appends; without it every refresh would
    ''' duplicate the tree.
    ''' </summary>
    Public Sub ActualiserHierarchie()
        ListCorpusPourHierarchie.Clear()
        CreateNodes()
    End Sub
#End Region


#Region "navigation"

    ''' <summary>
    ''' Collapses the tree, then expands the path to the heading preceding Paragraphe_cible and
    ''' focuses it. The search starts one paragraph above the target, so a title target resolves to
    ''' the title before it.
    ''' </summary>
    Public Sub Mise_A_Jour_Hierarchie(Paragraphe_cible As Class_Paragraphe)
        Try
            TreeList2.CollapseAll()
            Dim dec As Integer = 1

            Dim ParagraphePere As Class_Paragraphe = Paragraphe_cible
            Do
                ' Steps backwards through ListParagraphe; for a target at index 0 the first lookup
                ' falls outside the list, and the Catch below ends the method with the tree left
                ' collapsed.
                Paragraphe_cible = ListParagraphe(ParagraphePere.ParagrapheIndex - dec)
                dec += 1
            Loop Until Paragraphe_cible.Type = Class_Paragraphe.TypePossibleParagraphe.Titre _
                OrElse Paragraphe_cible.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige _
                OrElse Paragraphe_cible.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer _
                OrElse Paragraphe_cible.ParagrapheIndex - 1 < 0

            ' The loop also stops at index 0, and when that paragraph is no title nothing is expanded
            ' or focused.
            If Paragraphe_cible.Type = Class_Paragraphe.TypePossibleParagraphe.Titre _
                OrElse Paragraphe_cible.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige _
                OrElse Paragraphe_cible.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer Then

                Dim listCorpusEnVectId As List(Of Integer)

                ' GetPeres receives every heading string, in the same order as the node list.
                Dim ListeEnTete As New List(Of String)
                For Each corpus As Class_Corpus In ListCorpusPourHierarchie
                    ListeEnTete.Add(corpus.EnTete)
                Next
                ' GetCorpus finds the node owning the title paragraph and GetPeres returns ids
                ' along its chain; after reversing, the final id is focused and the rest are
                ' expanded.
                listCorpusEnVectId = Class_Corpus.GetPeres(Class_Corpus.GetCorpus(Paragraphe_cible, ListCorpusPourHierarchie.ToList()), ListCorpusPourHierarchie.ToList(), ListeEnTete, doc.Regex_Import.Parametres.ListSeparateur, doc.Regex_Import.EnsembleSeparateurs)
                listCorpusEnVectId.Reverse()


                Dim nodeFocus As Integer = listCorpusEnVectId.Last
                listCorpusEnVectId.RemoveAt(listCorpusEnVectId.Count - 1)


                ' Tree node Id values are matched directly against corpus ids here, so the two
                ' numberings must agree.
                TreeList2.NodesIterator.DoOperation(Sub(n) If listCorpusEnVectId.Contains(n.Id) Then n.Expand())
                TreeList2.NodesIterator.DoOperation(Sub(n) If n.Id = nodeFocus Then TreeList2.FocusedNode = n)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the caret to the start of the focused heading's paragraph and scrolls so it sits
    ''' halfway down the view.
    ''' </summary>
    Private Sub Go_to_ItemClick(sender As Object, e As ItemClickEventArgs) Handles go_to.ItemClick
        Dim corp As Class_Corpus = TreeList2.GetFocusedRow()
        RichEditControl1.Document.CaretPosition = corp.Paragraph.ParagrapheRange.Start
        RichEditControl1.ScrollToCaret(0.5)
    End Sub

    Private Sub Button_first_title_ItemClick(sender As Object, e As ItemClickEventArgs) Handles Button_first_title.ItemClick
        ' Goes to the first paragraph of the whole document, whatever its type.
        RichEditControl1.Document.CaretPosition = RichEditControl1.Document.Paragraphs.First.Range.Start
        RichEditControl1.ScrollToCaret(0.5)
    End Sub

    Private Sub Last_title_ItemClick(sender As Object, e As ItemClickEventArgs) Handles opt_last_titre.ItemClick
        ' Places the caret at the end of the last paragraph, not at the last title.
        RichEditControl1.Document.CaretPosition = RichEditControl1.Document.Paragraphs.Last.Range.End
        RichEditControl1.ScrollToCaret(0.5)
    End Sub

    ''' <summary>
    ''' Scans ListParagraphe from the end for the nearest Titre or TitreAncrer starting before the
    ''' caret; TitreCorrige paragraphs are passed over. Example with 10 paragraphs and the caret at
    ''' the start of paragraph 6: C runs 1, 2, 3, testing indexes 9, 8, 7, and stops at the first
    ''' title at index 5 or below; if none exists, C reaches 10 and the caret goes to paragraph 0.
    ''' </summary>
    Private Sub Prev_title_ItemClick(sender As Object, e As ItemClickEventArgs) Handles prev_title.ItemClick
        Dim Dec_Caret As Integer = RichEditControl1.Document.CaretPosition.ToInt
        Dim L As Integer = ListParagraphe.Count
        Dim C As Integer = 1
        While C < ListParagraphe.Count AndAlso
                (ListParagraphe(L - C).ParagrapheRange.Start.ToInt >= Dec_Caret OrElse
                    (ListParagraphe(L - C).Type <> Class_Paragraphe.TypePossibleParagraphe.Titre AndAlso
                    ListParagraphe(L - C).Type <> Class_Paragraphe.TypePossibleParagraphe.TitreAncrer))
            C += 1
        End While
        RichEditControl1.Document.CaretPosition = ListParagraphe(L - C).ParagrapheRange.Start
        RichEditControl1.ScrollToCaret(0.5)
    End Sub

    ''' <summary>
    ''' Mirror of the previous search: scans forward for the first Titre or TitreAncrer starting
    ''' after the caret, and when none exists i stops at the last paragraph, where the caret is
    ''' sent.
    ''' </summary>
    Private Sub Next_title_ItemClick(sender As Object, e As ItemClickEventArgs) Handles next_title.ItemClick
        Dim Dec_Caret As Integer = RichEditControl1.Document.CaretPosition.ToInt
        Dim i As Integer = 0
        While i < ListParagraphe.Count - 1 AndAlso
            (ListParagraphe(i).ParagrapheRange.Start.ToInt <= Dec_Caret OrElse
                (ListParagraphe(i).Type <> Class_Paragraphe.TypePossibleParagraphe.Titre AndAlso
                ListParagraphe(i).Type <> Class_Paragraphe.TypePossibleParagraphe.TitreAncrer))
            i += 1
        End While
        RichEditControl1.Document.CaretPosition = ListParagraphe(i).ParagrapheRange.Start
        RichEditControl1.ScrollToCaret(0.5)
    End Sub

    Private Sub TreeList2_DoubleClick(sender As Object, e As EventArgs) Handles TreeList2.DoubleClick
        ' The focused row is read through late binding on sender, which here is TreeList2.
        Dim corp As Class_Corpus = sender.GetFocusedRow()
        RichEditControl1.Document.CaretPosition = corp.Paragraph.ParagrapheRange.Start
        RichEditControl1.ScrollToCaret(0.5)
    End Sub

    ''' <summary>
    ''' Root-level rows get a light grey background unless focused; deeper rows keep their default
    ''' look.
    ''' </summary>
    Private Sub TreeList2_CustomDrawNodeCell(sender As Object, e As CustomDrawNodeCellEventArgs) Handles TreeList2.CustomDrawNodeCell

        If e.Node.Level = 0 Then
            If e.Node.Id <> TreeList2.FocusedNode.Id Then
                e.Appearance.BackColor = Color.WhiteSmoke
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Asks the problem manager to jump to the first error whose paragraph is at or after the
    ''' focused heading's paragraph; that error may belong to a later heading. The message appears
    ''' only when every error lies before the heading.
    ''' </summary>
    Private Sub Trouver_erreur_ItemClick(sender As Object, e As ItemClickEventArgs) Handles trouver_erreur.ItemClick
        Cursor.Current = Cursors.WaitCursor
        Dim corp As Class_Corpus = TreeList2.GetFocusedRow()
        Dim i As Integer = 0
        While i < ListErreurs.Count AndAlso corp.Paragraph.ParagrapheIndex > ListErreurs(i).ParagrapheIndex
            i += 1
        End While

        If i < ListErreurs.Count Then
            Usr_GestionnaireProbleme1.Avancer(i)
        Else
            MessageBox.Show("Pas d'erreur associée au titre", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' A right click on a row focuses it first, so the popup actions read the clicked heading
    ''' through GetFocusedRow.
    ''' </summary>
    Private Sub TreeList2_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeList2.MouseDown
        Dim tree As TreeList = CType(sender, TreeList)
        Dim info As TreeListHitInfo = tree.CalcHitInfo(e.Location)
        If (e.Button = MouseButtons.Right AndAlso info.Node IsNot Nothing) Then
            tree.SetFocusedNode(info.Node)
            PopupMenu1.ShowPopup(Control.MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Focuses the first root row when nothing is focused yet, then opens the whole tree.
    ''' </summary>
    Private Sub TreeList2_Load(sender As Object, e As EventArgs) Handles TreeList2.Load
        If TreeList2.FocusedNode Is Nothing AndAlso TreeList2.Nodes.Count > 0 Then
            TreeList2.FocusedNode = TreeList2.Nodes(0)
        End If
        TreeList2.ExpandAll()
    End Sub

    Private Sub TreeList2_PopupMenuShowing(sender As Object, e As DevExpress.XtraTreeList.PopupMenuShowingEventArgs) Handles TreeList2.PopupMenuShowing
        ' The built-in tree menu is suppressed; PopupMenu1 is shown from MouseDown instead.
        e.Allow = False
    End Sub

    Private Sub RichEditControl1_PopupMenuShowing(sender As Object, e As DevExpress.XtraRichEdit.PopupMenuShowingEventArgs) Handles RichEditControl1.PopupMenuShowing
        ' Count is evaluated once, so removing index 0 that many times empties the built-in editor
        ' menu; PopupMenu2 is shown from MouseDown.
        For i As Integer = 0 To e.Menu.Items.Count - 1
            e.Menu.Items.RemoveAt(0)
        Next
    End Sub

    Private Sub RichEditControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles RichEditControl1.MouseDown

        If (e.Button = MouseButtons.Right) Then
            PopupMenu2.ShowPopup(Control.MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Level buttons: level 0 collapses all, and each higher button expands nodes on levels below
    ''' its number while collapsing deeper ones.
    ''' </summary>
    Private Sub btn_niv_0_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_niv_0.ItemClick
        TreeList2.CollapseAll()
    End Sub


    Private Sub btn_niv_1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_niv_1.ItemClick
        TreeList2.NodesIterator.DoOperation(Sub(n)
                                                If (n.Level = 0) Then
                                                    n.Expand()
                                                Else
                                                    n.Collapse()
                                                End If
                                            End Sub)
    End Sub

    Private Sub btn_niv_2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_niv_2.ItemClick
        TreeList2.NodesIterator.DoOperation(Sub(n)
                                                If (n.Level <= 1) Then
                                                    n.Expand()
                                                Else
                                                    n.Collapse()
                                                End If
                                            End Sub)
    End Sub

    Private Sub btn_niv_3_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_niv_3.ItemClick
        TreeList2.NodesIterator.DoOperation(Sub(n)
                                                If (n.Level <= 2) Then
                                                    n.Expand()
                                                Else
                                                    n.Collapse()
                                                End If
                                            End Sub)
    End Sub

    Private Sub btn_expand_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_expand.ItemClick
        TreeList2.ExpandAll()
    End Sub

    ''' <summary>
    ''' Same effect as btn_expand.
    ''' </summary>
    Private Sub btn_niveau_max_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_niveau_max.ItemClick
        TreeList2.ExpandAll()
    End Sub

    Private Sub btn_collapse_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_collapse.ItemClick
        TreeList2.CollapseAll()
    End Sub

    Private Sub ambiguite_pre_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ambiguite_pre.ItemClick
        ' Ribbon buttons reuse the problem manager's own click handlers, passing the ribbon item
        ' as sender and no event arguments.
        Usr_GestionnaireProbleme1.Btn_precedent_Click(ambiguite_pre, Nothing)
    End Sub


    Private Sub ambiguite_next_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ambiguite_next.ItemClick
        Usr_GestionnaireProbleme1.Btn_suivant_Click(ambiguite_next, Nothing)
    End Sub

    Private Sub btn_terminer_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_terminer.ItemClick
        Usr_GestionnaireProbleme1.Btn_Terminer_Click(btn_terminer, Nothing)

    End Sub

    ''' <summary>
    ''' Ctrl+Alt+O switches to free editing: after a warning, the text becomes writable, the
    ''' manager's relire button is shown and enabled, and the ribbon, the tree and the finish button
    ''' are disabled.
    ''' </summary>
    Private Sub frm_CorrecteurDocxEtRtf_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            If e.KeyCode = Keys.O AndAlso e.Alt Then
                ' A temporary TopMost owner keeps the warning above other windows; it is disposed
                ' as soon as the box closes.
                Using Proprietaire As New Form() With {
                    .TopMost = True
                    }
                    MessageBox.Show(Proprietaire,
                    "Mode de modification activé ! À vos risques et périls ",
                    "Message",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning)
                End Using
                RichEditControl1.ReadOnly = False

                Usr_GestionnaireProbleme1.relire.Visible = True
                Usr_GestionnaireProbleme1.relire.Enabled = True
                Usr_GestionnaireProbleme1.Desactiver_Composants()
                RibbonControl1.Enabled = False
                TreeList2.Enabled = False
                Usr_GestionnaireProbleme1.Btn_Terminer.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' For col_etat, nodes without ambiguity get emptyItem as editor instead of the column's
    ''' default. The node Id is used as a position in ListCorpusPourHierarchie; a lookup out of
    ''' range is swallowed and the default editor stays.
    ''' </summary>
    Private Sub TreeList2_CustomNodeCellEdit(sender As Object, e As GetCustomNodeCellEditEventArgs) Handles TreeList2.CustomNodeCellEdit
        Try
            If e.Column Is col_etat AndAlso Not ListCorpusPourHierarchie(e.Node.Id).Possede_Ambiguite Then
                e.RepositoryItem = emptyItem
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TreeList2_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles TreeList2.RowCellClick
        ' Column moving is disabled in the designer, so col_etat keeps its visible index.
        If e.Column.VisibleIndex = col_etat.VisibleIndex Then
            Cursor.Current = Cursors.WaitCursor
            ' Same search as Trouver_erreur_ItemClick, run when the state cell is clicked.
            Dim corp As Class_Corpus = TreeList2.GetFocusedRow()
            Dim i As Integer = 0
            While i < ListErreurs.Count AndAlso corp.Paragraph.ParagrapheIndex > ListErreurs(i).ParagrapheIndex
                i += 1
            End While

            If i < ListErreurs.Count Then
                Usr_GestionnaireProbleme1.Avancer(i)
            Else
                MessageBox.Show("Pas d'erreur associée au titre", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Cursor.Current = Cursors.Default
        End If
    End Sub


#Region "recommencer"

    ''' <summary>
    ''' After confirmation, restarts the correction by calling the manager's relire handler with
    ''' this ribbon item as sender.
    ''' </summary>
    Private Sub btn_recommencer_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_recommencer.ItemClick
        If MessageBox.Show("Voulez-vous reprendre la correction du début ?",
                           "Fermer",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = DialogResult.Yes Then
            Usr_GestionnaireProbleme1.Relire_Click(sender, Nothing)
        End If
    End Sub

#End Region

End Class
