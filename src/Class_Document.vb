Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.API.Native.Implementation
Imports System.ComponentModel


''' <summary>
''' Analyses one rich-text document in place. It deletes fields, comments and leading text, records
''' one Class_Paragraphe per paragraph, and lists numbering errors, bookmarking each top-level error
''' and colouring its paragraph.
''' </summary>
Public Class Class_Document

    Implements IDisposable


    ' Class Pour gérer un document
    Private m_list As BindingList(Of Class_Erreur)
    Private m_ListParagraphe As BindingList(Of Class_Paragraphe)
    Private m_doc As DevExpress.XtraRichEdit.API.Native.Document
    Private m_ErreurFatales As Integer
    Private m_Avertissement As Integer
    Private m_BookC As DevExpress.XtraRichEdit.API.Native.BookmarkCollection
    Private m_option As TextFragmentOptions
    Private m_regex As Class_Regex


    ''' <summary>
    ''' The two lists are stored as references. Every error and paragraph found is added to the
    ''' caller's lists, and Dispose disposes their items.
    ''' </summary>
    Public Sub New(ByVal Document As DevExpress.XtraRichEdit.API.Native.Document, ByRef ListErreurs As BindingList(Of Class_Erreur), ByRef ListParagraphe As BindingList(Of Class_Paragraphe))

        'Permet de créer une nouvelle instance de la classe

        m_doc = Document
        m_list = ListErreurs
        m_ListParagraphe = ListParagraphe
        ' BookC is read once here; assigning DocumentRichEdit later leaves it on the bookmarks of
        ' the first document.
        m_BookC = m_doc.Bookmarks
        ' PreserveOriginalNumbering makes GetText include list numbering. This lets a heading
        ' numbered by a Word list still match RegexTestTitre.
        m_option = New DevExpress.XtraRichEdit.API.Native.Implementation.TextFragmentOptions With {.PreserveOriginalNumbering = True}
        ' With change tracking on, the deletions and insertions made here would be recorded as
        ' revisions instead of changing the text.
        m_doc.TrackChanges.Enabled = False

    End Sub

    Public Property List As BindingList(Of Class_Erreur)
        ' Liste d'erreurs situeés dans ce doucment
        Get
            Return m_list
        End Get
        Set(ByVal value As BindingList(Of Class_Erreur))
            m_list = value
        End Set
    End Property

    Public Property ListParagraphe As BindingList(Of Class_Paragraphe)
        ' Liste de paragraphes situés dans ce document 
        Get
            Return m_ListParagraphe
        End Get
        Set(ByVal value As BindingList(Of Class_Paragraphe))
            m_ListParagraphe = value
        End Set
    End Property

    Public Property DocumentRichEdit As DevExpress.XtraRichEdit.API.Native.Document
        ' Document ou faire l'analyse et l'import par la suite
        Get
            Return m_doc
        End Get
        Set(ByVal value As DevExpress.XtraRichEdit.API.Native.Document)
            m_doc = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before LireErreur or any title check; the constructor leaves it unset.
    ''' </summary>
    Public Property Regex_Import As Class_Regex
        Get
            Return m_regex
        End Get
        Set(ByVal value As Class_Regex)
            m_regex = value
        End Set
    End Property

    ''' <summary>
    ''' LireErreur and LireErreurPartiel only add to these counts; within this class only Dispose
    ''' sets them back to zero.
    ''' </summary>
    Public Property ErreurFatales As Integer
        ' Propriete Contient le nombre d'erreurs fatales du document
        Get
            Return m_ErreurFatales
        End Get
        Set(ByVal value As Integer)
            m_ErreurFatales = value
        End Set
    End Property

    Public Property Avertissement As Integer
        ' Propriete Contient le nombre d'avertissement dans le document
        Get
            Return m_Avertissement
        End Get
        Set(ByVal value As Integer)
            m_Avertissement = value
        End Set
    End Property

    Public Property BookC As DevExpress.XtraRichEdit.API.Native.BookmarkCollection
        ' Propriete Contient les collections de signets dans le document 
        Get
            Return m_BookC
        End Get
        Set(ByVal value As DevExpress.XtraRichEdit.API.Native.BookmarkCollection)
            m_BookC = value
        End Set
    End Property

    Public Property OptionText As TextFragmentOptions
        'Propriete Contient les contrainte d'extraction du texte d'un paragraphe ( Essentiellemnt la numeration des listes números.)
        Get
            Return m_option
        End Get
        Set(ByVal value As TextFragmentOptions)
            m_option = value
        End Set
    End Property

    ' Sub Qui Supprime les champs de numérotions automatique . Vu que ces champs sont supprimés lors de l'extraction du texte d'une paragraphe , Alors une fois 
    Private Sub SupprimerField()

        Try


            Dim ListRange As New List(Of DevExpress.XtraRichEdit.API.Native.DocumentRange)

            ' Supprimer la numeration automatique qui est une sorte de Field
            ' Vérification : Si Nombre de fields dans le document est >0 then

            For i As Integer = DocumentRichEdit.Fields.Count - 1 To 0 Step -1

                ' Mise à jour Liste de range Field 

                If DocumentRichEdit.Fields.Count > 0 Then

                    ' The loop only counts. Each pass deletes the last remaining field, once per
                    ' field present at the start, and the Count test stops early if a deletion
                    ' removed more than one field. Deleting the range of a field removes its
                    ' result text as well.
                    Dim PlageDocument As DevExpress.XtraRichEdit.API.Native.DocumentRange = DocumentRichEdit.Range
                    Dim SousDocument As DevExpress.XtraRichEdit.API.Native.SubDocument = PlageDocument.BeginUpdateDocument()
                    SousDocument.Delete(DocumentRichEdit.Fields.Last.Range)
                    PlageDocument.EndUpdateDocument(SousDocument)

                End If

            Next


        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
        End Try

    End Sub


    ' Sub Qui Supprime les commentaires et remarques lors de l'extraction du texte d'une paragraphe
    Private Sub SupprimerCommentaire()


        Try
            While DocumentRichEdit.Comments.Count > 0

                For Each comment As DevExpress.XtraRichEdit.API.Native.Comment In DocumentRichEdit.Comments

                    DocumentRichEdit.Comments.Remove(comment)

                    ' Removing a comment changes the collection being enumerated, so the For Each
                    ' is left after each removal and a fresh enumeration starts.
                    Continue While

                Next

                ' Reached only if Count is above zero but the enumeration yields nothing; this
                ' ends the loop instead of repeating it forever.
                Exit While

            End While

        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
        End Try


    End Sub

    ' Sub supprimer Sommaire si il existe dans le document
    Private Sub SupprimerSommaire(ByVal Liste_Par_Ignorer As List(Of Integer))

        ' Definition de booléano logique
        Dim Continuer As Boolean = False
        ' Counts the paragraphs before the first title that is not in a table, then deletes from
        ' the start of paragraph 0 to the start of that title in one range. If the first paragraph
        ' is already a title, n stays 0 and nothing is deleted.
        Dim n As Integer = 0
        Dim IgnorerParagraph As Boolean = False

        Dim DebutSuppression As DevExpress.XtraRichEdit.API.Native.DocumentPosition = DocumentRichEdit.Paragraphs.Item(0).Range.Start

        ' Test Si le premier parag existe
        While Continuer = False

            ' The last paragraph is never examined. If no title is found before it, n ends at
            ' Count - 1 and everything except the last paragraph is deleted.
            If DocumentRichEdit.Paragraphs.Count - 1 > n Then
                'On récupére le paragraphe le texte correspondant 
                ' On extrait le texte de ce paragraphe 
                Dim Paragraphe As DevExpress.XtraRichEdit.API.Native.Paragraph = DocumentRichEdit.Paragraphs.Item(n)

                IgnorerParagraph = False

                ' A table paragraph is never taken as the first title, so a table before the first
                ' title is deleted with the rest.
                If Liste_Par_Ignorer.Contains(Paragraphe.Index) Then

                    IgnorerParagraph = True

                End If

                If IgnorerParagraph = True OrElse Regex_Import.RegexTestTitre.IsMatch(DocumentRichEdit.GetText(Paragraphe.Range, OptionText)) = False Then

                    ' Avancer au suivant 
                    n += 1

                Else

                    ' Le premier texte est bien un titre alors on quitte 
                    Continuer = True

                End If
            Else

                ' Y'a aucun paragraphe 
                Continuer = True

            End If

        End While


        ' S'il existe un sommaire qui démare au début du doc
        If n > 0 Then

            ' Recupérer Longueur à supprimer 
            Dim TailleChaineASupp As Integer = DocumentRichEdit.Paragraphs.Item(n).Range.Start.ToInt() - DocumentRichEdit.Paragraphs.Item(0).Range.Start.ToInt()
            ' Suppression de la range identifiée

            DocumentRichEdit.Delete(DocumentRichEdit.CreateRange(DebutSuppression, TailleChaineASupp))

        End If


    End Sub

    ''' <summary>
    ''' Turns list numbering into plain text: each numbered paragraph loses its list numbering and
    ''' gets the numbering text inserted at its start. Paragraphs are collected from last to first,
    ''' so each insertion only shifts paragraphs already processed. Only paragraphs in a list (a
    ''' ListIndex of 0 or more) are collected.
    ''' </summary>
    Public Shared Sub SupprimerTitreEtRemplacer(ByRef ProgressBar As DevExpress.XtraEditors.ProgressBarControl, ByRef DocumentRichEdit As DevExpress.XtraRichEdit.API.Native.Document, ByRef OptionText As DevExpress.XtraRichEdit.API.Native.Implementation.TextFragmentOptions)
        ' Ajouter paragraphe avec format heading dans une liste 
        Dim ParagrapheHeading As New BindingList(Of DevExpress.XtraRichEdit.API.Native.Paragraph)
        ' ajouter tout paragraphe avec un listeindex >=0 donc ici
        For HP As Integer = DocumentRichEdit.Paragraphs.Count - 1 To 0 Step -1

            ' Parcour de la table des paragraphes
            If DocumentRichEdit.Paragraphs.Item(HP).ListIndex >= 0 Then
                ParagrapheHeading.Add(DocumentRichEdit.Paragraphs.Item(HP))
            End If

        Next

        Dim PreviousParagraphText As String
        Dim ActuelParagraphText As String

        Try

            PreviousParagraphText = ""
            ActuelParagraphText = ""

            For Each Paragraphe As DevExpress.XtraRichEdit.API.Native.Paragraph In ParagrapheHeading

                ProgressBar.Show()
                ' Each paragraph adds 100 divided by the count, about 100 in total. With no
                ' numbered paragraph the loop never runs, so there is no division by zero.
                ProgressBar.EditValue += (100 / ParagrapheHeading.Count)
                ProgressBar.Refresh()

                If Paragraphe.ListIndex >= 0 Then

                    PreviousParagraphText = DocumentRichEdit.GetText(Paragraphe.Range, OptionText)
                    DocumentRichEdit.Paragraphs.RemoveNumberingFromParagraph(Paragraphe)
                    ' GetText keeps list numbering, so the text read before removal minus the text
                    ' read after it is the numbering prefix. The insert below writes that prefix
                    ' back as plain characters. Example: "3.2 Walls" before and "Walls" after
                    ' differ by 4 characters, so "3.2 " is inserted at the start of the paragraph.
                    ' If removal made the text longer, Substring throws and the Catch ends the
                    ' whole loop, leaving the remaining paragraphs numbered.
                    ActuelParagraphText = DocumentRichEdit.GetText(Paragraphe.Range, OptionText)
                    'Suppression 
                    DocumentRichEdit.InsertText(Paragraphe.Range.Start, PreviousParagraphText.Substring(0, (PreviousParagraphText.Length - ActuelParagraphText.Length)))


                End If

            Next

        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", System.Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
        End Try


    End Sub


    ''' <summary>
    ''' Runs in this order: optional field removal, comment removal, table collection, removal of
    ''' everything before the first title, then one pass over the paragraphs. Results are appended
    ''' to List and ListParagraphe, which are not cleared here. Regex_Import must be set first;
    ''' otherwise the outer Catch reports the exception.
    ''' </summary>
    Public Sub LireErreur(ByVal ProgressBar As DevExpress.XtraEditors.ProgressBarControl)
        ' Sub qui vas Parcourir le document pour y déterminer les erreurs 
        ' Elle implique deux taches principale 
        ' 1 . Verifier si un titre est valide ou non en parcourant en particulier 
        '2 Lire chaque titre , définir son degré de validité , recupérer les breakPoint des les titres de premier niveau , , dire si tel titre est un titre ou localisation
        '3 Supprimer toute balise non conforme et procéder aux traitement autour 
        '4 Signaler les erreurs sur une liste 

        Try
            ' Autiliser pour ne pas perdre leur cmpatibilité avec le signet salvecar on les suppriment puis remet il y'a aura une link perdu avec liste des paragrpahes

            'Liste de parag à ignorer
            Dim Liste_Par_Ignorer As New List(Of Integer)

            Dim FlagIgnorer As Boolean = False

            'Test differentes erreurs 
            Dim TitreParentetabl As Boolean = False
            Dim previousTitre As String = Nothing
            Dim previousTitreIncorrecte As String = Nothing
            Dim localisation As Boolean = False
            Dim titre As String = ""
            Dim paragtext As String = ""
            Dim ErreurActuelle As Class_Erreur = Nothing

            ' Verifier que la suppression des filed est activée sinon supprimer les files  du doc 

            If Regex_Import.Parametres.Supprimer_Field = True Then
                SupprimerField()
            End If


            ' Supprimer les commentaires;
            SupprimerCommentaire()

            ' Bouclé les tableaux du document et recupérer l'index de ses paragraphe ou il appartient 

            If Not Regex_Import.Parametres.Lire_tableau = True Then


                ' Table paragraphs are only marked, not deleted, so paragraph indexes stay valid
                ' for the bookmarks. This first list keeps SupprimerSommaire from taking a table
                ' paragraph as the first title.
                For Each table As DevExpress.XtraRichEdit.API.Native.Implementation.NativeTable In DocumentRichEdit.Tables.Get(DocumentRichEdit.Range)

                    ' Recupérer ler paragraphe de début et de fin du tableau
                    Dim ParagrapheDebutTable As DevExpress.XtraRichEdit.API.Native.Paragraph = DocumentRichEdit.Paragraphs.Get(table.Range).First
                    Dim ParagrapheFinTable As DevExpress.XtraRichEdit.API.Native.Paragraph = DocumentRichEdit.Paragraphs.Get(table.Range).Last

                    ' Boucler sur les paragraphes et recupérer leur index pour bin les ignorés .!! on peut pas les supprimés car ça fait perdre leur compatibilité avec le siegnet 
                    For Ip As Integer = ParagrapheDebutTable.Index To ParagrapheFinTable.Index Step 1

                        If Ip < DocumentRichEdit.Paragraphs.Count Then
                            Liste_Par_Ignorer.Add(DocumentRichEdit.Paragraphs(Ip).Index)
                        End If

                    Next

                Next

            End If

            'Supprimer Sommaire dans le cas d'un décalage entre les index de la liste et paragraphe 
            SupprimerSommaire(Liste_Par_Ignorer)


            ' SupprimerSommaire deleted paragraphs at the start, which shifts every later index,
            ' so the table paragraphs are collected again. When Lire_tableau is True, nothing is
            ' collected and tables are analysed like any other text.
            If Not Regex_Import.Parametres.Lire_tableau = True Then


                'Réeinitaliser la liste de paragraphe ignorer 
                Liste_Par_Ignorer.Clear()

                For Each table As DevExpress.XtraRichEdit.API.Native.Implementation.NativeTable In DocumentRichEdit.Tables.Get(DocumentRichEdit.Range)

                    ' Recupérer ler paragraphe de début et de fin du tableau
                    Dim ParagrapheDebutTable As DevExpress.XtraRichEdit.API.Native.Paragraph = DocumentRichEdit.Paragraphs.Get(table.Range).First
                    Dim ParagrapheFinTable As DevExpress.XtraRichEdit.API.Native.Paragraph = DocumentRichEdit.Paragraphs.Get(table.Range).Last

                    ' Boucler sur les paragraphes et recupérer leur index pour bin les ignorés .!! on peut pas les supprimés car ça fait perdre leur compatibilité avec le siegnet 
                    For Ip As Integer = ParagrapheDebutTable.Index To ParagrapheFinTable.Index Step 1

                        If Ip < DocumentRichEdit.Paragraphs.Count Then
                            Liste_Par_Ignorer.Add(DocumentRichEdit.Paragraphs(Ip).Index)
                        End If

                    Next


                Next

            End If


            'Boucler les paragrpahes dans le document pour y déecter les erreurs 
            For Each ParagrapheItem In DocumentRichEdit.Paragraphs
                'Tester si le paragraphe appartient à la liste de paragraphe des tableau à ignorer lecture 

                ProgressBar.Show()

                ' The step is 100 divided by the current paragraph count, which drops as
                ' paragraphs before the first title are deleted. The bar continues from whatever
                ' value the caller left.
                ProgressBar.EditValue += (100 / DocumentRichEdit.Paragraphs.Count)
                ProgressBar.Refresh()

                ' Each paragraph after the first title falls into one branch, tested in this
                ' order: a title differing from the previous one, a location, a repeat of the
                ' previous title, and otherwise a description. In VB, the test previousTitre <>
                ' Nothing is also false for an empty string.
                FlagIgnorer = False

                ' Paragraphs found in tables above are listed as Ignorer after the first title and
                ' deleted before it.
                If Liste_Par_Ignorer.Contains(ParagrapheItem.Index) Then

                    FlagIgnorer = True

                End If

                ' Extraire le texte du paragraphe courant pur le traitement ainsi 
                paragtext = DocumentRichEdit.GetText(ParagrapheItem.Range, OptionText)

                ' On traite les parag qui ne sont pas dans le tableau 
                If FlagIgnorer = False Then

                    ' Seulemnt si le titre preceddent, même forme que le titre fixé par le regex

                    titre = Regex_Import.RegexTestTitre.Match(paragtext).ToString()

                    ' Verification de validité 

                    If previousTitre <> Nothing Then

                        'Le traitement dans ce bloque s'execute que s'il existe un titre valide precedent qui est considérer comme parent de descendants potentiels
                        ' Extraction de certains champs defin de voir s'il y'a un title
                        'Si le titre actuel est un titre et le titre precedent est valide , if (title valide true)
                        'Sinon si le titre actuel est une localisation else if (title valide true
                        'Sinon if (titre valide true && localisation)
                        If Regex_Import.RegexTestTitre.IsMatch(paragtext) AndAlso previousTitre <> titre Then

                            ' Whitespace is removed before the title is compared and stored, so
                            ' previousTitre holds the compact form from here on.
                            titre = Regex.Replace(titre, "\s", "")

                            ' Test si traitement ok , if (titre valide true && localisation false)
                            ' Modification de Titre Precedent par titre actuel 
                            ' Modification également de previousTitreIncorrecte par titre Incorrect 
                            ' Modifier la liste de paragraphe & ercurs courante et actuelle 
                            ' Modifier le flag d'erreur 
                            ' Si  titre non valide et titreIncorrect valide error else continuer 
                            ' Sinon (titre non valide)

                            'On joue la sequence suivante des actions 
                            ' si valide 
                            'Traiter la liste des erreur avant de commencer la traitement du paragrpahe 
                            If IsParagraphValid(previousTitre, titre) Then

                                previousTitre = titre
                                ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.Titre, Nothing, paragtext))
                                TitreParentetabl = True
                                previousTitreIncorrecte = Nothing


                            Else


                                'Le cas ou le paragraphe est invalide mais un autre plus petit est existant
                                'if (titre avec suffixe && (titre prefixe ou un titre sans su valide)|| titre norm mais incertain && titre suf valide 
                                'Si le type d'erreur est le même que celui du titre precedent 

                                ' Tester s'il entre dans le cas  un autre plus type un type petit length title - 1 , let suffix = regex savoir le suffix , indix suff 
                                If IsParagraphNotFound(previousTitre, titre) _
                               OrElse (previousTitreIncorrecte <> Nothing AndAlso IsParagraphValid(previousTitreIncorrecte, titre)) Then

                                    ' if droite else if gauche 

                                    If List.Count = 0 OrElse (TitreParentetabl = True) _
                                    OrElse List.Last.Description <> Class_Erreur.DescriptionPossible.DecalageTitrePrecedent Then

                                        ' A new top-level error with its own bookmark is opened in
                                        ' three cases: when List is empty, when the last title was
                                        ' accepted, or when the last top-level error is of another
                                        ' kind. Otherwise the title joins the Fille list of the
                                        ' last error. The bookmark is named after the paragraph
                                        ' index and covers the paragraph range minus its last
                                        ' character. Only top-level errors add to Avertissement.
                                        ErreurActuelle = New Class_Erreur(BookC.Create(ParagrapheItem.Range.Start, ParagrapheItem.Range.Length - 1, ParagrapheItem.Index.ToString()), Class_Erreur.DescriptionPossible.DecalageTitrePrecedent, ParagrapheItem.Index, ParagrapheItem.Range, New List(Of Class_Erreur), False)

                                        Try


                                            ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.TitreErrone, ErreurActuelle, paragtext))
                                            'La mise à jour de la liste d'erreur 
                                            List.Add(ErreurActuelle)

                                        Catch ex As Exception
                                            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                        End Try
                                        'ajouter ici l'instruction lier le parent à ce fils et suavegarder les breakpoints
                                        Avertissement = Avertissement + 1

                                    ElseIf (TitreParentetabl = False) Then

                                        ' Reached only when no title has been accepted since the
                                        ' last error and that error is a DecalageTitrePrecedent.
                                        ' The title is attached to it as a child, with no bookmark
                                        ' and no count.
                                        ErreurActuelle = New Class_Erreur(Class_Erreur.DescriptionPossible.DecalageTitrePrecedent, ParagrapheItem.Index, ParagrapheItem.Range, New List(Of Class_Erreur), True)

                                        Try

                                            ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.TitreErrone, ErreurActuelle, paragtext))
                                            List.Last.Fille.Add(ErreurActuelle)

                                        Catch ex As Exception
                                            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                        End Try

                                    End If

                                    ' Traitement de l'erreur 
                                    ' Mise à jour liste erreurs 
                                    previousTitreIncorrecte = titre

                                Else
                                    ' Cas le où le paragraphe ne cadre pas avec son niveau dans l'arborescence
                                    If List.Count = 0 OrElse (TitreParentetabl = True) OrElse List.Last.Description <> Class_Erreur.DescriptionPossible.ParentIntrouvable Then

                                        ' The grouping rule is the same as above. Each top-level
                                        ' ParentIntrouvable adds one to ErreurFatales, and
                                        ' previousTitreIncorrecte is left unchanged.
                                        ErreurActuelle = New Class_Erreur(BookC.Create(ParagrapheItem.Range.Start, ParagrapheItem.Range.Length - 1, ParagrapheItem.Index.ToString()), Class_Erreur.DescriptionPossible.ParentIntrouvable, ParagrapheItem.Index, ParagrapheItem.Range, New List(Of Class_Erreur), False)


                                        Try
                                            List.Add(ErreurActuelle)
                                            ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.TitreErrone, ErreurActuelle, paragtext))
                                        Catch ex As Exception
                                            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)


                                        End Try

                                        ErreurFatales += 1
                                    Else

                                        ErreurActuelle = New Class_Erreur(Class_Erreur.DescriptionPossible.ParentIntrouvable, ParagrapheItem.Index, ParagrapheItem.Range, New List(Of Class_Erreur), True)

                                        Try

                                            ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.TitreErrone, ErreurActuelle, paragtext))
                                            List.Last.Fille.Add(ErreurActuelle)

                                        Catch ex As Exception
                                            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                        End Try


                                    End If

                                End If
                                ' Any rejected title clears TitreParentetabl, so the next rejected
                                ' title of the same kind joins this group.
                                TitreParentetabl = False
                            End If
                            ' Any title, accepted or not, restarts the location sequence.
                            localisation = False


                        ElseIf Regex_Import.RegexTitreLocalisation.IsMatch(paragtext) AndAlso previousTitre <> titre Then
                            ' Si le documment comprte des sommaire a supprimer ou deja supprimé 
                            ' Si le sommaire a foramt heading supprimer tout de suite 
                            ' Suppression des paragraphes identifier comme sommaire 
                            ' Lancer la suppression de la numerotation heading

                            ' Puis suppression de toute localisation si titreproduit a localisation 
                            ' Si le titre produit a des descriptifs eux aussi 
                            ' Cas ou on a un parent précédent mais aucun parent fiable et oú le texture est entremellé avec la localisation 
                            'Le cas cité n'arrive que s'il exite un titre precedent considéré parent , si non ça sera déclarer comme erreur introuvable automatiquement
                            'Si  cmapatible compatible*/

                            'Si le titre actuel est une localisation

                            If localisation = True Then
                                ' The first location-like paragraph after a title is the
                                ' Localisation; further ones are Descriptif until the next title.
                                ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.Descriptif, paragtext))
                            Else
                                ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.Localisation, paragtext))
                            End If
                            localisation = True

                        ElseIf previousTitre = titre Then


                            ' Donc c'est un titre correcte 0000 - 0000
                            ' Cas deux title identique Update 29-06-2021
                            ErreurActuelle = New Class_Erreur(BookC.Create(ParagrapheItem.Range.Start, ParagrapheItem.Range.Length - 1, ParagrapheItem.Index), Class_Erreur.DescriptionPossible.TitreIdentiquePrecedent, ParagrapheItem.Index, ParagrapheItem.Range, New List(Of Class_Erreur), False)

                            ' A repeat of the previous accepted title always becomes a new
                            ' top-level fatal error, never grouped. It leaves previousTitre and
                            ' TitreParentetabl unchanged.
                            Try

                                ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.TitreErrone, ErreurActuelle, paragtext))
                                List.Add(ErreurActuelle)

                            Catch ex As Exception
                                Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                            End Try

                            ErreurFatales += 1
                        Else
                            ' Descriptifs                        
                            ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.Descriptif, paragtext))
                        End If


                    Else
                        ' Initialistino du premier title valide = un title constitué seuelement pas des chiffres

                        If Regex_Import.RegexTestTitre.IsMatch(paragtext) Then
                            ' The first paragraph matching RegexTestTitre becomes the reference
                            ' title without any sequence check. Paragraphs before it, in a table
                            ' or not, are deleted instead of listed, so ListParagraphe starts with
                            ' this title.
                            previousTitre = titre
                            TitreParentetabl = True

                            ' Titre Valdie donc on traite
                            ' 1) Si le paragrpahe contient uniquement pour la première fois que le title est vrai 
                            ' Succès du test
                            ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.Titre, paragtext))
                            'Echec du test
                        Else
                            ' Nettoyage du document 
                            ' Supprimer ce paragraphe du documment 
                            ' Ce paragraphe n'appartient à aucun taun 
                            DocumentRichEdit.Delete(ParagrapheItem.Range)
                        End If

                    End If

                ElseIf FlagIgnorer = True AndAlso previousTitre IsNot Nothing Then
                    ' Ajout du paragraphe comme étant ignorer paragraphs.add type paragraphe ignorer 
                    ' Dans Else On supprile prblm de compatibilié d'ou un décalage in procéder à sa suppression 
                    ' paragraph ignorer compte
                    ' Ajout du paragraphe comme étant ignorer paragraphs.add type paragraphe ignorer 
                    ListParagraphe.Add(New Class_Paragraphe(ParagrapheItem.Index, ParagrapheItem.Range, Class_Paragraphe.TypePossibleParagraphe.Ignorer, paragtext))
                Else
                    'Nettoyage du document 
                    'Supprimer le sommaire indexer par la propriété and il appartient
                    ' En dépit d'une erreur qui peut se produire par la suite fréros de compatibilité
                    DocumentRichEdit.Delete(ParagrapheItem.Range)
                End If
                'Enregistrer la dernère erreur sur une variable pour la beoin de lamise à jour de la couleur de fond
                ' Mise a jour de la couleur de fond

                If ErreurActuelle IsNot Nothing Then
                    ErreurActuelle = Nothing
                End If

            Next


            ' Réinitialiser variables dinifinir avant la boucles pour la boucle si on veut lancer un deuxiéme lecture 

            TitreParentetabl = False

            '':  Réinitiliser toutes les variables 
            If previousTitre IsNot Nothing Then
                previousTitre = Nothing
            End If

            If previousTitreIncorrecte IsNot Nothing Then
                previousTitreIncorrecte = Nothing
            End If

            ' Vider la localisation 
            localisation = False
            titre = Nothing
            paragtext = Nothing


            If ErreurActuelle IsNot Nothing Then
                ErreurActuelle = Nothing
            End If

            ' Mise à jour de la couleur de fond des erreurs
            For Each Erreur As Class_Erreur In List

                ' Only top-level errors are in List, so child errors get no background colour.
                ' LireErreurPartiel sets the colour back to Transparent when it drops an error.
                Dim RangeFore As DevExpress.XtraRichEdit.API.Native.CharacterProperties
                RangeFore = m_doc.BeginUpdateCharacters(Erreur.ParagrapheRange)
                RangeFore.BackColor = Color.Thistle
                m_doc.EndUpdateCharacters(RangeFore)

            Next

        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Re-checks paragraphs ParagrapheDepart to ParagrapheFin only against each other, without
    ''' using earlier titles. Old errors in the range lose their colour and bookmark, new ones are
    ''' merged into List in paragraph order, and the entries of the range are written back into
    ''' ListParagraphe.
    ''' </summary>
    Public Sub LireErreurPartiel(ByRef ProgressBar As DevExpress.XtraEditors.ProgressBarControl, ByRef ParagrapheDepart As Class_Paragraphe, ByRef ParagrapheFin As Class_Paragraphe, ByVal ListePar As BindingList(Of Class_Paragraphe))

        'Vider la liste des erreurs si on fait changer l'état d'analyse de quelqus paragraphes
        ' Up 09-01-2020
        Dim ListErreurASupp As New List(Of Class_Erreur)
        ' Réinitialiser la liste des erreurs 

        Dim previousTitre As String = Nothing
        Dim previousTitreIncorrecte As String = Nothing
        Dim TitreParentetabl As Boolean = False

        Dim localisation As Boolean = False
        Dim titre As String = Nothing
        Dim ErreurActuelle As Class_Erreur = Nothing
        Dim paragtext As String = ""


        ' Errors are collected first and removed afterwards, because removing from List inside a
        ' For Each over it would throw. Only top-level errors are matched by index; their children
        ' go with them.
        For Each Erreur As Class_Erreur In List

            If Erreur.ParagrapheIndex >= ParagrapheDepart.ParagrapheIndex AndAlso Erreur.ParagrapheIndex <= ParagrapheFin.ParagrapheIndex Then

                ListErreurASupp.Add(Erreur)

            End If

        Next

        ' supprimer les erreurs 

        For Each erreur As Class_Erreur In ListErreurASupp

            ' Désactiver fond rouge 
            Dim range As DevExpress.XtraRichEdit.API.Native.CharacterProperties
            range = DocumentRichEdit.BeginUpdateCharacters(erreur.ParagrapheRange)
            range.BackColor = Color.Transparent
            DocumentRichEdit.EndUpdateCharacters(range)

            ' Supprimer le bookmark 
            BookC.Remove(erreur.Lieu)

            ' Supprimer l'erreur de la liste erreur 
            List.Remove(erreur)
        Next

        ' On doit traiter deux choses 
        ' 1 - Parcourir la liste des paragraphes entres le déut- la fin et effectuer l'unalyse de tel a tel
        ' 2 - Ajouter les erreurs obtenues dans la liste des erreurs et supprimer les derniers erreurs qui partent sur le fin

        ' Recupérer les paragraphes concernées 
        Dim Listeparagraphes As New BindingList(Of Class_Paragraphe)

        ' An exception in this block ends the re-check with an error message. Paragraphs already
        ' processed keep their new Type, and the errors found so far are not added to List.
        Try

            For i As Integer = ParagrapheDepart.ParagrapheIndex To ParagrapheFin.ParagrapheIndex

                ' ListePar.Item(i) is taken as document paragraph i. This holds because LireErreur
                ' deletes every paragraph before the first title and then adds exactly one entry
                ' per remaining paragraph, table paragraphs included as Ignorer. The bounds are
                ' inclusive, so ListePar must hold an entry at index ParagrapheFin.
                Listeparagraphes.Add(ListePar.Item(i))

            Next

            ' Ajouter les erreurs une fois identifiés

            ' Faire ajouter erreurs dans liste      


            Dim ListeErreursSection As New BindingList(Of Class_Erreur)

            For Each ParagraphDepart In Listeparagraphes

                'le paragrphe concernée 

                ProgressBar.Show()

                ProgressBar.EditValue += (100 / Listeparagraphes.Count)
                ProgressBar.Refresh()

                ' Whether a paragraph is skipped comes from its stored Type, not from the tables
                ' of the document.
                Dim FlagIgnorer As Boolean = ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer

                ' Extraire le texte du paragraphe courant pur le traitement ainsi 
                paragtext = DocumentRichEdit.GetText(ParagraphDepart.ParagrapheRange, OptionText)


                ' Si pas ignorer 

                If FlagIgnorer = False Then

                    ' on traite seulement la nouvelle listepara avec la liste paragraphe

                    'Si listeparagraphe.Temp.tapéeTige paragrpah.count inférieur à la liste paragraphe du document actuel 
                    ' else  si Listeparagrphe.Temp et liste paragrapheactuelle 

                    If ListParagraphe.Count <= ParagraphDepart.ParagrapheIndex OrElse (ListParagraphe.Count > ParagraphDepart.ParagrapheIndex AndAlso ListParagraphe.Contains(ListParagraphe(ParagraphDepart.ParagrapheIndex))) Then


                        ' Faire ce traitement seulement si le texte est une parag = une section valide 
                        ' Ou il est dans la liste des paragraphes comme étant des analysé 
                        titre = Regex_Import.RegexTestTitre.Match(paragtext).ToString()

                        ' Verification de validité 

                        If previousTitre <> Nothing Then

                            'Le traitement dans ce bloque s'execute que s'il existe un titre valide precedent qui est considérer comme parent de descendants potentiels
                            ' Extraction de certains champs defin de voir s'il y'a un title
                            'Si le titre actuel est un titre et le titre precedent est valide , if (title valide true)
                            'Sinon si le titre actuel est une localisation else if (title valide true
                            'Sinon if (titre valide true && localisation)
                            If Regex_Import.RegexTestTitre.IsMatch(paragtext) AndAlso previousTitre <> titre Then

                                titre = Regex.Replace(titre, "\s", "")

                                ' Test si traitement ok , if (titre valide true && localisation false)
                                ' Modification de Titre Precedent par titre actuel 
                                ' Modification également de previousTitreIncorrecte par titre Incorrect 
                                ' Modifier la liste de paragraphe & ercurs courante et actuelle 
                                ' Modifier le flag d'erreur 
                                ' Si  titre non valide et titreIncorrect valide error else continuer 
                                ' Sinon (titre non valide)

                                'On joue la sequence suivante des actions 
                                ' si valide 
                                'Traiter la liste des erreur avant de commencer la traitement du paragrpahe 
                                If IsParagraphValid(previousTitre, titre) Then

                                    previousTitre = titre
                                    ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.Titre
                                    TitreParentetabl = True
                                    previousTitreIncorrecte = Nothing
                                Else


                                    'Le cas ou le paragraphe est invalide mais un autre plus petit est existant
                                    'if (titre avec suffixe && (titre prefixe ou un titre sans su valide)|| titre norm mais incertain && titre suf valide 
                                    'Si le type d'erreur est le même que celui du titre precedent 

                                    ' Tester s'il entre dans le cas  un autre plus type un type petit length title - 1 , let suffix = regex savoir le suffix , indix suff 
                                    If IsParagraphNotFound(previousTitre, titre) _
                                   OrElse (previousTitreIncorrecte <> Nothing AndAlso IsParagraphValid(previousTitreIncorrecte, titre)) Then

                                        ' if droite else if gauche 

                                        If ListeErreursSection.Count = 0 OrElse (TitreParentetabl = True) _
                                    OrElse ListeErreursSection.Last.Description <> Class_Erreur.DescriptionPossible.DecalageTitrePrecedent Then

                                            ' Grouping here uses ListeErreursSection, so an error
                                            ' never joins a group that started before
                                            ' ParagrapheDepart.
                                            ErreurActuelle = New Class_Erreur(BookC.Create(ParagraphDepart.ParagrapheRange.Start, ParagraphDepart.ParagrapheRange.Length - 1, ParagraphDepart.ParagrapheIndex.ToString()), Class_Erreur.DescriptionPossible.DecalageTitrePrecedent, ParagraphDepart.ParagrapheIndex, ParagraphDepart.ParagrapheRange, New List(Of Class_Erreur), False)

                                            Try


                                                ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone
                                                ParagraphDepart.Erreur = ErreurActuelle
                                                ListeErreursSection.Add(ErreurActuelle)

                                            Catch ex As Exception
                                                Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                            End Try

                                            'ajouter ici l'instruction lier le parent à ce fils et suavegarder les breakpoints
                                            Avertissement += 1


                                        ElseIf (TitreParentetabl = False) Then

                                            ErreurActuelle = New Class_Erreur(Class_Erreur.DescriptionPossible.DecalageTitrePrecedent, ParagraphDepart.ParagrapheIndex, ParagraphDepart.ParagrapheRange, New List(Of Class_Erreur), True)

                                            Try

                                                ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone
                                                ParagraphDepart.Erreur = ErreurActuelle
                                                ListeErreursSection.Last.Fille.Add(ErreurActuelle)

                                            Catch ex As Exception
                                                Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                            End Try

                                        End If

                                        ' Traitement de l'erreur 
                                        ' Mise à jour liste erreurs 
                                        previousTitreIncorrecte = titre

                                    Else
                                        ' Cas le où le paragraphe ne cadre pas avec son niveau dans l'arborescence
                                        If ListeErreursSection.Count = 0 OrElse (TitreParentetabl = True) OrElse ListeErreursSection.Last.Description <> Class_Erreur.DescriptionPossible.ParentIntrouvable Then

                                            ErreurActuelle = New Class_Erreur(BookC.Create(ParagraphDepart.ParagrapheRange.Start, ParagraphDepart.ParagrapheRange.Length - 1, ParagraphDepart.ParagrapheIndex.ToString()), Class_Erreur.DescriptionPossible.ParentIntrouvable, ParagraphDepart.ParagrapheIndex, ParagraphDepart.ParagrapheRange, New List(Of Class_Erreur), False)

                                            Try


                                                ListeErreursSection.Add(ErreurActuelle)
                                                ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone
                                                ParagraphDepart.Erreur = ErreurActuelle

                                            Catch ex As Exception
                                                Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                            End Try

                                            ErreurFatales += 1
                                        Else

                                            ErreurActuelle = New Class_Erreur(Class_Erreur.DescriptionPossible.ParentIntrouvable, ParagraphDepart.ParagrapheIndex, ParagraphDepart.ParagrapheRange, New List(Of Class_Erreur), True)

                                            Try

                                                ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone
                                                ParagraphDepart.Erreur = ErreurActuelle
                                                ListeErreursSection.Last.Fille.Add(ErreurActuelle)

                                            Catch ex As Exception
                                                Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                            End Try

                                        End If

                                    End If
                                    TitreParentetabl = False
                                End If
                                localisation = False

                            ElseIf Regex_Import.RegexTitreLocalisation.IsMatch(paragtext) AndAlso previousTitre <> titre Then

                                If localisation = True Then
                                    ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.Descriptif
                                Else
                                    ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.Localisation
                                End If
                                localisation = True

                            ElseIf previousTitre = titre Then


                                ' Donc c'est un titre correcte 0000 - 0000

                                ErreurActuelle = New Class_Erreur(BookC.Create(ParagraphDepart.ParagrapheRange.Start, ParagraphDepart.ParagrapheRange.Length - 1, ParagraphDepart.ParagrapheIndex), Class_Erreur.DescriptionPossible.TitreIdentiquePrecedent, ParagraphDepart.ParagrapheIndex, ParagraphDepart.ParagrapheRange, New List(Of Class_Erreur), False)
                                Try

                                    ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.TitreErrone
                                    ParagraphDepart.Erreur = ErreurActuelle
                                    ListeErreursSection.Add(ErreurActuelle)
                                Catch ex As Exception
                                    Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

                                End Try

                                ErreurFatales += 1
                            Else
                                ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.Descriptif
                            End If
                        Else
                            ' Initialistino du premier title valide = un title constitué seuelement pas des chiffres
                            previousTitre = titre
                            ' With no reference yet, the paragraph becomes the reference title
                            ' without a check, and its Type and Erreur are left as they were. If
                            ' it is not a title, titre is empty and the next paragraph is tried
                            ' the same way.
                            TitreParentetabl = True

                        End If

                    End If


                ElseIf FlagIgnorer = True Then

                    ' Désactiver tout les flag 
                    ' Supps erreur de la liste 

                    ParagraphDepart.Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer
                    ' An ignored paragraph loses any error it had recorded.
                    ParagraphDepart.Erreur = Nothing

                End If

                ErreurActuelle = Nothing

            Next

            ' Cas ou y'a des erreurs trouvez la, mais le traitement de base de nouveau paragrphe et éviter un décalage
            ' Ajout dans la liste principale 
            ' Nettoyer la liste d'erreur
            ' Ajouter dans la liste principale 
            ' Change la couleur de fond 


            For Each ErreurNew As Class_Erreur In ListeErreursSection

                Dim IndexTarget As Integer = 0

                ' Récuger l'information de la  position où la sorte est trouvées et suitour le logique ajout
                'recherche index 
                While IndexTarget < List.Count AndAlso List.Item(IndexTarget).ParagrapheIndex < ErreurNew.ParagrapheIndex
                    IndexTarget += 1
                End While

                ' List stays sorted by paragraph index: the new error goes before the first error
                ' with an equal or higher index. Example: indexes 3, 10, 25 plus a new error at 12
                ' give 3, 10, 12, 25.
                List.Insert(IndexTarget, ErreurNew)


                Dim RangeFore As DevExpress.XtraRichEdit.API.Native.CharacterProperties
                RangeFore = DocumentRichEdit.BeginUpdateCharacters(ErreurNew.ParagrapheRange)
                RangeFore.BackColor = Color.Thistle
                DocumentRichEdit.EndUpdateCharacters(RangeFore)
            Next

            For Each paragraphe As Class_Paragraphe In Listeparagraphes
                ' Entries are written back at their paragraph index, replacing those of the range
                ' in ListParagraphe.
                ListParagraphe.Item(paragraphe.ParagrapheIndex) = paragraphe
            Next


        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Returns True when the current title may follow the previous one. Tried in order: first child
    ''' of the previous title, next sibling, then next sibling of one of its ancestors.
    ''' </summary>
    Public Function IsParagraphValid(ByVal TitrePrecedent As String, ByVal TitreActuel As String)
        ' Fonction qui juge de la validite d'un titre celon les critere difnis 
        TitrePrecedent = Regex.Replace(Regex.Replace(TitrePrecedent, "\s", ""), Regex_Import.EnsembleSeparateurs, ".")
        ' Whitespace is removed before separators become dots, so "2 . 3" and "2.3" compare equal.
        TitreActuel = Regex.Replace(Regex.Replace(TitreActuel, "\s", ""), Regex_Import.EnsembleSeparateurs, ".")


        If Class_Regex.Regex_Forme_Zero_Nombre.IsMatch(TitrePrecedent) Then
            TitrePrecedent = Class_Paragraphe.FiltrerTitreParagraphe(TitrePrecedent)
        End If

        If Class_Regex.Regex_Forme_Zero_Nombre.IsMatch(TitreActuel) Then
            TitreActuel = Class_Paragraphe.FiltrerTitreParagraphe(TitreActuel)
        End If


        ' Case 1: 
        ' Test si le less title valid + 1 , T concorde avec le titre actuel " TitrePre." 
        Try

            ' The previous title is turned into a pattern: separators matched by
            ' EnsembleSeparateurs are written as \. and are followed by a dot, a 0 or 1, optional
            ' suffixes and trailing non-digits. The match has to equal the whole current title.
            ' Example: after "2.3", "2.3.0" and "2.3.1" pass as first children, while "2.3.10"
            ' fails because the match stops at "2.3.1". If the pattern cannot be built, the Catch
            ' reports it and the checks below still run.
            If New Regex(Regex.Replace(Regex.Replace(TitrePrecedent, "\s", ""), Regex_Import.EnsembleSeparateurs, "\.") & "\s*(\.)\s*[0-1](" & Regex_Import.EnsembleSuffixes & ")*[^\s0-9\.]*").Match(TitreActuel).ToString() = TitreActuel Then
                Return True
            End If


        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)

        End Try

        ' Case 2: Test si titre et le titreprecedent au suffixe correspond celon un ordre valide dans l'ensemble des suffixes

        'Récuperer les suffixes 
        ' Recupérer dernier chiffres titre actueel , dernier chiffre titre precedent
        ' Condition1: Test si titre actuel 0000.00.1(4) 0000.00.1
        ' Condition2: Test si  Title act= Title prec + 1 

        Dim Suffixe_Precedent As String = Class_Regex.Regex_Recuperer_Fin_Titre.Match(TitrePrecedent).ToString()
        Dim Suffixe_Actuel As String = Class_Regex.Regex_Recuperer_Fin_Titre.Match(TitreActuel).ToString()

        Dim Regex_Test_Suffixe As New Regex("[A-Za-z]+")

        ' Stockerles chiffre

        Dim Chiffre_TitrePrecedent As Integer = -1
        Dim Chiffre_TitreActuel As Integer = -1

        ' Determiner la profondeur de chaque title car cela est un pré-requis pour estimer une marge d'erreur
        Dim profondeur_TitrePrecedent As Integer = TitrePrecedent.Count(Function(x) x = ".")
        ' Depth is the number of dots: "2.3.4" has depth 2.
        Dim profondeur_TitreActuel As Integer = TitreActuel.Count(Function(x) x = ".")

        ' determiner Prefixe Titre Precedent 
        Dim TitrePrecedent_prefixe As String = ""

        ' The prefix drops the last part, so "2.3.4" gives "2.3". A dot-less title is its own
        ' prefix, which is why the sibling test below has a second form for dot-less titles.
        If TitrePrecedent.Contains(".") Then
            'ici pas withSeparator
            TitrePrecedent_prefixe = TitrePrecedent.Substring(0, TitrePrecedent.LastIndexOf("."))
        Else
            TitrePrecedent_prefixe = TitrePrecedent
        End If

        ' determiner Prefixe Titre Actuel
        Dim TitreActuel_pref As String = ""

        If TitreActuel.Contains(".") Then
            'ici pas withSeparator
            TitreActuel_pref = TitreActuel.Substring(0, TitreActuel.LastIndexOf("."))
        Else
            TitreActuel_pref = TitreActuel
        End If

        Try
            ' Extraire la profondeur du titre Prec 
            If profondeur_TitreActuel = profondeur_TitrePrecedent Then

                ' Recuperer le chiffre apres le dernier point du titre prec
                If Suffixe_Precedent <> Nothing Then

                    ' Recuperer le chiffre apres le dernier point du titre prec
                    If Integer.TryParse(Class_Regex.Regex_Savoir_Chiffres_Debut.Match(Suffixe_Precedent).ToString(), Chiffre_TitrePrecedent) Then
                        ' The previous number is stored already plus one. Later equality with
                        ' Chiffre_TitreActuel therefore means the current number follows the
                        ' previous one, and Chiffre_TitreActuel = Chiffre_TitrePrecedent - 1 means
                        ' both numbers are the same.
                        Chiffre_TitrePrecedent = Chiffre_TitrePrecedent + 1
                    Else
                        ' A final part with no leading digits rejects the title at once; the
                        ' ancestor walk below is not tried.
                        Return False

                    End If

                Else
                    Chiffre_TitrePrecedent = -1

                End If

                ' Recuperer le chiffre apres le dernier point du titre act
                If Suffixe_Actuel <> Nothing Then

                    ' Recuperer le chiffre apres le dernier point du titre act
                    If Integer.TryParse(Class_Regex.Regex_Savoir_Chiffres_Debut.Match(Suffixe_Actuel).ToString(), Chiffre_TitreActuel) Then
                    Else
                        Return False

                    End If

                Else
                    Chiffre_TitreActuel = -1

                End If

                ' Si chiffre du titre actuel = chiffre titre Precedent + 1 , 0000.00.01

                ' Si le titre precedent n'as pas de suffixe alors on recurpe tout les chiffres messages Atantion avec le suffixe correspondent 0000.00.04 => 0000.00 fin suffixe cc ht
                'Si le title actuel n'as aucun suffixe pressonu. Not Test ..suffixe act =  0000 .00 wilh suffixes vrai 
                If Regex_Test_Suffixe.IsMatch(Suffixe_Actuel) Then
                    ' ecrtie tout ds la liste principale 
                    ' tester juste si suffixeI est consistan  
                    If Regex_Test_Suffixe.IsMatch(Suffixe_Precedent) Then

                        ' Si le suffixe predecent et act all whihte list
                        If PassageSuffixeValide(Regex_Test_Suffixe.Match(Suffixe_Precedent).ToString(), Regex_Test_Suffixe.Match(Suffixe_Actuel).ToString()) Then
                            ' Both final parts carry letters: it is accepted when the current
                            ' letters come later in ListSuffixes. Otherwise the sibling test below
                            ' may still accept it.
                            Return True
                        End If

                    Else
                        ' tester juste si chiffre precedent  car le previous mach
                        If Chiffre_TitreActuel = Chiffre_TitrePrecedent - 1 AndAlso Chiffre_TitreActuel >= 0 AndAlso Chiffre_TitrePrecedent >= 0 Then
                            ' Only the current final part carries letters: it is accepted when
                            ' both final parts start with the same number.
                            Return True
                        End If

                    End If

                End If
            Else
                ' message Atntion erreur le title eporté 
                Chiffre_TitrePrecedent = -1
                ' Different depths skip the sibling test below, so only the ancestor walk can
                ' accept such a title.
                Chiffre_TitreActuel = -1
            End If

            ' Case 3: Test avec Suffixe vide  et  encetre
        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
        End Try

        Suffixe_Precedent = Nothing
        profondeur_TitreActuel = 0
        profondeur_TitrePrecedent = 0

        ' Lancer traitement si title actuel - 1 = title prec 
        If ((TitreActuel_pref = TitrePrecedent_prefixe AndAlso Chiffre_TitreActuel <> -1 AndAlso Chiffre_TitrePrecedent <> -1 AndAlso Chiffre_TitrePrecedent = Chiffre_TitreActuel) OrElse (TitreActuel_pref = TitreActuel AndAlso TitrePrecedent_prefixe = TitrePrecedent AndAlso Chiffre_TitreActuel <> -1 AndAlso Chiffre_TitrePrecedent <> -1 AndAlso (Chiffre_TitrePrecedent = Chiffre_TitreActuel))) Then
            ' Reached for siblings. Example: "4.2.3" then "4.2.4" (same prefix "4.2", and 3 + 1 =
            ' 4), or dot-less "3" then "4", where each title is its own prefix.
            Suffixe_Actuel = Nothing
            Return True
        Else
            Chiffre_TitreActuel = 0
            Chiffre_TitrePrecedent = 0
        End If
        ' Sinon case non traiter

        ' erreur non traiter Case 4: 

        TitreActuel_pref = Nothing
        TitrePrecedent_prefixe = Nothing
        ' This walks up the ancestors of the previous title. Each pass drops one part and checks
        ' whether the current title is the next sibling of that ancestor. A previous title with no
        ' dot never enters the loop, so the result is False.
        Dim titrePrecedentTemp As String = TitrePrecedent
        Dim Terminer = False


        Dim titreSuffFinal As String = ""


        Try
            ' Consécutive hierarchical decrement

            While titrePrecedentTemp.Contains(".") AndAlso Terminer = False
                ' Each pass drops one part: "2.3.4" becomes "2.3", then "2".
                titrePrecedentTemp = titrePrecedentTemp.Substring(0, titrePrecedentTemp.LastIndexOf("."))

                If titrePrecedentTemp.Contains(".") Then


                    titreSuffFinal = titrePrecedentTemp.Substring(titrePrecedentTemp.LastIndexOf(".") + 1, titrePrecedentTemp.Length - titrePrecedentTemp.LastIndexOf(".") - 1)

                    Dim prefin As Integer = 0

                    If Not Integer.TryParse(Class_Regex.Regex_Savoir_Chiffres_Debut.Match(titreSuffFinal).ToString, prefin) Then
                        ' A part without leading digits ends the whole check with False.
                        Return False
                    Else

                        If Regex_Test_Suffixe.IsMatch(titreSuffFinal) AndAlso Regex_Test_Suffixe.IsMatch(Suffixe_Actuel) Then
                            ' si le parent act = aux =  prec
                            If Class_Regex.Regex_Savoir_Chiffres_Debut.Match(titreSuffFinal).ToString = Class_Regex.Regex_Savoir_Chiffres_Debut.Match(Suffixe_Actuel).ToString Then

                                Terminer = PassageSuffixeValide(Regex_Test_Suffixe.Match(titreSuffFinal).ToString(), Regex_Test_Suffixe.Match(Suffixe_Actuel).ToString())
                            Else
                                Terminer = (titrePrecedentTemp.Substring(0, titrePrecedentTemp.LastIndexOf(".") + 1) & (prefin + 1).ToString() = TitreActuel.Substring(0, TitreActuel.LastIndexOf(".")) & Class_Regex.Regex_Savoir_Chiffres_Debut.Match(Suffixe_Actuel).ToString())
                            End If

                        ElseIf Not Regex_Test_Suffixe.IsMatch(titreSuffFinal) AndAlso Regex_Test_Suffixe.IsMatch(Suffixe_Actuel) Then

                            ' With a lettered current part, either the same number as the ancestor
                            ' part or the next number is accepted.
                            Terminer = (titrePrecedentTemp.Substring(0, titrePrecedentTemp.LastIndexOf(".") + 1) & (prefin + 1).ToString() = TitreActuel.Substring(0, TitreActuel.LastIndexOf(".")) & Class_Regex.Regex_Savoir_Chiffres_Debut.Match(Suffixe_Actuel).ToString()) OrElse (titrePrecedentTemp.Substring(0, titrePrecedentTemp.LastIndexOf(".") + 1) & (prefin).ToString() = TitreActuel.Substring(0, TitreActuel.LastIndexOf(".")) & Class_Regex.Regex_Savoir_Chiffres_Debut.Match(Suffixe_Actuel).ToString())

                        Else
                            ' Example: with previous "2.3.4" and current "2.4", the ancestor is
                            ' "2.3" with last part 3, and "2." & 4 gives "2.4", so the result is
                            ' True.
                            Terminer = (titrePrecedentTemp.Substring(0, titrePrecedentTemp.LastIndexOf(".") + 1) & (prefin + 1).ToString() = TitreActuel)
                        End If
                    End If
                Else
                    ' If the ancestor has no dot but the current title does, nothing is tested,
                    ' and the loop ends with False because no dot is left.
                    If TitreActuel.Contains(".") Then
                    Else
                        Dim suffpre As Integer = 0

                        If Not Integer.TryParse(Class_Regex.Regex_Savoir_Chiffres_Debut.Match(titrePrecedentTemp).ToString, suffpre) Then
                            Return False
                        Else


                            If Regex_Test_Suffixe.IsMatch(titrePrecedentTemp) AndAlso Regex_Test_Suffixe.IsMatch(TitreActuel) Then

                                If Class_Regex.Regex_Savoir_Chiffres_Debut.Match(titrePrecedentTemp).ToString = Class_Regex.Regex_Savoir_Chiffres_Debut.Match(Suffixe_Actuel).ToString Then
                                    Terminer = PassageSuffixeValide(Regex_Test_Suffixe.Match(titrePrecedentTemp).ToString, Regex_Test_Suffixe.Match(TitreActuel).ToString)
                                Else
                                    Terminer = ((suffpre + 1).ToString() = Class_Regex.Regex_Savoir_Chiffres_Debut.Match(TitreActuel).ToString)
                                End If

                            ElseIf Not Regex_Test_Suffixe.IsMatch(titrePrecedentTemp) AndAlso Regex_Test_Suffixe.IsMatch(TitreActuel) Then
                                Terminer = ((suffpre + 1).ToString() = Class_Regex.Regex_Savoir_Chiffres_Debut.Match(TitreActuel).ToString) OrElse (suffpre).ToString() = Class_Regex.Regex_Savoir_Chiffres_Debut.Match(TitreActuel).ToString
                            Else
                                ' Example: with previous "2.3.4" and current "3", the first pass
                                ' ("2.4") fails. The ancestor "2" then gives 2 + 1 = 3, so the
                                ' result is True.
                                Terminer = ((suffpre + 1).ToString() = Class_Regex.Regex_Savoir_Chiffres_Debut.Match(TitreActuel).ToString)
                            End If


                        End If

                    End If

                End If
            End While

        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
        End Try


        ' Reetre Titre, vider resources nécessaires 
        Suffixe_Actuel = Nothing
        titrePrecedentTemp = Nothing
        titreSuffFinal = Nothing

        Suffixe_Actuel = Nothing

        ' True only if some pass of the ancestor walk matched. An exception during the walk keeps
        ' the value reached so far.
        Return Terminer

    End Function

    ' Sub qui juge si la non existance d'un titre entre ceux présent est un cas valide ou non le case 2 
    Public Function IsParagraphNotFound(ByRef TitrePre As String, ByRef TitreAct As String)

        ' Called only after IsParagraphValid has rejected the title. True marks a tolerated gap in
        ' the numbering, reported as the warning DecalageTitrePrecedent; False leads to the fatal
        ' error ParentIntrouvable. Any exception also gives False.
        Try

            ' redefinir le titre precedent pour homogeniser la structure 
            Dim TitrePrecedent As String = Regex.Replace(Regex.Replace(TitrePre, "\s", ""), Regex_Import.EnsembleSeparateurs, ".")
            Dim TitreActuel As String = Regex.Replace(Regex.Replace(TitreAct, "\s", ""), Regex_Import.EnsembleSeparateurs, ".")

            If Class_Regex.Regex_Forme_Zero_Nombre.IsMatch(TitrePrecedent) Then
                TitrePrecedent = Class_Paragraphe.FiltrerTitreParagraphe(TitrePrecedent)
            End If

            If Class_Regex.Regex_Forme_Zero_Nombre.IsMatch(TitreActuel) Then
                TitreActuel = Class_Paragraphe.FiltrerTitreParagraphe(TitreActuel)
            End If

            'Lancer la fonction dams les variables  Not contient 3 
            'Les cas ou cette fonction est exigé est lorsque un paragraphe invalide , ait à etre comparer avec avec un autre inféerieur 
            'Dans ce cas il se peut qu il y'est des cas irréguliers (divergence de longueur des titres)
            'Cas 1 Le title actuel plus petit enfant du titre parent 
            'Cas 2 de titre decalage raport au titre parent actuel
            'Cas 3 Divergence raport au titre actuel 
            'Termnier les conditions insérés

            'Transfromer tout les seprateurs -> en point 
            'Test cas enfant - parent

            'Position du parent par rapport à l'enfant condition1
            Dim nombre_De_Points_Titre_Precedent As Integer = TitrePrecedent.Count(Function(x) x = ".")
            Dim nombre_De_Points_Titre_Actuel As Integer = TitreActuel.Count(Function(x) x = ".")


            ' Cas1 ,T act est un enfant moins profond 
            If (nombre_De_Points_Titre_Precedent + 1 < nombre_De_Points_Titre_Actuel) Then

                ' More than one level deeper than the previous title, e.g. "2" followed by
                ' "2.1.1", is never tolerated.
                Return False


                ' Cas 2 T actuel ,decalage à dregite raport au pre T
            ElseIf (nombre_De_Points_Titre_Precedent + 1 = nombre_De_Points_Titre_Actuel) Then
                ' Case1 00000.000 000.0000 true
                ' Case 2 000.00 000.02
                '  Si title valide par ex 000.00 001.04 message not found
                ' Cas 1 Si pre avec point 00000.00.00 00000.00.12
                ' Cas 2 Si pre autorise 000.00.00 00000.00.01
                '   un si Pas de points alor condition 000.00.00 000.00.01

                Dim PreviousTitTest As String

                If TitrePrecedent.Contains(".") Then

                    PreviousTitTest = TitrePrecedent.Substring(0, TitrePrecedent.LastIndexOf("."))

                Else
                    PreviousTitTest = TitrePrecedent

                End If

                If ((TitrePrecedent.Contains(".") AndAlso PreviousTitTest = TitreActuel.Substring(0, TitreActuel.LastIndexOf("."))) OrElse (TitrePrecedent.Contains(".") = False AndAlso PreviousTitTest = TitreActuel.Substring(0, TitreActuel.LastIndexOf(".")))) Then

                    ' One level deeper is tolerated when the parents agree, e.g. "2" followed by
                    ' "2.5", a child that does not start at 0 or 1.
                    Return True

                Else

                    Return False
                End If

                'Si sur les conditions incorrrectes mais le titre actuel ai pas divergent par exc 0000.00.09

            Else

                ' Cas3 Si le titre actuel est inferieur au moins divergent que le titre preced on positif 
                ' Si le parent de tit præc est valid ala legere modif condtion - 1

                'Case de non traitement de a 00.01 a 04.0.4
                If nombre_De_Points_Titre_Precedent > nombre_De_Points_Titre_Actuel Then

                    ' A shallower current title is compared with the ancestor of the previous
                    ' title at the same depth. The loop runs once per level of difference, so
                    ' "2.3.4" compared with "2.6" becomes "2.3".
                    Dim dernier_Point_A_Retirer As Integer = nombre_De_Points_Titre_Precedent - nombre_De_Points_Titre_Actuel - 1

                    For k As Integer = 0 To dernier_Point_A_Retirer
                        TitrePrecedent = TitrePrecedent.Substring(0, TitrePrecedent.LastIndexOf("."))

                    Next

                End If


                'Les deux parent doivent avoir tout les mêmes points non suffixes do

                If TitreActuel.Contains(".") AndAlso TitrePrecedent.Substring(0, TitrePrecedent.LastIndexOf(".")) <> TitreActuel.Substring(0, TitreActuel.LastIndexOf(".")) Then

                    ' The parents must match, so "2.3" followed by "3.4" is not tolerated.
                    Return False

                Else
                    ' Pour comparer les chiffre

                    '2) Un truc si les parent sont parents sans point , 2°astuce caster les titres en Integer
                    ' si tresuire c'est bn actuel plus petit

                    '1 ) Un truc si les parent sont paareil avec point
                    Dim ChiffrePrecedent As Integer = 0
                    Dim ChiffreActuel As Integer = 0
                    '2)
                    If Integer.TryParse(Regex.Match(TitrePrecedent, "\d+(?!(\.|\d))").ToString(), ChiffrePrecedent) AndAlso Integer.TryParse(Regex.Match(TitreActuel, "\d+(?!(\.|\d))").ToString(), ChiffreActuel) Then
                        ' The pattern takes the first run of digits not followed by a dot or a
                        ' digit; for "12.3" this is 3. A forward jump such as "2.3" then "2.6" is
                        ' tolerated, while going back or repeating the number is not.
                        Return (TitreActuel <> TitrePrecedent AndAlso ChiffrePrecedent < ChiffreActuel)
                    Else
                        Return False
                    End If
                End If

            End If
        Catch ex As Exception
            Fonctions.MessageErreur(ex.Message, "Class_Document", Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
            Return False
        End Try

    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


    Protected Overridable Sub Dispose(disposing As Boolean)

        If Not Me.disposedValue Then

            ' Disposes every item in the caller's lists, which stay filled. A second call does
            ' nothing because disposedValue is set.
            For Each i As Class_Erreur In m_list
                i.Dispose()
            Next

            For Each j As Class_Paragraphe In m_ListParagraphe

                j.Dispose()

            Next

            m_doc = Nothing
            m_ErreurFatales = 0
            m_Avertissement = 0
            m_BookC = Nothing
            m_option = Nothing

        End If

        'Marquer comme libéré
        Me.disposedValue = True

    End Sub

    ''' <summary>
    ''' True only when both suffixes are in ListSuffixes and the current one comes later; it need
    ''' not be the very next one. With a list a, b, c, a then c is accepted, while c then a and a
    ''' then a are not.
    ''' </summary>
    Public Function PassageSuffixeValide(ByVal SuffixePre As String, ByVal SuffixeAct As String) As Boolean


        If Regex_Import.Parametres.ListSuffixes.Contains(SuffixePre) AndAlso Regex_Import.Parametres.ListSuffixes.Contains(SuffixeAct) Then

            Return (Regex_Import.Parametres.ListSuffixes.IndexOf(SuffixePre) < Regex_Import.Parametres.ListSuffixes.IndexOf(SuffixeAct))

        Else

            Return False

        End If

    End Function

End Class
