' Runs the review of the ambiguities that the document analysis left in DocumentAtraitter.List.
' Position indexes the current one, and each step moves the caret of the main form's
' RichEditControl1 to the end of that error's paragraph, then refreshes the buttons, counters and
' title hint through Mise_A_Jour_Composants. The user can step through the list, jump to an index,
' or anchor an error. They can also ignore an error, in which case PassageFilles puts its first
' child, if any, in its place. Another action turns the title before an error into an ignored
' paragraph and rereads that stretch, and Relire_Click rebuilds every paragraph and error from
' scratch. Btn_Terminer_Click builds a tree of Class_Article from the classified paragraphs
' through Organise_Document, hands it to the form with SetListe and disposes the control; Charger
' must run before any handler, since it sets DocumentAtraitter and Correcteur.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports DevExpress.Office
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.API.Native

''' <summary>
''' User control that works on the Class_Document returned by frm_CorrecteurDocxEtRtf.GetDoc and
''' drives that form's editor, hierarchy view and navigation buttons.
''' </summary>
Public Class User_GestionnaireProbleme
    ''' <summary>
    ''' Main form, set by Charger; its RichEditControl1, hierarchy methods and
    ''' ambiguite_next/ambiguite_pre buttons are driven from here.
    ''' </summary>
    Public Correcteur As frm_CorrecteurDocxEtRtf
    ''' <summary>
    ''' Document under review, set by Charger. List holds the pending errors, ListParagraphe the
    ''' classified paragraphs looked up by index, and BookC the bookmarks that mark each error.
    ''' </summary>
    Public DocumentAtraitter As Class_Document
    ''' <summary>
    ''' Index of the current error in DocumentAtraitter.List, kept between 0 and List.Count - 1
    ''' while the list is not empty; the handlers read List(Position) on that assumption. It is
    ''' public and is also reset through the form's Usr_GestionnaireProbleme1 field.
    ''' </summary>
    Public Position As Integer
    ''' <summary>
    ''' Set False in Charger and set True in this class only by Btn_Terminer_Click, just before the
    ''' articles are handed over and the control is disposed.
    ''' </summary>
    Public CanBeClose As Boolean
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Appelé dès l'ouverture du masque
    ''' </summary>
    ''' <param name="FormMain"></param>
    Public Sub Charger(ByVal FormMain As frm_CorrecteurDocxEtRtf)
        Cursor.Current = Cursors.WaitCursor

        ' Reset on every load, so the control is not marked closable until Btn_Terminer_Click
        ' hands the articles over.
        CanBeClose = False
        'Initialisation de la classe Document
        DocumentAtraitter = FormMain.GetDoc
        Correcteur = FormMain
        'Chargement des erreurs
        If DocumentAtraitter.List IsNot Nothing AndAlso DocumentAtraitter.List.Count > 0 Then
            ' An exception during the first refresh or caret move is shown through
            ' Fonctions.MessageErreur, with this control's name and the method name, and is not
            ' passed on to the form.
            Try
                'Activation des composants
                Btn_precedent.Enabled = False 'Position = 0
                ' With one error there is nowhere to step in either direction; with two or more,
                ' only forward is possible at the start.
                If DocumentAtraitter.List.Count = 1 Then 'position = dernier et position = 0 == Btn_suivant.enabled = False mais btn_precedent est faux
                    Btn_suivant.Enabled = False
                Else
                    Btn_suivant.Enabled = True
                End If
                Mise_A_Jour_Composants()
                'On mets le curseur sur le paragraphe initial
                Position = 0
                ' The caret goes to the end of the first error's paragraph range, and
                ' ScrollToCaret brings it into view; the other navigation methods repeat these two
                ' steps.
                Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
                Correcteur.RichEditControl1.ScrollToCaret()
            Catch ex As Exception
                Fonctions.MessageErreur(ex.Message, Me.Name, Reflection.MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
            End Try
        Else
            ' With no errors, the review controls are hidden; Btn_Terminer and relire are not
            ' touched by Desactiver_Composants.
            Desactiver_Composants()
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Appeler à la fin de la procedure de corrections
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub Btn_Terminer_Click(sender As Object, e As EventArgs) Handles Btn_Terminer.Click
        Cursor.Current = Cursors.WaitCursor
        'Traitement de la liste des articles analyser à la suite
        'Organise le tableau
        'Mettre à jour le document et lancer la création du document final
        If DocumentAtraitter.List.Count = 0 Then
            ' An empty list closes without asking.
            CanBeClose = True
            ' Organise_Document must run before Dispose, since it reads Correcteur's editor and
            ' the paragraphs of this control's document.
            Correcteur.SetListe(Organise_Document())
            Dispose()
        ElseIf DocumentAtraitter.ErreurFatales <> 0 OrElse DocumentAtraitter.Avertissement <> 0 Then
            If MessageBox.Show("Êtes-vous sûr de vouloir générer malgrès la présence de doutes ?", "Compilation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                CanBeClose = True
                Correcteur.SetListe(Organise_Document())
                Dispose()
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Article précédent
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub Btn_precedent_Click(sender As Object, e As EventArgs) Handles Btn_precedent.Click
        Cursor.Current = Cursors.WaitCursor

        If Position - 1 >= 0 Then 'Dernier problème possibles (0) -1 = -1 donc cette situation ne peut pas etre avec la position la plus basse
            ' Stepping back leaves at least one error after the current one, so the next button
            ' can be enabled before the full refresh.
            Position -= 1
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
            Btn_suivant.Enabled = True
            Mise_A_Jour_Composants()
            ' Syncs the form's hierarchy view with the paragraph of the new current error, found
            ' in ListParagraphe through the error's ParagrapheIndex.
            If Me.DocumentAtraitter.List.Count > 0 Then Correcteur.Mise_A_Jour_Hierarchie(Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Position).ParagrapheIndex))
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Article suivant
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub Btn_suivant_Click(sender As Object, e As EventArgs) Handles Btn_suivant.Click
        Cursor.Current = Cursors.WaitCursor
        '1er problème                         -Dernier problème possibles (L-1) + 1 = L donc cette situation ne peut pas etre avec la position la plus haute
        If Position + 1 <= DocumentAtraitter.List.Count - 1 Then
            ' Example: with 4 errors and Position 2, the guard passes (3 <= 3) and Position
            ' becomes 3; at Position 3 the guard fails and nothing changes.
            Position += 1
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
            ' Having moved forward, an earlier error now exists, so the previous button is enabled
            ' ahead of the refresh.
            Btn_precedent.Enabled = True
            Mise_A_Jour_Composants()
            If Me.DocumentAtraitter.List.Count > 0 Then Correcteur.Mise_A_Jour_Hierarchie(Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Position).ParagrapheIndex))
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Aller directement à l'erreur
    ''' </summary>
    ''' <param name="index_erreur"></param>
    Public Sub Avancer(ByVal index_erreur As Integer)
        '1er problème            
        If index_erreur <= DocumentAtraitter.List.Count - 1 Then
            ' Only the upper bound is checked: an index equal to List.Count or beyond is ignored
            ' and Position stays where it was.
            Position = index_erreur
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
            ' Mise_A_Jour_Composants then recomputes both buttons from the new Position, which
            ' overrides this enable at index 0. Unlike the step buttons, this jump does not resync
            ' the form's hierarchy view.
            Btn_precedent.Enabled = True
            Mise_A_Jour_Composants()
        End If

    End Sub
    ''' <summary>
    ''' Resolves the current error through its own Ancrer, which is given the document and the
    ''' progress bar. It then rebuilds the form's hierarchy and restarts the review at the first
    ''' remaining error.
    ''' </summary>
    Private Sub Btn_ancrer_Click(sender As Object, e As EventArgs) Handles Btn_ancrer.Click
        Cursor.Current = Cursors.WaitCursor
        DocumentAtraitter.List(Position).Ancrer(DocumentAtraitter, c_ProgressBar)

        ' The hierarchy is refreshed before the list check, so the tree reflects the anchoring
        ' whether or not errors remain.
        Correcteur.ActualiserHierarchie()
        If DocumentAtraitter.List.Count = 0 Then
            ' No errors left: the counters are set to zero directly instead of recounted, and the
            ' review controls are hidden.
            DocumentAtraitter.ErreurFatales = 0
            DocumentAtraitter.Avertissement = 0
            Desactiver_Composants()
        Else
            ' Position is reset through the form's Usr_GestionnaireProbleme1 field; the caret
            ' lines below read Me.Position.
            Correcteur.Usr_GestionnaireProbleme1.Position = 0
            ' The counters are recounted from what is left in the list rather than adjusted by
            ' one.
            Mise_A_Jour_Nb_Warning()
            Mise_A_Jour_Composants()
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
            If Me.DocumentAtraitter.List.Count > 0 Then Correcteur.Mise_A_Jour_Hierarchie(Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Position).ParagrapheIndex))
        End If
        ' The progress bar that Ancrer was given is reset once the work is done.
        c_ProgressBar.EditValue = 0
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Ignores the current error: its bookmark is dropped, its paragraph is marked Ignorer, and
    ''' PassageFilles either promotes its first child or removes it from the list.
    ''' </summary>
    Public Sub Btn_Ignorer_Click(sender As Object, e As EventArgs) Handles Btn_Ignorer.Click
        Cursor.Current = Cursors.WaitCursor

        ' The bookmark is removed while List(Position) still points at the ignored error; after
        ' PassageFilles, the same index can hold a different error.
        DocumentAtraitter.BookC.Remove(DocumentAtraitter.List(Position).Lieu)
        DocumentAtraitter.List(Position).Ignorer(DocumentAtraitter)

        ' Marking the paragraph Ignorer lets Organise_Document treat it as description text when
        ' it has text or an image, and lets the forward walk in Btn_probleme_prov_pre_Click pass
        ' over it.
        DocumentAtraitter.ListParagraphe(DocumentAtraitter.List(Position).ParagrapheIndex).Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer
        ' PassageFilles replaces or removes the error and adjusts Position, so the lines below see
        ' the new current error.
        PassageFilles()
        Correcteur.ActualiserHierarchie()
        ' If PassageFilles emptied the list, Mise_A_Jour_Composants hides the review controls and
        ' the guarded call below is skipped.
        Mise_A_Jour_Composants()
        If Me.DocumentAtraitter.List.Count > 0 Then Correcteur.Mise_A_Jour_Hierarchie(Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Position).ParagrapheIndex))
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Mise à jour des composants en fonction de la position
    ''' </summary>
    Private Sub Mise_A_Jour_Composants()
        ' An exception during the refresh is shown through Fonctions.MessageErreur, and the
        ' controls stay as far as they were updated.
        Try
            'Vérifiaction de la longeur de la list
            If DocumentAtraitter.List.Count > 0 Then
                ' Next is disabled on the last error: with 3 errors and Position 2, 3 > 2. The
                ' form's ambiguite_next and ambiguite_pre buttons mirror this control's pair.
                If Me.Position + 1 > DocumentAtraitter.List.Count - 1 Then
                    Btn_suivant.Enabled = False
                    Correcteur.ambiguite_next.Enabled = False
                Else
                    Btn_suivant.Enabled = True
                    Correcteur.ambiguite_next.Enabled = True
                End If
                If Me.Position - 1 < 0 Then
                    Btn_precedent.Enabled = False
                    Correcteur.ambiguite_pre.Enabled = False
                Else
                    Btn_precedent.Enabled = True
                    Correcteur.ambiguite_pre.Enabled = True
                End If
                ' TitleGotParent is called on every refresh. Across the three branches below, the
                ' anchor button and Btn_texte_art_correct end up shown exactly when the
                ' description is DecalageTitrePrecedent. Tracing the cases: no parent with that
                ' description shows them, any other description hides them, and parent with that
                ' description shows them in the last branch.
                Dim TitleHasParent As Boolean = DocumentAtraitter.List(Position).TitleGotParent(DocumentAtraitter)
                If Not TitleHasParent AndAlso DocumentAtraitter.List(Position).Description = Class_Erreur.DescriptionPossible.DecalageTitrePrecedent Then
                    Btn_ancrer.Enabled = True
                    Btn_ancrer.Show()
                    Btn_texte_art_correct.Show()
                ElseIf Not TitleHasParent OrElse DocumentAtraitter.List(Position).Description <> Class_Erreur.DescriptionPossible.DecalageTitrePrecedent Then
                    Btn_ancrer.Hide()
                    Btn_ancrer.Enabled = False
                    Btn_texte_art_correct.Hide()
                Else
                    Btn_ancrer.Enabled = True
                    Btn_ancrer.Show()
                    Btn_texte_art_correct.Show()
                End If
                ' The counters come from the document fields, which Mise_A_Jour_Nb_Warning
                ' recounts after anchoring or rereading.
                Me.Txt_NbErreurs.Text = Me.DocumentAtraitter.ErreurFatales.ToString
                Me.Txt_NbAvertissement.Text = Me.DocumentAtraitter.Avertissement.ToString
                'Optimisation : On sort du traitement avec le titre le Plus Haut
                Dim PreviousTitletrouver As Integer = 1
                ' Walks back from the paragraph before the error until it finds a Titre,
                ' TitreAncrer or TitreCorrige, or until the step count reaches the error's
                ' ParagrapheIndex. Example: an error at paragraph 5 with a title at 2 stops with
                ' the count at 3; an error at paragraph 0 stops at once with the count at 1.
                Do Until PreviousTitletrouver >= Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex OrElse Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - PreviousTitletrouver).Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - PreviousTitletrouver).Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer OrElse Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - PreviousTitletrouver).Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige
                    PreviousTitletrouver += 1
                Loop
                ' A count above the index means no paragraph was examined. A count equal to the
                ' index stopped at paragraph 0 without a type test, so the type is checked again
                ' before the title hint is shown.
                If PreviousTitletrouver <= Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex Then
                    If Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - PreviousTitletrouver).Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - PreviousTitletrouver).Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer OrElse Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - PreviousTitletrouver).Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                        Me.TextTitrePre.Text = "Article précédent : " & Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - PreviousTitletrouver).TextNonRtf.Trim()
                        TextTitrePre.Show()
                    Else
                        Me.TextTitrePre.Text = ""
                        TextTitrePre.Hide()
                    End If
                Else
                    Me.TextTitrePre.Text = ""
                    TextTitrePre.Hide()
                End If
                ' The two text boxes are compared with the number 0. When both counters are zero,
                ' Txt_Localisation keeps its previous text and image.
                If Me.Txt_NbAvertissement.Text = 0 AndAlso Me.Txt_NbErreurs.Text = 0 Then
                Else
                    ' Txt_Localisation shows the trimmed plain text of the error's paragraph, read
                    ' with the document's OptionText.
                    Me.Txt_Localisation.Text = Me.DocumentAtraitter.DocumentRichEdit.GetText(Me.DocumentAtraitter.List(Me.Position).ParagrapheRange, Me.DocumentAtraitter.OptionText).Trim

                    ' Image 0 of ImageCollection1 marks a DecalageTitrePrecedent, which
                    ' Mise_A_Jour_Nb_Warning counts as a warning; image 1 marks any other
                    ' description, counted as an error.
                    If Me.DocumentAtraitter.List(Me.Position).Description = Class_Erreur.DescriptionPossible.DecalageTitrePrecedent Then
                        Txt_Localisation.ImageOptions.Image = ImageCollection1.Images(0)
                    Else
                        Txt_Localisation.ImageOptions.Image = ImageCollection1.Images(1)
                    End If
                End If
            Else
                Desactiver_Composants()
            End If
        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, Me.Name, Reflection.MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Masque et désactive les composants de gestion des ambiguïtés
    ''' </summary>
    Public Sub Desactiver_Composants()
        ' Hides the review controls and disables the interactive ones; Reactiver_composants
        ' reverses this.
        Txt_NbAvertissement.Hide()
        Txt_NbErreurs.Hide()
        TextTitrePre.Hide()
        Btn_suivant.Enabled = False
        Btn_precedent.Enabled = False
        Txt_Localisation.Hide()
        Btn_Ignorer.Hide()
        Txt_Localisation.Enabled = False
        Btn_Ignorer.Enabled = False
        Btn_probleme_prov_pre.Enabled = False
        Btn_ancrer.Enabled = False
        Btn_ancrer.Hide()
        Btn_probleme_prov_pre.Hide()
        Btn_texte_art_correct.Hide()
        Btn_texte_art_des.Hide()
        Btn_texte_art_pre_des.Hide()
        btn_go_art_cur.Hide()
        btn_go_art_pre.Hide()
        Btn_precedent.Hide()
        Btn_suivant.Hide()
        c_TitreAutresOption.Hide()
        LabelControl3.Hide()
    End Sub
    ''' <summary>
    ''' Turns the title before the current error into an ignored paragraph. It then discards the
    ''' errors that follow it and rereads the stretch between the previous title and the end of that
    ''' run of paragraphs.
    ''' </summary>
    Private Sub Btn_probleme_prov_pre_Click(sender As Object, e As EventArgs) Handles Btn_probleme_prov_pre.Click
        Cursor.Current = Cursors.WaitCursor
        ' ErrP is captured before any error is removed from the list.
        Dim ErrP As Class_Erreur = DocumentAtraitter.List(Position)
        'Transformer le paragraphe avant ErrorP en titre erroné
        Dim i As Integer = 1
        Dim ParaP As Class_Paragraphe
        'Trouver le paragraphe qui est un titre
        Do
            ParaP = Me.DocumentAtraitter.ListParagraphe(ErrP.ParagrapheIndex - i)
            i += 1
        Loop Until ParaP.Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse ParaP.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige OrElse ParaP.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer OrElse (ParaP.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer OrElse ParaP.ParagrapheIndex - 1 < 0)
        ' The paragraph found, a title or paragraph 0, is demoted to Ignorer.
        ParaP.Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer
        ' Le récupère si sa précédente possède une hiérarchie
        Dim ParaPPrecedent As Class_Paragraphe = ParaP
        ' A second backward walk goes from the paragraph before ParaP to the previous title-like
        ' paragraph or paragraph 0, which becomes the start of the partial reread. ParaP itself,
        ' now Ignorer, stops the loop at once only when it is paragraph 0.
        i = 1
        Do Until ParaPPrecedent.Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse ParaPPrecedent.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige OrElse ParaPPrecedent.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer OrElse ParaPPrecedent.ParagrapheIndex - 1 < 0
            ParaPPrecedent = Me.DocumentAtraitter.ListParagraphe(ParaP.ParagrapheIndex - i)
            i += 1
        Loop
        'Retirer toute les erreurs jusqu'à la prochaine erreur différente ou sans hiérarchie
        Dim ParaErrPSuivant As Class_Paragraphe
        ' ListE gathers ErrP and each error not marked EstFille that is met before the run of
        ' TitreErrone, Descriptif, Localisation and Ignorer paragraphs ends.
        Dim ListE As New List(Of Class_Erreur)

        ' Without children, the forward walk starts at ErrP's own paragraph. With children, it
        ' starts at the last child's paragraph, so paragraphs before it are not visited.
        If ErrP.Fille.Count = 0 Then
            ParaErrPSuivant = DocumentAtraitter.ListParagraphe(ErrP.ParagrapheIndex)
            ListE.Add(ErrP)
            ' The walk stops at the first paragraph of another type, such as a Titre, or at the
            ' last paragraph of the editor document. Either way, that paragraph becomes the end of
            ' the reread.
            Do While (ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone OrElse ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.Descriptif OrElse ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.Localisation OrElse ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer) AndAlso ParaErrPSuivant.ParagrapheIndex < DocumentAtraitter.DocumentRichEdit.Paragraphs.Count - 1
                ParaErrPSuivant = Me.DocumentAtraitter.ListParagraphe(ParaErrPSuivant.ParagrapheIndex + 1)
                If Not IsNothing(ParaErrPSuivant.Erreur) AndAlso Not ParaErrPSuivant.Erreur.EstFille Then
                    ListE.Add(ParaErrPSuivant.Erreur)
                End If
            Loop
        Else
            ParaErrPSuivant = Me.DocumentAtraitter.ListParagraphe(ErrP.Fille.Last.ParagrapheIndex)
            ListE.Add(ErrP)

            Do While (ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone OrElse ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.Descriptif OrElse ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.Localisation OrElse ParaErrPSuivant.Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer) AndAlso ParaErrPSuivant.ParagrapheIndex < DocumentAtraitter.DocumentRichEdit.Paragraphs.Count - 1
                ParaErrPSuivant = Me.DocumentAtraitter.ListParagraphe(ParaErrPSuivant.ParagrapheIndex + 1)
                If Not IsNothing(ParaErrPSuivant.Erreur) AndAlso Not ParaErrPSuivant.Erreur.EstFille Then
                    ListE.Add(ParaErrPSuivant.Erreur)
                End If
            Loop
        End If
        ' Each collected error loses its highlight, its bookmark and its place in List before the
        ' stretch is read again.
        For Each ErrRemove As Class_Erreur In ListE
            Dim Characteristique As CharacterProperties = DocumentAtraitter.DocumentRichEdit.BeginUpdateCharacters(ErrRemove.ParagrapheRange)
            Characteristique.BackColor = System.Drawing.Color.Transparent
            DocumentAtraitter.DocumentRichEdit.EndUpdateCharacters(Characteristique)
            'On enlève le favori de la liste
            DocumentAtraitter.BookC.Remove(ErrRemove.Lieu)
            DocumentAtraitter.List.Remove(ErrRemove)
        Next
        'Lire le document à partir du titre avant l'erreur jusqu'à celui après
        DocumentAtraitter.LireErreurPartiel(c_ProgressBar, ParaPPrecedent, ParaErrPSuivant, DocumentAtraitter.ListParagraphe)
        c_ProgressBar.EditValue = 0
        Correcteur.ActualiserHierarchie()
        If DocumentAtraitter.List.Count = 0 Then
            DocumentAtraitter.ErreurFatales = 0
            DocumentAtraitter.Avertissement = 0
            Desactiver_Composants()
        Else
            ' Same restart as after anchoring: back to the first error, with counters recounted
            ' and the caret and hierarchy moved to it.
            Correcteur.Usr_GestionnaireProbleme1.Position = 0
            Mise_A_Jour_Nb_Warning()
            Mise_A_Jour_Composants()
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
            ' No Count guard is needed here, since this branch runs only when the list is not
            ' empty.
            Correcteur.Mise_A_Jour_Hierarchie(Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Position).ParagrapheIndex))
        End If
        'Enfin on place le curseur sur l'erreur après et on le met à jour
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Recounts both document counters from List: DecalageTitrePrecedent counts as a warning and
    ''' any other description as a fatal error. Example: three errors of which one is
    ''' DecalageTitrePrecedent give ErreurFatales 2 and Avertissement 1; an empty list gives 0 and
    ''' 0.
    ''' </summary>
    Public Sub Mise_A_Jour_Nb_Warning()
        Dim Nb_erreur As Integer = 0
        Dim Nb_erreur_non_grave As Integer = 0
        For Each erreur As Class_Erreur In Me.DocumentAtraitter.List
            If erreur.Description = Class_Erreur.DescriptionPossible.DecalageTitrePrecedent Then
                Nb_erreur_non_grave += 1
            Else
                Nb_erreur += 1
            End If
        Next
        Me.DocumentAtraitter.ErreurFatales = Nb_erreur
        Me.DocumentAtraitter.Avertissement = Nb_erreur_non_grave
    End Sub
    ''' <summary>
    ''' Realise le passage filles dans le document et la liste directement
    ''' </summary>
    Private Sub PassageFilles()
        'On a trouver la bonne erreur donc on peut la convertir : Fonctionnel
        '1. Si l'erreur est un parent
        If DocumentAtraitter.List(Position).Fille.Count >= 1 Then
            'On retire les couleurs
            For Each erreur As Class_Erreur In Me.DocumentAtraitter.List
                ' All highlights are cleared first, because the list is rebuilt below and each
                ' remaining error is recolored afterwards.
                Dim Characteristique As CharacterProperties = DocumentAtraitter.DocumentRichEdit.BeginUpdateCharacters(erreur.ParagrapheRange)
                Characteristique.BackColor = System.Drawing.Color.Transparent
                DocumentAtraitter.DocumentRichEdit.EndUpdateCharacters(Characteristique)
            Next
            'On ajoute la premiere fille à la liste
            Me.DocumentAtraitter.List.Add(Me.DocumentAtraitter.List(Position).Fille(0))

            'On récupère cette dernière
            Dim ListTemp As List(Of Class_Erreur) = Me.DocumentAtraitter.List(Position).Fille 'Réference
            ' Depart, the first child, takes the parent's place. ListTemp is the parent's own
            ' Fille list, so the RemoveAt below shortens that list itself.
            Dim Depart As Class_Erreur = Me.DocumentAtraitter.List(Position).Fille(0)
            ' A bookmark is created for the promoted child over its paragraph range less the last
            ' character, with its paragraph index.
            Depart.Lieu = Me.DocumentAtraitter.BookC.Create(Depart.ParagrapheRange.Start, Depart.ParagrapheRange.Length - 1, Depart.ParagrapheIndex)
            ListTemp.RemoveAt(0)
            'On insere les erreurs de la derniere à ne pas la situer
            For Each Fille As Class_Erreur In ListTemp
                ' The remaining siblings are appended to Depart.Fille after any children it
                ' already has; they also stay in the parent's Fille list.
                Depart.Fille.Add(Fille)
            Next
            ' ListFinal copies List with the entry at Position swapped for Depart. Example: List
            ' [A, B, D] at Position 1, with B's children [c1, c2], first becomes [A, B, D, c1] and
            ' ListFinal becomes [A, c1, D, c1]. Removing the last entry leaves [A, c1, D], with
            ' c1.Fille holding c2.
            Dim ListFinal As New BindingList(Of Class_Erreur)
            Dim i As Integer = 0
            For Each erreur As Class_Erreur In Me.DocumentAtraitter.List
                If (i < Position) OrElse (i > Position) Then
                    ListFinal.Add(erreur)
                ElseIf (i = Position) Then
                    ListFinal.Add(Depart)
                End If
                i += 1
            Next
            ' List is cleared and refilled in place, so the document keeps the same list object.
            Me.DocumentAtraitter.List.Clear()
            For Each erreur As Class_Erreur In ListFinal
                Me.DocumentAtraitter.List.Add(erreur)
            Next
            ' Drops the trailing copy of the first child that was appended before the rebuild.
            Me.DocumentAtraitter.List.RemoveAt(Me.DocumentAtraitter.List.Count - 1)
            For Each erreur As Class_Erreur In Me.DocumentAtraitter.List
                Dim Characteristique As CharacterProperties = DocumentAtraitter.DocumentRichEdit.BeginUpdateCharacters(erreur.ParagrapheRange)
                ' Each remaining error, including the promoted child, is highlighted again in
                ' Thistle.
                Characteristique.BackColor = System.Drawing.Color.Thistle
                DocumentAtraitter.DocumentRichEdit.EndUpdateCharacters(Characteristique)
            Next
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
        ElseIf Position + 1 <= DocumentAtraitter.List.Count - 1 Then
            'On enleve le paragraphe supprimé des erreurs et on ajuste le positionnement
            '0. On vient la supprimer du document
            Dim Characteristique As CharacterProperties
            Characteristique = DocumentAtraitter.DocumentRichEdit.BeginUpdateCharacters(DocumentAtraitter.List(Position).ParagrapheRange)
            Characteristique.BackColor = System.Drawing.Color.Transparent
            DocumentAtraitter.DocumentRichEdit.EndUpdateCharacters(Characteristique)
            ' With a later error present, removing at Position leaves Position pointing at that
            ' next error, so Position itself does not change.
            DocumentAtraitter.List.RemoveAt(Position)
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
        ElseIf Position - 1 >= 0 Then
            'On supprime l'erreurs suivantes
            '0. On vient la supprimer du document
            Dim Characteristique As CharacterProperties
            Characteristique = DocumentAtraitter.DocumentRichEdit.BeginUpdateCharacters(DocumentAtraitter.List(Position).ParagrapheRange)
            Characteristique.BackColor = System.Drawing.Color.Transparent
            DocumentAtraitter.DocumentRichEdit.EndUpdateCharacters(Characteristique)
            DocumentAtraitter.List.RemoveAt(Position)
            ' The removed error was the last one, so Position moves back to the new last entry.
            ' Example: 3 errors at Position 2 leave 2 errors at Position 1.
            Position -= 1
            Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
            Correcteur.RichEditControl1.ScrollToCaret()
        Else
            '0. On vient la supprimer du document
            Dim Characteristique As CharacterProperties
            Characteristique = DocumentAtraitter.DocumentRichEdit.BeginUpdateCharacters(DocumentAtraitter.List(Position).ParagrapheRange)
            Characteristique.BackColor = System.Drawing.Color.Transparent
            DocumentAtraitter.DocumentRichEdit.EndUpdateCharacters(Characteristique)
            ' The only error is removed and the list is empty. Position stays 0, and callers check
            ' Count before reading List(Position).
            DocumentAtraitter.List.RemoveAt(Position)
        End If
    End Sub
    ''' <summary>
    ''' Construit la liste des articles (titres, descriptifs et localisations) à partir des paragraphes du document
    ''' </summary>
    ''' <returns></returns>
    Private Function Organise_Document()
        ' The walk keeps one of three states in type_text_courant: Titre (between blocks),
        ' Descriptif (a description open since position_debut_paragraphe) or Localisation (a
        ' localisation block open). The open block ends when a Titre or TitreCorrige arrives, and
        ' its text is given to the last article.
        Dim type_text_courant As Class_Paragraphe.TypePossibleParagraphe
        type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Titre
        Dim LstArticle As New BindingList(Of Class_Article)

        Dim position_debut_paragraphe As Integer = 0
        Dim position_fin_paragraphe As Integer = 0
        ' True while a localisation block is open; the title regex is not tested during that time.
        Dim Localisation As Boolean = False
        ' Paragraphs before the first one whose text matches RegexTestTitre are skipped entirely.
        Dim premier_titre_trouver As Boolean = False

        ' All bookmarks are removed before the articles are built.
        While Me.DocumentAtraitter.BookC.Count <> 0
            Me.DocumentAtraitter.BookC.Remove(Me.DocumentAtraitter.BookC(0))
        End While
        'Vider les occurence des titre ancrer
        For Each Para As Class_Paragraphe In Me.DocumentAtraitter.ListParagraphe
            ' Anchored titles become TitreCorrige, so the walk treats them as corrected titles and
            ' flags their articles Mise_A_Jour.
            If Para.Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer Then
                Para.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige
            End If
        Next
        'Afficher

        c_ProgressBar.Show()
        c_ProgressBar.Refresh()
        ' Only the first title processed gets placeholder articles for the prefixes of its
        ' numbering.
        Dim PremierTitreNonTraite As Boolean = True

        Try
            For Each param_paragraphe As Class_Paragraphe In Me.DocumentAtraitter.ListParagraphe
                ' Each paragraph adds 100 / count to the bar: with 400 paragraphs, each adds 0.25
                ' and the bar reaches 100 at the end.
                c_ProgressBar.EditValue += 100 / Me.DocumentAtraitter.ListParagraphe.Count
                c_ProgressBar.Refresh()
                Dim index_paragraphe As Integer = param_paragraphe.ParagrapheIndex
                If Not Localisation Then
                    'A l'envers pour optimiser le code
                    Dim Match_Titre As Match = Me.DocumentAtraitter.Regex_Import.RegexTestTitre.Match(Me.DocumentAtraitter.DocumentRichEdit.GetText(param_paragraphe.ParagrapheRange, Me.DocumentAtraitter.OptionText))
                    ' Once a match is found, premier_titre_trouver stays True for the rest of the
                    ' walk.
                    If Match_Titre.ToString <> Nothing Then
                        premier_titre_trouver = True
                    End If
                End If
                If premier_titre_trouver Then

                    If type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Titre Then
                        If param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                            Localisation = False

                            If PremierTitreNonTraite Then

                                ' The first title's match is split on the characters of
                                ' EnsembleSeparateurs. At each separator, a placeholder article is
                                ' added for the prefix read so far followed by "Insérez un titre",
                                ' flagged Mise_A_Jour. Example: if the match is "1.2" and "." is a
                                ' separator, one placeholder "1Insérez un titre" is added before
                                ' the title's own article.
                                Dim match As Match = Me.DocumentAtraitter.Regex_Import.RegexTestTitre.Match(Me.DocumentAtraitter.DocumentRichEdit.GetText(param_paragraphe.ParagrapheRange, Me.DocumentAtraitter.OptionText))

                                Dim Debut_Titre As String = Nothing
                                For Each c As Char In match.ToString
                                    If Not Me.DocumentAtraitter.Regex_Import.EnsembleSeparateurs.Contains(c) Then
                                        Debut_Titre += c
                                    Else
                                        Dim TitreCorrige As String = Debut_Titre + "Insérez un titre"
                                        Dim SDescriptif As New Class_Article(TitreCorrige, DocumentAtraitter)
                                        ' TrouverPere receives a plain List copy of the articles
                                        ' built so far, taken before the new article is added.
                                        Dim LstTemp As New List(Of Class_Article)()
                                        For Each ele As Class_Article In LstArticle
                                            LstTemp.Add(ele)
                                        Next
                                        SDescriptif.Pere = Class_Article.TrouverPere(SDescriptif, LstTemp, Me.DocumentAtraitter.Regex_Import.Parametres.ListSeparateur)
                                        SDescriptif.Mise_A_Jour = True
                                        LstArticle.Add(SDescriptif)
                                        Debut_Titre += c
                                    End If
                                Next

                                ' The title's own article is built from the editor text of its
                                ' paragraph, and its parent is searched among the articles already
                                ' added, placeholders included.
                                Dim ElementConcerner As New Class_Article(Me.Correcteur.RichEditControl1.Document.GetText(param_paragraphe.ParagrapheRange, Me.DocumentAtraitter.OptionText), DocumentAtraitter)
                                Dim ListTemp As New List(Of Class_Article)()
                                For Each ele As Class_Article In LstArticle
                                    ListTemp.Add(ele)
                                Next
                                ElementConcerner.Pere = Class_Article.TrouverPere(ElementConcerner, ListTemp, Me.DocumentAtraitter.Regex_Import.Parametres.ListSeparateur)
                                ' Articles from TitreCorrige paragraphs are flagged Mise_A_Jour.
                                If param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                                    ElementConcerner.Mise_A_Jour = True
                                End If
                                LstArticle.Add(ElementConcerner)
                                PremierTitreNonTraite = False
                            Else
                                ' A failure on a later title is reported with a fixed message,
                                ' that title gets no article, and the walk continues.
                                Try
                                    Dim SElement As New Class_Article(Me.Correcteur.RichEditControl1.Document.GetText(param_paragraphe.ParagrapheRange, Me.DocumentAtraitter.OptionText), DocumentAtraitter)
                                    Dim Lsttmp As New List(Of Class_Article)()
                                    For Each ele As Class_Article In LstArticle
                                        Lsttmp.Add(ele)
                                    Next
                                    SElement.Pere = Class_Article.TrouverPere(SElement, Lsttmp, Me.DocumentAtraitter.Regex_Import.Parametres.ListSeparateur)
                                    If param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                                        SElement.Mise_A_Jour = True
                                    End If
                                    LstArticle.Add(SElement)
                                Catch ex As Exception
                                    Fonctions.MessageErreur("Impossible de convertir en RTF", Me.Name, Reflection.MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
                                End Try
                            End If
                        ElseIf param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone Then
                            ' An erroneous title opens a description at its own start, so its text
                            ' becomes part of the previous article's description.
                            position_debut_paragraphe = param_paragraphe.ParagrapheRange.Start.ToInt
                            type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Descriptif
                        ElseIf param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.Localisation Then
                            ' A localisation paragraph opens a localisation block that starts at
                            ' itself.
                            position_debut_paragraphe = param_paragraphe.ParagrapheRange.Start.ToInt
                            type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Localisation
                            Localisation = True
                        Else
                            ' A paragraph counts as having an image when an image's range lies
                            ' wholly inside the paragraph's range.
                            Dim ContientImage As Boolean = False
                            For Each image As DocumentImage In DocumentAtraitter.DocumentRichEdit.Images
                                If image.Range.Start >= param_paragraphe.ParagrapheRange.Start AndAlso image.Range.End <= param_paragraphe.ParagrapheRange.End Then
                                    ContientImage = True
                                End If
                            Next
                            ' In the Titre state, only Descriptif or Ignorer paragraphs that have
                            ' text or an image open a description; empty ones are skipped.
                            If (param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.Descriptif OrElse param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer) AndAlso (param_paragraphe.TextNonRtf <> "" OrElse ContientImage) Then
                                position_debut_paragraphe = param_paragraphe.ParagrapheRange.Start.ToInt
                                type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Descriptif
                            End If

                        End If
                    ElseIf type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Localisation Then 'Il faut encore définir la fin de la localisation puisque elle aura pu être redéfinie ici donc il faut la traité différamment que le cas descriptif
                        ' Inside a localisation block, only a new title changes anything; other
                        ' paragraphs stay in the open range.
                        If param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                            Try
                                position_fin_paragraphe = param_paragraphe.ParagrapheRange.Start.ToInt
                                ' The localisation heading is matched with RegexTitreLocalisation
                                ' in the plain text of the block, so that it can be cut off.
                                Dim result_text_next As Match = Me.DocumentAtraitter.Regex_Import.RegexTitreLocalisation.Match(Me.DocumentAtraitter.DocumentRichEdit.GetText(Me.Correcteur.RichEditControl1.Document.CreateRange(position_debut_paragraphe, position_fin_paragraphe - position_debut_paragraphe), Me.DocumentAtraitter.OptionText))
                                ' The stored RTF starts one character after the match. Example: a
                                ' block from 100 to 160 with a 12-character match gives a range
                                ' starting at 113 of length 47. The regex pattern is passed as the
                                ' second argument.
                                LstArticle.Last.DefinirLocalisation(Me.Correcteur.RichEditControl1.Document.GetRtfText(Me.Correcteur.RichEditControl1.Document.CreateRange(position_debut_paragraphe + 1 + result_text_next.Length, position_fin_paragraphe - (result_text_next.Length + 1 + position_debut_paragraphe))), Me.DocumentAtraitter.Regex_Import.RegexTitreLocalisation.ToString)
                                Dim ELement As New Class_Article(Me.Correcteur.RichEditControl1.Document.GetText(param_paragraphe.ParagrapheRange, Me.DocumentAtraitter.OptionText), DocumentAtraitter)

                                Dim ListTemp As New List(Of Class_Article)()
                                For Each ele As Class_Article In LstArticle
                                    ListTemp.Add(ele)
                                Next
                                ELement.Pere = Class_Article.TrouverPere(ELement, ListTemp, Me.DocumentAtraitter.Regex_Import.Parametres.ListSeparateur)
                                If param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                                    ELement.Mise_A_Jour = True
                                End If
                                LstArticle.Add(ELement)

                                ' Back in the Titre state until the next description or
                                ' localisation opens.
                                type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Titre
                                Localisation = False
                            Catch ex As Exception
                                Fonctions.MessageErreur(ex.Message, Me.Name, Reflection.MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
                            End Try
                        End If
                    ElseIf type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Descriptif Then
                        ' A title closes the open description at its own start and becomes the
                        ' next article.
                        If param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                            Try
                                position_fin_paragraphe = param_paragraphe.ParagrapheRange.Start.ToInt

                                ' The description is the RTF from the block start up to the title
                                ' start, so the title itself is not included.
                                LstArticle.Last.DefinirDescription(Me.Correcteur.RichEditControl1.Document.GetRtfText(Me.Correcteur.RichEditControl1.Document.CreateRange(position_debut_paragraphe, position_fin_paragraphe - position_debut_paragraphe)))
                                Dim SNewDescrit As New Class_Article(Me.Correcteur.RichEditControl1.Document.GetText(param_paragraphe.ParagrapheRange, Me.DocumentAtraitter.OptionText), DocumentAtraitter)

                                Dim ListTemp As New List(Of Class_Article)()
                                For Each ele As Class_Article In LstArticle
                                    ListTemp.Add(ele)
                                Next
                                SNewDescrit.Pere = Class_Article.TrouverPere(SNewDescrit, ListTemp, Me.DocumentAtraitter.Regex_Import.Parametres.ListSeparateur)
                                If param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                                    SNewDescrit.Mise_A_Jour = True
                                End If
                                LstArticle.Add(SNewDescrit)

                                type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Titre
                                Localisation = False
                            Catch ex As Exception
                                Fonctions.MessageErreur(ex.Message, Me.Name, Reflection.MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
                            End Try
                        ElseIf param_paragraphe.Type = Class_Paragraphe.TypePossibleParagraphe.Localisation Then
                            Try
                                ' A localisation paragraph ends the description at its own start
                                ' and opens a localisation block there.
                                position_fin_paragraphe = param_paragraphe.ParagrapheRange.Start.ToInt
                                LstArticle.Last.DefinirDescription(Me.Correcteur.RichEditControl1.Document.GetRtfText(Me.Correcteur.RichEditControl1.Document.CreateRange(position_debut_paragraphe, position_fin_paragraphe - position_debut_paragraphe)))
                                position_debut_paragraphe = param_paragraphe.ParagrapheRange.Start.ToInt
                                type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Localisation
                                Localisation = True
                            Catch ex As Exception
                                Fonctions.MessageErreur(ex.Message, Me.Name, Reflection.MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
                            End Try
                        End If
                    End If
                End If
            Next
            ' The walk is back to Titre only when a title closed the last block, so any other
            ' state means a block opened after the last title is still open (a description closed
            ' by a localisation leaves fin equal to debut). It is closed at the end of the last
            ' paragraph.
            If type_text_courant <> Class_Paragraphe.TypePossibleParagraphe.Titre Then
                ' The final open block runs to the end of the last paragraph.
                position_fin_paragraphe = Me.DocumentAtraitter.ListParagraphe.Last.ParagrapheRange.End.ToInt
                If type_text_courant = Class_Paragraphe.TypePossibleParagraphe.Descriptif AndAlso Not Localisation Then
                    ' An open description receives the rest of the document; otherwise, the
                    ' localisation heading is cut off with the same offsets as in the loop.
                    LstArticle.Last.DefinirDescription(Me.Correcteur.RichEditControl1.Document.GetRtfText(Me.Correcteur.RichEditControl1.Document.CreateRange(position_debut_paragraphe, position_fin_paragraphe - position_debut_paragraphe)))
                Else
                    Dim Localisation_Title As Match = Me.DocumentAtraitter.Regex_Import.RegexTitreLocalisation.Match(Me.DocumentAtraitter.DocumentRichEdit.GetText(Me.Correcteur.RichEditControl1.Document.CreateRange(position_debut_paragraphe, position_fin_paragraphe - position_debut_paragraphe), Me.DocumentAtraitter.OptionText))
                    LstArticle.Last.DefinirLocalisation(Me.Correcteur.RichEditControl1.Document.GetRtfText(Me.Correcteur.RichEditControl1.Document.CreateRange(position_debut_paragraphe + 1 + Localisation_Title.Length, position_fin_paragraphe - (Localisation_Title.Length + 1 + position_debut_paragraphe))), Me.DocumentAtraitter.Regex_Import.RegexTitreLocalisation.ToString)
                End If
            End If
        Catch ex As Exception
            ' An exception anywhere in the walk is reported once, and the articles built so far
            ' are still returned.
            Fonctions.MessageErreur(ex.Message, Me.Name, Reflection.MethodBase.GetCurrentMethod().Name, MessageBoxIcon.Error, Nothing)
        End Try
        Return LstArticle
    End Function
    ''' <summary>
    ''' Rereads the whole document from scratch: highlights, bookmarks, paragraphs and errors are
    ''' discarded, LireErreur rebuilds them, and the review restarts at the first error.
    ''' </summary>
    Public Sub Relire_Click(sender As Object, e As EventArgs) Handles relire.Click
        Cursor.Current = Cursors.WaitCursor
        ' Any exception ends the sequence without a message; the cursor is still restored
        ' afterwards.
        Try
            'Retirer les couleurs
            For Each erreur As Class_Erreur In DocumentAtraitter.List
                Dim Characteristique As CharacterProperties = DocumentAtraitter.DocumentRichEdit.BeginUpdateCharacters(erreur.ParagrapheRange)
                Characteristique.BackColor = System.Drawing.Color.Transparent
                DocumentAtraitter.DocumentRichEdit.EndUpdateCharacters(Characteristique)
            Next
            'Supprimer les favoris
            Dim q As Integer = Me.DocumentAtraitter.BookC.Count - 1
            ' The count is taken once, then the first bookmark is removed that many times, so
            ' index 0 is used each time as the collection shrinks.
            For j As Integer = 0 To q
                Me.DocumentAtraitter.BookC.Remove(Me.DocumentAtraitter.BookC.Item(0))
            Next
            ' Each paragraph is disposed before the list is cleared. Errors refer to paragraphs by
            ' index, so both lists are cleared together.
            For Each para As Class_Paragraphe In Me.DocumentAtraitter.ListParagraphe
                para.Dispose()
            Next
            Me.DocumentAtraitter.ListParagraphe.Clear()
            DocumentAtraitter.List.Clear()
            'Lire le document
            DocumentAtraitter.LireErreur(c_ProgressBar)
            ' The editor is set back to read-only, and the reread button is hidden and disabled.
            Correcteur.RichEditControl1.ReadOnly = True
            relire.Visible = False
            relire.Enabled = False
            'Desactiver Mode DOC
            Position = 0
            ' Btn_Terminer is enabled after a reread.
            Btn_Terminer.Enabled = True
            If Me.DocumentAtraitter.List.Count = 0 Then
                ' With no errors, the counters are set to zero but the review controls are not
                ' shown.
                DocumentAtraitter.ErreurFatales = 0
                DocumentAtraitter.Avertissement = 0
            Else
                Correcteur.Usr_GestionnaireProbleme1.Position = 0
                Mise_A_Jour_Nb_Warning()
                Reactiver_composants()
                Mise_A_Jour_Composants()
                Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Position).ParagrapheRange.End
                Correcteur.RichEditControl1.ScrollToCaret()
            End If
            Correcteur.ActualiserHierarchie()
            c_ProgressBar.EditValue = 0
            ' The message box is owned by a temporary TopMost form, which puts it above other
            ' windows; Using disposes that form afterwards.
            Using box As New Form() With {
                .TopMost = True
            }
                MessageBox.Show(box, "Fin du mode de modifications et relecture effectuée", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Using
            Correcteur.TreeList2.ExpandAll()

        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows and enables each control that Desactiver_Composants hides, and also enables the form's
    ''' TreeList2 and RibbonControl1. Mise_A_Jour_Composants then trims the navigation and anchor
    ''' buttons to the current error.
    ''' </summary>
    Public Sub Reactiver_composants()
        Txt_NbAvertissement.Show()
        Txt_NbErreurs.Show()
        TextTitrePre.Show()
        Btn_suivant.Enabled = True
        Btn_precedent.Enabled = True
        Txt_Localisation.Show()
        Btn_Ignorer.Show()
        Txt_Localisation.Enabled = True
        Btn_Ignorer.Enabled = True
        Btn_probleme_prov_pre.Enabled = True
        Btn_ancrer.Enabled = True
        Btn_ancrer.Show()
        Btn_probleme_prov_pre.Show()
        Btn_texte_art_correct.Show()
        Btn_texte_art_des.Show()
        Btn_texte_art_pre_des.Show()
        Correcteur.TreeList2.Enabled = True
        Correcteur.RibbonControl1.Enabled = True
        btn_go_art_cur.Show()
        btn_go_art_pre.Show()
        Btn_precedent.Show()
        Btn_suivant.Show()
        c_TitreAutresOption.Show()
        LabelControl3.Show()
    End Sub

    ''' <summary>
    ''' Brings the editor back to the current error's paragraph without changing Position.
    ''' </summary>
    Private Sub btn_go_art_cur_Click(sender As Object, e As EventArgs) Handles btn_go_art_cur.Click
        Cursor.Current = Cursors.WaitCursor
        Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.List(Me.Position).ParagrapheRange.End
        Correcteur.RichEditControl1.ScrollToCaret()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btn_go_art_pre_Click(sender As Object, e As EventArgs) Handles btn_go_art_pre.Click
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer = 1
        ' Walks back to the nearest Titre, TitreAncrer or TitreCorrige before the current
        ' ambiguity, or to the first paragraph when no such paragraph comes before it.
        Do While Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - i > 0 AndAlso Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - i).Type <> Class_Paragraphe.TypePossibleParagraphe.Titre AndAlso Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - i).Type <> Class_Paragraphe.TypePossibleParagraphe.TitreAncrer AndAlso Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - i).Type <> Class_Paragraphe.TypePossibleParagraphe.TitreCorrige
            i += 1
        Loop
        ' Example: an error at paragraph 4 with a title at 2 stops with i = 2, and the caret goes
        ' to the end of paragraph 2. With no title before it, the loop stops at paragraph 0.
        Correcteur.RichEditControl1.Document.CaretPosition = Me.DocumentAtraitter.ListParagraphe(Me.DocumentAtraitter.List(Me.Position).ParagrapheIndex - i).ParagrapheRange.End
        Correcteur.RichEditControl1.ScrollToCaret()
        Cursor.Current = Cursors.Default
    End Sub
End Class
