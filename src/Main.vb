' Imports a Word, RTF or DOCX file and saves its content into a new .mddx file. The user first
' picks the file, then reviews page thumbnails in a loop. In that loop they can pick another file,
' strip the formatting, or confirm which pages to delete. The work then passes through fixed files
' in the application folder. The headers and footers are removed, the chosen pages are deleted,
' and the result is analysed and corrected in a second form. Finally the user picks the target
' file, and the prefix, suffix and title tables are written into it.
Imports ImportDescriptifWord.Fonctions
Imports System.Reflection
Imports System.IO
Imports Registre.Registre
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraEditors.Internal
Imports System.ComponentModel
Imports System.Drawing.Text
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Internal
Imports DevExpress.XtraRichEdit.API.Native

Module Main

    ''' <summary>
    ''' Entry point. Every branch where the user cancels calls End, which stops the whole process
    ''' rather than just returning. Any exception raised along the way is caught at the bottom and
    ''' shown as a warning.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Try
            Dim CheminFichierWord As String = ""
            Dim NomFichierImporte As String = ""

            Dim Search_File As New OpenFileDialog With {
                .Filter = "Fichiers Office|*.doc;*.docx;*.rtf",
                .AddExtension = True,
                .Title = "Sélection du document à importer"
            }

            If Search_File.ShowDialog() = DialogResult.OK Then
                If Search_File.CheckFileExists = True Then
                    ' Keeps the picked file name without its last extension, so "rapport.v2.docx"
                    ' gives "rapport.v2". The result later becomes the suggested name of the .mddx
                    ' file.
                    NomFichierImporte = Search_File.SafeFileName.Substring(0, Search_File.SafeFileName.LastIndexOf("."))
                    CheminFichierWord = Search_File.FileName
                Else
                    MessageBox.Show("Le fichier est introuvable", "Erreur d'ouverture du fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
            Else
                End
            End If
            ' Builds one thumbnail per page from a header- and footer-free copy of the chosen
            ' file. That copy is also the file the main processing reads later.
            Dim ListPDFThumb As List(Of Class_PdfThumb) = ChargementPDF(CheminFichierWord)

            Dim ListPages As New List(Of Integer)
            Dim Class_Parametres_import As New Class_Parametres_import
            Dim AccepterSectionSupprimee As Boolean = True
            Dim DialogAffichage As DialogResult


            ' Each pass shows the thumbnail form and acts on its result. OK ends the loop with the
            ' pages to delete. Retry switches to another file and Yes switches to an unformatted
            ' copy; both loop again with rebuilt thumbnails. Cancel ends the process.
            Do
                Using frm_SelectionDesPagesEnPdf As New frm_SelectionDesPagesEnPdf
                    frm_SelectionDesPagesEnPdf.BindingSource1.DataSource = ListPDFThumb
                    frm_SelectionDesPagesEnPdf.btn_supp_formatting.Enabled = AccepterSectionSupprimee
                    ' Each pass reads the settings afresh, so its lists do not add to those of the pass before.
                    Class_Parametres_import = New Class_Parametres_import
                    Dim RegistreEcriture As New Registre.Registre(True)
                    Dim SDossierMug As String = "SOFTWARE\TALSAVAN\MultiDoc12"
                    Dim SDossierMugOptions As String = "\Options"

                    Class_Parametres_import.Lire_tableau = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\Lire_tableau", "Parametres", "false", Nothing)
                    Class_Parametres_import.Lire_casse = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\Lire_casse", "Parametres", "false", Nothing)
                    Class_Parametres_import.Lire_Prefixes = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\Lire_Prefixes", "Parametres", "true", Nothing)
                    Class_Parametres_import.Supprimer_Field = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\Supprimer_field", "Parametres", "true", Nothing)
                    Class_Parametres_import.Chemin_Sauvegarde = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\chemin_sauvegarde", "Parametres", "", Nothing)

                    Class_Parametres_import.Lire_Suffixes = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\Lire_Suffixes", "Parametres", "false", Nothing)

                    ' Each character of the stored separator string becomes one separator, so
                    ' ".,-" gives three entries: '.', ',' and '-'.
                    For Each carac As Char In RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\separateur", "Parametres", ".,-", Nothing)
                        Class_Parametres_import.ListSeparateur.Add(carac)
                    Next


                    ' Splits the stored string on "/" into one entry per segment. The loop runs
                    ' once more than the number of slashes, and the last pass adds whatever is
                    ' left. "LOCALISATION/LIEU" gives "LOCALISATION" and then "LIEU". An empty
                    ' string gives one empty entry, and "A//B" gives an empty middle entry.
                    Dim StrLocalisation As String = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\localisation", "Parametres", "LOCALISATION/LIEU", Nothing)
                    For i = 0 To Enumerable.Count(StrLocalisation, Function(x) x = "/")
                        If StrLocalisation.Contains("/") Then
                            Class_Parametres_import.ListLocalisation.Add(StrLocalisation.Substring(0, StrLocalisation.IndexOf("/")))
                            StrLocalisation = StrLocalisation.Substring(StrLocalisation.IndexOf("/") + 1, StrLocalisation.Length - StrLocalisation.IndexOf("/") - 1)
                        Else
                            Class_Parametres_import.ListLocalisation.Add(StrLocalisation)
                        End If
                    Next
                    StrLocalisation = Nothing

                    ' Uses the same "/" split as the localisation list, so "A/B/C" becomes A, B
                    ' and C.
                    Dim StrSuffixes As String = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\Suffixes", "Parametres", "A/B/C", Nothing)
                    For i = 0 To Enumerable.Count(StrSuffixes, Function(x) x = "/")
                        If StrSuffixes.Contains("/") Then
                            Class_Parametres_import.ListSuffixes.Add(StrSuffixes.Substring(0, StrSuffixes.IndexOf("/")))
                            StrSuffixes = StrSuffixes.Substring(StrSuffixes.IndexOf("/") + 1, StrSuffixes.Length - StrSuffixes.IndexOf("/") - 1)
                        Else
                            Class_Parametres_import.ListSuffixes.Add(StrSuffixes)
                        End If
                    Next
                    StrSuffixes = Nothing

                    ' Uses the same "/" split again. "Lots n°/Lot n°/Lots/Lot" gives four
                    ' prefixes, which are reordered by length after the loop.
                    Dim StrPréfixes As String = RegistreEcriture.Lire(SDossierMug & SDossierMugOptions & "\Import\ListPrefixes", "Parametres", "Lots n°/Lot n°/Lots/Lot", Nothing)
                    For i = 0 To Enumerable.Count(StrPréfixes, Function(x) x = "/")
                        If StrPréfixes.Contains("/") Then
                            Class_Parametres_import.ListPrefixes.Add(StrPréfixes.Substring(0, StrPréfixes.IndexOf("/")))
                            StrPréfixes = StrPréfixes.Substring(StrPréfixes.IndexOf("/") + 1, StrPréfixes.Length - StrPréfixes.IndexOf("/") - 1)
                        Else
                            Class_Parametres_import.ListPrefixes.Add(StrPréfixes)
                        End If
                    Next
                    StrPréfixes = Nothing


                    ' The form receives the settings freshly read for this pass. The object left
                    ' from the last pass is the one used after the loop.
                    frm_SelectionDesPagesEnPdf.Parametres_Import = Class_Parametres_import
                    DialogAffichage = frm_SelectionDesPagesEnPdf.ShowDialog()

                    If DialogAffichage = DialogResult.OK Then
                        ListPages = frm_SelectionDesPagesEnPdf.Liste_Pages_Supprimer

                    ElseIf DialogAffichage = DialogResult.Retry Then
                        ' On Retry, the form supplies a new path. The name without its extension
                        ' replaces the suggested save name.
                        CheminFichierWord = frm_SelectionDesPagesEnPdf.GetChemin
                        NomFichierImporte = System.IO.Path.GetFileNameWithoutExtension(CheminFichierWord)
                        AccepterSectionSupprimee = True

                    ElseIf DialogAffichage = DialogResult.Yes Then
                        ' Any earlier unformatted copy is deleted first, because File.Copy throws
                        ' when the target already exists.
                        If System.IO.File.Exists(Application.StartupPath & "\Document_Import_Sans_Mise_En_Forme.docx") Then
                            System.IO.File.Delete(Application.StartupPath & "\Document_Import_Sans_Mise_En_Forme.docx")
                        End If


                        System.IO.File.Copy(CheminFichierWord, Application.StartupPath & "\Document_Import_Sans_Mise_En_Forme.docx")
                        Using Rich As New RichEditControl
                            ' The copy is processed in a control that is never shown. Headers are
                            ' handled first, then the paragraph and character formatting of the
                            ' whole range is reset.
                            Rich.LoadDocument(Application.StartupPath & "\Document_Import_Sans_Mise_En_Forme.docx", DocumentFormat.OpenXml)
                            Using frm_Chargement As New frm_Chargement
                                frm_Chargement.c_text.Text = "Conversion des éléments"
                                frm_Chargement.Show()
                                frm_Chargement.Refresh()
                                ' Runs the same conversion as step 1 of the main processing, here
                                ' on the copy, before its formatting is cleared.
                                Class_Document.SupprimerTitreEtRemplacer(frm_Chargement.c_ProgressBarControl1, Rich.Document, New DevExpress.XtraRichEdit.API.Native.Implementation.TextFragmentOptions With {.PreserveOriginalNumbering = True})
                            End Using


                            ' Resets the direct paragraph formatting over the whole document and
                            ' applies the first paragraph style. The Begin and End calls must pair
                            ' on the same properties object.
                            Dim d_paragraph As ParagraphProperties = Rich.Document.BeginUpdateParagraphs(Rich.Document.Range)
                            d_paragraph.Reset()
                            d_paragraph.Style = Rich.Document.ParagraphStyles(0)
                            Rich.Document.EndUpdateParagraphs(d_paragraph)
                            ' Does the same for character formatting, using the first character
                            ' style. The result overwrites the copy, which then becomes the file
                            ' to import.
                            Dim d = Rich.Document.BeginUpdateCharacters(Rich.Document.Range)
                            d.Reset()
                            d.Style = Rich.Document.CharacterStyles(0)
                            Rich.Document.EndUpdateCharacters(d)
                            Rich.SaveDocument(Application.StartupPath & "\Document_Import_Sans_Mise_En_Forme.docx", DocumentFormat.OpenXml)

                            CheminFichierWord = Application.StartupPath & "\Document_Import_Sans_Mise_En_Forme.docx"

                        End Using

                        AccepterSectionSupprimee = False

                    ElseIf DialogAffichage = DialogResult.Cancel Then
                        End
                    End If
                End Using

                ' The old thumbnails are disposed before ChargementPDF rewrites the shared PDF and
                ' builds a new list from the current path.
                If DialogAffichage = DialogResult.Retry OrElse DialogAffichage = DialogResult.Yes Then
                    For Each item In ListPDFThumb
                        item.Dispose()
                    Next
                    ListPDFThumb = ChargementPDF(CheminFichierWord)

                ElseIf DialogAffichage = DialogResult.Cancel Then
                    End
                End If
            Loop While DialogAffichage = DialogResult.Retry OrElse DialogAffichage = DialogResult.Yes

            'Suppression de la liste qui n'est plus utilisée
            For Each item In ListPDFThumb
                item.Dispose()
            Next
            ListPDFThumb = Nothing

            ' Longest prefixes come first, so "Lots n°" (7 characters) sorts ahead of "Lot n°"
            ' (6), "Lots" (4) and "Lot" (3). Anything reading the list in order meets the longer
            ' form before its shorter start.
            If Class_Parametres_import.ListPrefixes.Count > 0 Then
                Class_Parametres_import.ListPrefixes.Sort(Function(x, y) y.Length.CompareTo(x.Length))
            End If
            Class_Parametres_import.ListSuffixes.Sort()

            Dim BindingSource_tableau As New BindingList(Of Class_Article)
            Using frm_CorrecteurDocxEtRtf As New frm_CorrecteurDocxEtRtf
                Using frm_Chargement As New frm_Chargement
                    frm_Chargement.Show()
                    frm_Chargement.c_text.Text = "Etape 1 sur 3: Conversion des éléments"
                    frm_Chargement.c_ProgressBarControl1.EditValue = 0
                    frm_Chargement.Refresh()

                    Using Rich As New RichEditControl
                        ' Works on the copy made by the latest ChargementPDF call, not on
                        ' CheminFichierWord. This copy already has its headers and footers
                        ' removed.
                        Rich.LoadDocument(Application.StartupPath & "\FichierWordSansSection.docx", DocumentFormat.OpenXml)
                        Class_Document.SupprimerTitreEtRemplacer(frm_Chargement.c_ProgressBarControl1, Rich.Document, New DevExpress.XtraRichEdit.API.Native.Implementation.TextFragmentOptions With {.PreserveOriginalNumbering = True})
                        Rich.SaveDocument(Application.StartupPath & "\FichierWordSansSection.docx", DocumentFormat.OpenXml)
                    End Using

                    frm_Chargement.c_text.Text = "Etape 2 sur 3: Suppression des pages"
                    frm_Chargement.c_ProgressBarControl1.EditValue = 0
                    frm_Chargement.Refresh()

                    ' Deletes pages in a document server rather than a visible control. Its layout
                    ' gives each page's main content range.
                    Using RtfDocServer As New DevExpress.XtraRichEdit.RichEditDocumentServer
                        RtfDocServer.LoadDocument(Application.StartupPath & "\FichierWordSansSection.docx", DocumentFormat.OpenXml)
                        ' Pages are removed one at a time, always the first remaining index. An
                        ' empty list skips the loop and just saves the file under the new name.
                        Do Until ListPages.Count = 0

                            ' Splits the remaining progress evenly over the pages still to delete.
                            ' With 4 pages from 0, each pass adds 25: 0, then 25, then 50 (75/3),
                            ' then 75, then 100.
                            frm_Chargement.c_ProgressBarControl1.EditValue += (100 - frm_Chargement.c_ProgressBarControl1.EditValue) / ListPages.Count

                            Dim nombre As Integer
                            nombre = ListPages(0)
                            ' GetPage takes an index into the current layout. Each deletion shifts
                            ' later pages up, which is why the remaining indices are adjusted
                            ' below.
                            RtfDocServer.Document.Delete(RtfDocServer.Document.CreateRange(RtfDocServer.DocumentLayout.GetPage(ListPages(0)).MainContentRange.Start, RtfDocServer.DocumentLayout.GetPage(ListPages(0)).MainContentRange.Length))
                            ListPages.RemoveAt(0)

                            ' Indices above the deleted page drop by one so they still point at
                            ' the same original pages. For [2,5,3]: page 2 is deleted, leaving
                            ' [4,2]. Page 4 (originally 5) is deleted, then page 2 (originally 3).
                            ' A duplicate index is not above itself, so it is not shifted and
                            ' deletes the page that moved into that place.
                            For i = 0 To ListPages.Count - 1
                                If ListPages(i) > nombre Then
                                    ListPages(i) -= 1
                                End If
                            Next

                            frm_Chargement.Refresh()
                        Loop

                        ListPages = Nothing
                        RtfDocServer.SaveDocument(Application.StartupPath & "\FichierWordSansSectionEtPagesSupprimees.docx", DocumentFormat.OpenXml)

                    End Using

                    frm_Chargement.c_text.Text = "Etape 3 sur 3: Analyse du document en cours"
                    frm_Chargement.c_ProgressBarControl1.EditValue = 0
                    frm_Chargement.Refresh()

                    ' The corrector form's editor holds the document being analysed. The
                    ' Class_Document built next shares that form's error and paragraph lists.
                    frm_CorrecteurDocxEtRtf.RichEditControl1.LoadDocument(Application.StartupPath & "\FichierWordSansSectionEtPagesSupprimees.docx", DocumentFormat.OpenXml)

                    Dim DocumentImporte As New Class_Document(frm_CorrecteurDocxEtRtf.RichEditControl1.Document, frm_CorrecteurDocxEtRtf.ListErreurs, frm_CorrecteurDocxEtRtf.ListParagraphe)
                    ' The regex object is built from the settings of the last pass. Its prefixes
                    ' and suffixes are already sorted at this point.
                    DocumentImporte.Regex_Import = New Class_Regex(Class_Parametres_import)
                    DocumentImporte.LireErreur(frm_Chargement.c_ProgressBarControl1)

                    ' The document is handed to the form, its hierarchy is refreshed and the
                    ' problem manager is loaded, all before the form is shown.
                    frm_CorrecteurDocxEtRtf.SetDoc(DocumentImporte)

                    frm_CorrecteurDocxEtRtf.ActualiserHierarchie()
                    frm_CorrecteurDocxEtRtf.Usr_GestionnaireProbleme1.Charger(frm_CorrecteurDocxEtRtf)

                End Using

                ' Only an OK result supplies the titles to insert. Any other result ends the
                ' process.
                If frm_CorrecteurDocxEtRtf.ShowDialog() = DialogResult.OK Then
                    BindingSource_tableau = frm_CorrecteurDocxEtRtf.GetListeTitres
                Else
                    End
                End If
            End Using

            Dim ImportOk As Boolean = False
            Dim Fichier_Sauvegarde As SaveFileDialog
            ' Repeats until a usable .mddx path is chosen. Cancelling asks for confirmation, and
            ' answering No shows the dialog again.
            Do
                Fichier_Sauvegarde = New SaveFileDialog With {
                .FileName = NomFichierImporte & ".mddx",
                .AddExtension = True,
                .InitialDirectory = Class_Parametres_import.Chemin_Sauvegarde
            }
                If Fichier_Sauvegarde.ShowDialog() = DialogResult.OK Then
                    ' Takes the text after the last dot, so "C:\Dossier\Projet.mddx" gives "mddx".
                    ' A name with no dot yields the whole path, which then fails the test below.
                    Dim ExtensionFile As String = Fichier_Sauvegarde.FileName.Substring(Fichier_Sauvegarde.FileName.LastIndexOf(".") + 1, Fichier_Sauvegarde.FileName.Length - Fichier_Sauvegarde.FileName.LastIndexOf(".") - 1)
                    If ExtensionFile = "mddx" Then
                        If System.IO.File.Exists(Fichier_Sauvegarde.FileName) Then
                            ' An existing target is opened with an exclusive read and write lock,
                            ' then closed at once. If another process holds it open, the open
                            ' throws and the dialog is shown again.
                            Try 'Ouverture du fichier afin de le tester
                                Dim num As Integer = FreeFile()
                                FileOpen(num, Fichier_Sauvegarde.FileName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                                FileClose(num)

                                ImportOk = True
                            Catch
                                MessageErreur("Le fichier ne doit pas être ouvert pour l'execution du programme", "Main", System.Reflection.MethodInfo.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
                            End Try

                        Else
                            ImportOk = True
                        End If

                    Else
                        MessageErreur("L'extension est invalide, le fichier doit être enregistré au format mddx", "Main", System.Reflection.MethodInfo.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
                    End If
                Else
                    ' The hidden TopMost owner keeps the confirmation box in front of other
                    ' windows.
                    Using Proprietaire As New Form() With {.TopMost = True}
                        If MessageBox.Show(Proprietaire, "Êtes-vous certains de vouloir arrêter l'importation?", "Fermer", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            End
                        End If
                    End Using
                End If
            Loop Until ImportOk

            ' Opens the chosen file, with the template in the application folder as its model. The
            ' prefix and suffix tables are only written when their settings are enabled, and the
            ' titles are always inserted.
            Dim analyseSQL_Import As New AnalyseSQL("SOFTWARE\TALSAVAN\MultiDoc12", "\Options", Fichier_Sauvegarde.FileName, Application.StartupPath & "\Modele_Creation_Affaires.mddx")
            If Class_Parametres_import.Lire_Suffixes Then analyseSQL_Import.Mettre_A_Jour_Table_Suffixe(Class_Parametres_import.ListSuffixes)
            If Class_Parametres_import.Lire_Prefixes Then analyseSQL_Import.Mettre_A_Jour_Table_Prefixes(Class_Parametres_import.ListPrefixes)
            analyseSQL_Import.InsererTable(BindingSource_tableau)
            ' Opens the saved file with the program associated with .mddx.
            Process.Start(Fichier_Sauvegarde.FileName)

        Catch ex As Exception
            ' Any failure in the whole import shows its message, and Main then returns normally.
            MessageBox.Show(ex.Message, "Erreur d'ouverture du fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the headers and footers of every section of the file at Chemin and saves the result
    ''' as FichierWordSansSection.docx. It then exports that file to Document_PDF.pdf and builds one
    ''' thumbnail per PDF page. Both output files are overwritten on every call.
    ''' </summary>
    Private Function ChargementPDF(Chemin As String) As List(Of Class_PdfThumb)
        'Conversion du document WOrd en PDF pour créer les miniatures
        Dim ListPdfThumb As New List(Of Class_PdfThumb)

        Using frm_Chargement As New frm_Chargement
            frm_Chargement.c_text.Text = "Etape 1 sur 2: Suppression des sections"
            frm_Chargement.Show()
            frm_Chargement.Refresh()
            If Not System.IO.File.Exists(Application.StartupPath & "\FichierWordSansSection.docx") Then
                System.IO.File.Create(Application.StartupPath & "\FichierWordSansSection.docx").Dispose()
            End If
            Using Rich As New RichEditControl
                ' No format is given here, so the library infers it, which lets the .doc and .rtf
                ' files picked by the user load as well.
                Rich.LoadDocument(Chemin)

                For Each section In Rich.Document.Sections
                    ' Each section adds an equal share of 100 to whatever value the progress bar
                    ' starts with.
                    frm_Chargement.c_ProgressBarControl1.EditValue += 100 / Rich.Document.Sections.Count
                    frm_Chargement.Refresh()

                    ' Clears the header and footer returned by the parameterless calls. Each Begin
                    ' call is closed by its matching End call before moving on.
                    Dim Footer As SubDocument = section.BeginUpdateFooter()
                    Footer.Delete(Footer.Range)
                    section.EndUpdateFooter(Footer)
                    Dim Header As SubDocument = section.BeginUpdateHeader()
                    Header.Delete(Header.Range)
                    section.EndUpdateHeader(Header)
                    Footer = Nothing
                    Header = Nothing
                Next

                ' The result is always saved as OpenXml whatever the source format was. The later
                ' steps all load it as that format.
                Rich.SaveDocument(Application.StartupPath & "\FichierWordSansSection.docx", DocumentFormat.OpenXml)


            End Using

            frm_Chargement.c_text.Text = "Etape 2 sur 2: Création de l'aperçu du fichier"
            frm_Chargement.c_ProgressBarControl1.EditValue = 0
            frm_Chargement.Refresh()

            ' conversion du word en pdf pour avoir les miniatures
            Dim PdfExportOptions As DevExpress.XtraPrinting.PdfExportOptions = New DevExpress.XtraPrinting.PdfExportOptions()

            Using RtfDocServer As New DevExpress.XtraRichEdit.RichEditDocumentServer
                RtfDocServer.LoadDocument(Application.StartupPath & "\FichierWordSansSection.docx")
                PdfExportOptions.DocumentOptions.Author = "TALSAVAN"
                PdfExportOptions.Compressed = False
                ' FileMode.Create replaces any PDF left by an earlier call.
                Using fileStream As FileStream = New FileStream(Application.StartupPath & "\Document_PDF.pdf", FileMode.Create)
                    RtfDocServer.ExportToPdf(fileStream, PdfExportOptions)
                End Using
                PdfExportOptions = Nothing
            End Using

            Using PdfViewer As New PdfViewer
                PdfViewer.LoadDocument(Application.StartupPath & "\Document_PDF.pdf")
                ' PDF pages are numbered from 1. Each thumbnail receives its page number and the
                ' open viewer, and is built before the document is closed.
                For i As Integer = 1 To PdfViewer.PageCount
                    frm_Chargement.c_ProgressBarControl1.EditValue += 100 / PdfViewer.PageCount
                    ListPdfThumb.Add(New Class_PdfThumb(i, PdfViewer))
                    frm_Chargement.Refresh()
                Next
                PdfViewer.CloseDocument()

            End Using
        End Using
        ' The caller owns the returned thumbnails and disposes them before rebuilding or
        ' discarding the list.
        Return ListPdfThumb
    End Function

End Module
