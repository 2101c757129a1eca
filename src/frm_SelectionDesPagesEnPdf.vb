Imports DevExpress.Pdf
Imports DevExpress.Pdf.Native
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraGrid.Views.Tile.ViewInfo

''' <summary>
''' This dialog shows pages as tiles and collects the pages to leave out. Its DialogResult tells the
''' caller what happens next.
''' </summary>
Public Class frm_SelectionDesPagesEnPdf

    ' *****************************************************************************************************
    ' *****************************************************************************************************
    ' *****************************************************************************************************

    ' Déclaration des variables

    ' Liste des pages que l'on souhaite ne pas prendre en compte
    Private ListSupprimer As New List(Of Integer)

    ' Valeur stockée d'un ancien zoom (permet de générer l'utilisation du zoom sur les aperçus de pages et de connaitre l'ancienne valeur)
    Private OldValueZoom As Integer

    Public Sub New()
        InitializeComponent()
        OldValueZoom = ZoomTrackBarControl1.Value
    End Sub

    ' Le chemin du fichier permettant de connaitre le fichier Word à ouvrir lors d'un remplacement de fichier mal placé
    Private CheminFichier As String

    ' L'extension du fichier qui est utilisée
    Private Extension As String


    ' Liste contenant des int qui correspondent aux pages lues en word
    Private Liste As List(Of Integer)

    ' Variable qui correspondant aux paramètres qui vont contenir les informations d'import chargées dans le registre
    Private _ParamImport As New Class_Parametres_import

    ''' <summary>
    ''' The form is closed through Dispose in every handler shown, with DialogResult set first where
    ''' the caller needs it.
    ''' </summary>
    Private CanBeClose As Boolean = True

    '' ******************************************************************************************************
    '' ******************************************************************************************************
    '' ******************************************************************************************************

    ' Déclaration des propriétés

    Public Property Liste_Pages_Supprimer As List(Of Integer)
        Get
            ' After OK, this holds 0-based page indexes. Before that, it holds 1-based page
            ' numbers.
            Return ListSupprimer
        End Get
        Set(ByVal value As List(Of Integer))
            ListSupprimer = value
        End Set
    End Property

    ' Getter - Setter utilisés pour gérer les paramètres d'import
    ' Voir la classe Class_Parametres_import() pour obtenir plus de précisions
    Public Property Parametres_Import As Class_Parametres_import
        Get
            ' This is the working copy of the import options. The options dialog updates it and
            ' also writes the same values to the registry.
            Return _ParamImport
        End Get
        Set(ByVal value As Class_Parametres_import)
            _ParamImport = value
        End Set
    End Property

    '' *************************************************************************************************************
    '' *************************************************************************************************************
    '' *************************************************************************************************************

    ' Déclaration des "getter" et des "setter"

    ' Permet de renvoyer le chemin du fichier qui est utilisé
    Public Function GetChemin() As String
        Return CheminFichier
    End Function

    ' Permet de récupérer le chemin du fichier
    Public Sub SetCheminFichier(ByVal CheminF As String)
        CheminFichier = CheminF
    End Sub

    ' Permet de récupérer l'extension du fichier Word utilisé
    Public Sub SetExtension(ByVal Exten As String)
        Extension = Exten
    End Sub
    '' *************************************************************************************************************
    '' *************************************************************************************************************
    '' *************************************************************************************************************

    ' Déclaration des méthodes

    ' Permet de gérer les case cliquée (si elle est sélectionnée, on enlève la sélection, elle est désélectionnée)
    Public Sub TileView1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileView1.ItemClick
        Dim selectedView As TileView = sender

        Dim pt As Point = selectedView.GridControl.PointToClient(Control.MousePosition)
        ' ItemClick passes no position, so the tile is found again from the current mouse
        ' position. A negative row handle means no data tile was hit.
        Dim hitinfo As DevExpress.XtraGrid.Views.Tile.ViewInfo.TileViewHitInfo = selectedView.CalcHitInfo(pt)
        If (hitinfo.RowHandle >= 0) Then
            ' A page in the list is put back (kept). A page not in the list is added (left out).
            ' The button states follow the new state of the clicked tile.
            If ListSupprimer.Contains(hitinfo.RowHandle + 1) Then
                ListSupprimer.Remove(hitinfo.RowHandle + 1)
                hitinfo.Item.BackgroundImage = ImageCollection1.Images(3)
                Deselectionner.Enabled = True
                Selectionner.Enabled = False
                If (ListSupprimer.Count = 0) Then
                    ToutSelectionner.Enabled = False
                End If
                ToutDeselectionner.Enabled = True
            Else
                ListSupprimer.Add(hitinfo.RowHandle + 1)
                hitinfo.Item.BackgroundImage = Nothing
                Deselectionner.Enabled = False
                Selectionner.Enabled = True
                ToutSelectionner.Enabled = True
                ' Once every page is in the list, there is nothing left to leave out.
                If (ListSupprimer.Count = TileView1.DataRowCount) Then
                    ToutDeselectionner.Enabled = False
                End If
            End If
        End If
    End Sub

    ' Permet de tout désélectionner
    Public Sub ToutDeselectionner_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ToutDeselectionner.ItemClick
        ' Every page from 1 to DataRowCount ends up in the list exactly once. Pages already there
        ' are skipped, so there are no duplicates.
        For i As Integer = 1 To TileView1.DataRowCount
            If Not ListSupprimer.Contains(i) Then
                ListSupprimer.Add(i)
                Dim item As TileViewItemInfo = TileView1.GetViewInfo().ViewInfo.Groups(0).Items.OfType(Of TileViewItemInfo).Where(Function(t) TryCast(t.Item, TileViewItem).RowHandle + 1 = i).FirstOrDefault()
                If item IsNot Nothing Then

                    TryCast(item.Item, TileViewItem).BackgroundImage = Nothing

                End If

            End If
        Next
        ToutDeselectionner.Enabled = False
        ToutSelectionner.Enabled = True
        Selectionner.Enabled = True
        Deselectionner.Enabled = False

    End Sub

    ' Permet de tout sélectionner
    Public Sub ToutSelectionner_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ToutSelectionner.ItemClick
        For Each iteration As Integer In ListSupprimer

            ' Only tiles present in the view info are found. Any other tile gets its background
            ' from TileView1_ItemCustomize when it is drawn.
            Dim item As TileViewItemInfo = TileView1.GetViewInfo().ViewInfo.Groups(0).Items.OfType(Of TileViewItemInfo).Where(Function(t) TryCast(t.Item, TileViewItem).RowHandle + 1 = iteration).FirstOrDefault()
            If item IsNot Nothing Then

                TryCast(item.Item, TileViewItem).BackgroundImage = ImageCollection1.Images(3)

            End If
        Next
        ' The list is replaced rather than cleared. A reference taken earlier from
        ' Liste_Pages_Supprimer keeps the old contents.
        ListSupprimer = New List(Of Integer)
        ToutDeselectionner.Enabled = True
        ToutSelectionner.Enabled = False
        Selectionner.Enabled = False
        Deselectionner.Enabled = True

    End Sub

    ''' <summary>
    ''' Tiles can be drawn again at any time, so this event reapplies the look from ListSupprimer. A
    ''' page in the list has no background (left out), and any other page gets image 3 (kept). The
    ''' handlers below set only the tiles they find in the view info and rely on this event for the
    ''' rest.
    ''' </summary>
    Public Sub TileView1_ItemCustomize(ByVal sender As Object, ByVal e As TileViewItemCustomizeEventArgs) Handles TileView1.ItemCustomize
        If Not ListSupprimer.Contains(e.RowHandle + 1) Then
            e.Item.BackgroundImage = ImageCollection1.Images(3)
            Exit Sub
        End If
        e.Item.BackgroundImage = Nothing
    End Sub

    ' Permet de valider l'utilisation ou non d'une page
    Public Sub Terminer_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Terminer.ItemClick

        ' ListSupprimer holds 1-based page numbers while the dialog is open. Validation shifts
        ' them in place to 0-based indexes, so after OK the caller reads page 1 as 0 through
        ' Liste_Pages_Supprimer.
        For i As Integer = 0 To ListSupprimer.Count - 1
            ListSupprimer(i) -= 1
        Next
        CanBeClose = True

        ' OK hands Liste_Pages_Supprimer and Parametres_Import back to the caller.
        DialogResult = DialogResult.OK

        Dispose()
    End Sub

    ' Permet de gérer le trackbar (utilisé pour le zoom sur les aperçus de pages)
    Public Sub ZoomTrackBarControl1_EditValueChanged(sender As Object, e As EventArgs) Handles ZoomTrackBarControl1.EditValueChanged

        ' Si la nouvelle valeur du Zoom est inférieure à l'ancienne, cela indique que l'utilisateur souhaite réduire le zoom
        ' De ce fait, on devra diminuer la taille des aperçus de pages
        If ZoomTrackBarControl1.Value < OldValueZoom Then
            ' Both width and height come from the current height, at 50 pixels per trackbar step.
            ' The first change turns 276x310 into a square, e.g. going from 2 to 4 gives 410x410.
            TileView1.OptionsTiles.ItemSize = New Size(TileView1.OptionsTiles.ItemSize.Height - 50 * (OldValueZoom - ZoomTrackBarControl1.Value), TileView1.OptionsTiles.ItemSize.Height - 50 * (OldValueZoom - ZoomTrackBarControl1.Value))

            ' Si la nouvelle valeur du Zoom est supérieure à l'ancienne, cela indique que l'utilisateur souhaite augmenter le zoom
            ' De ce fait, on devra augmenter la taille des aperçus de pages
        ElseIf ZoomTrackBarControl1.Value > OldValueZoom Then
            ' A large drop in zoom can bring the computed size to zero or below. Nothing here
            ' clamps it.
            TileView1.OptionsTiles.ItemSize = New Size(TileView1.OptionsTiles.ItemSize.Height + 50 * (ZoomTrackBarControl1.Value - OldValueZoom), TileView1.OptionsTiles.ItemSize.Height + 50 * (ZoomTrackBarControl1.Value - OldValueZoom))
        End If
        ' On stocke la valeur actuelle du ZoomTrack
        OldValueZoom = ZoomTrackBarControl1.Value
    End Sub

    ' Permet d'annuler la procédure
    Public Sub Annuler_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        If MessageBox.Show("Etes-vous sûr de vouloir annuler l'importation ?", "Annulation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If
        Dispose()
    End Sub

    ' Permet de changer le fichier qui est ouvert et qui est lu pour l'import
    Public Sub ChangerFichier_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ChangerFichier.ItemClick

        Dim ofd As New OpenFileDialog
        ofd.Filter = "Fichiers Office|*.doc;*.docx;*.rtf"

        ofd.AddExtension = True
        ofd.Title = "Sélection du document à importer"

        If ofd.ShowDialog = DialogResult.OK Then
            If ofd.CheckFileExists Then
                ' The extension is the text after the last dot, e.g. "plan.docx": the dot is at 4,
                ' length 9, so Substring(5, 4) gives "docx". With no dot, LastIndexOf gives -1 and
                ' the whole name is kept.
                Extension = ofd.SafeFileName.Substring(ofd.SafeFileName.LastIndexOf(".") + 1, ofd.SafeFileName.Length - ofd.SafeFileName.LastIndexOf(".") - 1)
                CheminFichier = ofd.FileName
                btn_supp_formatting.Enabled = True
                ' Retry tells the caller to reload from the new CheminFichier and Extension, read
                ' through GetChemin.
                DialogResult = DialogResult.Retry
                Dispose()
            Else
                MessageBox.Show("Le fichier est introuvable", "Erreur d'ouverture du fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


    End Sub


    ' Permet de gérer le bouton sélectionner
    Public Sub Selectionner_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Selectionner.ItemClick
        ' Sélectionner keeps the focused page by removing it from the exclusion list.
        ' Déselectionner does the reverse.
        If TileView1.FocusedRowHandle >= 0 AndAlso ListSupprimer.Contains(TileView1.FocusedRowHandle + 1) Then
            ListSupprimer.Remove(TileView1.FocusedRowHandle + 1)
            Dim item As TileViewItemInfo = TileView1.GetViewInfo().ViewInfo.Groups(0).Items.OfType(Of TileViewItemInfo).Where(Function(t) TryCast(t.Item, TileViewItem).RowHandle + 1 = TileView1.FocusedRowHandle + 1).FirstOrDefault()
            If item IsNot Nothing Then

                TryCast(item.Item, TileViewItem).BackgroundImage = ImageCollection1.Images(3)

            End If


        End If
        Deselectionner.Enabled = True
        Selectionner.Enabled = False
        If Not ToutDeselectionner.Enabled Then
            ToutDeselectionner.Enabled = True
        End If

        If Me.ListSupprimer.Count = 0 Then
            ToutSelectionner.Enabled = False
        End If

    End Sub

    ' Permet de gérer le bouton dé-sélectionner
    Public Sub Deselectionner_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Deselectionner.ItemClick
        If TileView1.FocusedRowHandle >= 0 AndAlso Not ListSupprimer.Contains(TileView1.FocusedRowHandle + 1) Then
            ListSupprimer.Add(TileView1.FocusedRowHandle + 1)
            Dim item As TileViewItemInfo = TileView1.GetViewInfo().ViewInfo.Groups(0).Items.OfType(Of TileViewItemInfo).Where(Function(t) TryCast(t.Item, TileViewItem).RowHandle + 1 = TileView1.FocusedRowHandle + 1).FirstOrDefault()
            If item IsNot Nothing Then

                TryCast(item.Item, TileViewItem).BackgroundImage = Nothing

            End If
        End If
        Deselectionner.Enabled = False
        Selectionner.Enabled = True

        ToutSelectionner.Enabled = True
        If (ListSupprimer.Count = TileView1.DataRowCount) Then
            ToutDeselectionner.Enabled = False
        End If
    End Sub

    ' Permet de modifier les boutons (sélection/désélection) des cases avec la ligne courante en fonction de la case
    Public Sub TileView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles TileView1.FocusedRowChanged
        ' The buttons reflect the focused tile. Only the action that changes that tile's state is
        ' enabled.
        If ListSupprimer.Contains(e.FocusedRowHandle + 1) Then
            Deselectionner.Enabled = False
            Selectionner.Enabled = True
        Else
            Deselectionner.Enabled = True
            Selectionner.Enabled = False
        End If
    End Sub

    ' Permet de créer un menu au croisement de la ligne courante avec la case par un clic droit de la souris
    Private Sub TileView1_MouseDown(sender As Object, e As MouseEventArgs) Handles TileView1.MouseDown
        ' The menu appears only on a right click over a tile, not on empty space or group
        ' captions.
        If e.Button = MouseButtons.Right AndAlso TileView1.CalcHitInfo(e.Location).HitTest = DevExpress.XtraEditors.TileControlHitTest.Item Then
            PopupMenu1.ShowPopup(Control.MousePosition)
        End If
    End Sub

    '' ****************************************************************************************************************************
    '' ****************************************************************************************************************************
    '' ****************************************************************************************************************************

    ' Déclaration des méthodes

    ' Permet d'afficher la fenêtre dans un bon sens, en taille normal avec un focus sur la fenêtre
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load
        WindowState = FormWindowState.Maximized
        ' TopMost keeps the maximised dialog in front of the application while pages are chosen.
        TopMost = True
        Text = "Importation fichier dans Multidoc"
    End Sub

    ' Permet de sélectionner la première case à l'affichage de l'apercu
    Private Sub GridControl1_Load(sender As Object, e As EventArgs) Handles GridControl1.Load
        ' The list starts empty, so every page is kept. Only the exclusion buttons make sense at
        ' first.
        TileView1.FocusedRowHandle = 0
        TileView1.OptionsTiles.HighlightFocusedTileOnGridLoad = True
        Deselectionner.Enabled = True
        ToutDeselectionner.Enabled = True
    End Sub

    Private Sub Frm_SelectionDesPagesEnPdf_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The confirmation appears only while CanBeClose is False.
        If Not CanBeClose Then
            If MessageBox.Show("Êtes-vous certains de vouloir arrêter l'importation?", "Fermer", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then

                e.Cancel = True
            End If


        End If
    End Sub

    ' Permet de gérer et de charger les options de localisations
    Private Sub Opt_localisations_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles opt_localisations.ItemClick
        ' The Using block disposes the options form however it is closed.
        Using frm_option As New frm_Options
            Dim ListLocalisation As List(Of Class_StringWrapper) = New List(Of Class_StringWrapper)
            Dim ListSeparateurs As List(Of Class_StringWrapper) = New List(Of Class_StringWrapper)
            Dim ListPrefixes As List(Of Class_StringWrapper) = New List(Of Class_StringWrapper)
            Dim ListSuffixes As List(Of Class_StringWrapper) = New List(Of Class_StringWrapper)

            ' Each value is wrapped in a new Class_StringWrapper list for binding. The dialog
            ' edits these lists, not those in _ParamImport.
            For Each val As String In _ParamImport.ListLocalisation
                ListLocalisation.Add(New Class_StringWrapper(val))
            Next

            For Each val As String In _ParamImport.ListSeparateur
                ListSeparateurs.Add(New Class_StringWrapper(val))
            Next

            For Each val As String In _ParamImport.ListPrefixes
                ListPrefixes.Add(New Class_StringWrapper(val))
            Next

            For Each val As String In _ParamImport.ListSuffixes
                ListSuffixes.Add(New Class_StringWrapper(val))
            Next

            frm_option.BindingSource_Localisation.DataSource = ListLocalisation
            frm_option.BindingSource_Separateur.DataSource = ListSeparateurs
            frm_option.BindingSource_Prefixes.DataSource = ListPrefixes
            frm_option.BindingSource_Suffixes.DataSource = ListSuffixes

            frm_option.check_casse.EditValue = Parametres_Import.Lire_casse
            frm_option.check_prefixes.EditValue = Parametres_Import.Lire_Prefixes
            frm_option.check_supp_field.EditValue = Parametres_Import.Supprimer_Field
            frm_option.check_suffixes.EditValue = Parametres_Import.Lire_Suffixes
            frm_option.check_tableau.EditValue = Parametres_Import.Lire_tableau
            frm_option.texte_chemin_sauvegarde.EditValue = Parametres_Import.Chemin_Sauvegarde

            ' Charge les valeurs par défaut dans les combobox
            frm_option.Charger_Combo_Box()
            ' Parametres_Import changes only when the options dialog returns OK. Cancel leaves the
            ' previous values and the registry untouched.
            If frm_option.ShowDialog() = DialogResult.OK Then
                ' Permet de récupérer les différentes options puis de les stocker dans les paramètres (propriétés)
                ' Attention, ces paramètres sont uniquement temporaires et devront être enregistrés dans le registre

                Parametres_Import.ListLocalisation = frm_option.GetListLocalisation()
                Parametres_Import.ListSeparateur = frm_option.GetListSeparateurs()
                Parametres_Import.ListPrefixes = frm_option.GetListPrefixes()
                Parametres_Import.ListSuffixes = frm_option.GetListSuffixes()
                Parametres_Import.Lire_casse = frm_option.GetCasse()
                Parametres_Import.Lire_Prefixes = frm_option.GetUsePrefixes()
                Parametres_Import.Lire_Suffixes = frm_option.GetSuffixes()
                Parametres_Import.Lire_tableau = frm_option.GetUseTab()
                Parametres_Import.Supprimer_Field = frm_option.GetSuppField()
                Parametres_Import.Chemin_Sauvegarde = frm_option.GetChemin()

                ' Ensuite, on stocke ces informations dans le registre utilisateur
                Dim Reg As New Registre.Registre(True)
                Dim racines As String = "SOFTWARE\TALSAVAN\MultiDoc12"
                Dim SousRacine As String = "\Options"

                ' Each setting is its own subkey under Options\Import, and each stores its value
                ' under the name "Parametres".
                Reg.Ecrire(racines & SousRacine & "\Import\Lire_tableau", "Parametres", frm_option.GetUseTab().ToString)
                Reg.Ecrire(racines & SousRacine & "\Import\Lire_casse", "Parametres", frm_option.GetCasse().ToString)
                Reg.Ecrire(racines & SousRacine & "\Import\Lire_Prefixes", "Parametres", frm_option.GetUsePrefixes().ToString)
                Reg.Ecrire(racines & SousRacine & "\Import\Lire_Suffixes", "Parametres", frm_option.GetSuffixes().ToString)
                Reg.Ecrire(racines & SousRacine & "\Import\Supprimer_field", "Parametres", frm_option.GetSuppField().ToString)
                Reg.Ecrire(racines & SousRacine & "\Import\chemin_sauvegarde", "Parametres", frm_option.GetChemin().ToString)

                Dim str As String = ""

                ' Separators are concatenated with no delimiter, so each must be one character for
                ' the stored string to split back. For example, ";" and "-" are stored as ";-".
                For Each c As String In Parametres_Import.ListSeparateur
                    str = str & c
                Next

                Reg.Ecrire(racines & SousRacine & "\Import\separateur", "Parametres", str)


                str = ""
                ' The items are joined with "/", and the last one is added after the loop so there
                ' is no trailing slash. For example, {"A","B","C"} gives "A/B/C", one item gives
                ' just that item, and an empty list gives "". An item containing "/" cannot be
                ' told apart after reading.
                For i As Integer = 0 To Parametres_Import.ListLocalisation.Count - 2
                    str = str & Parametres_Import.ListLocalisation(i) & "/"
                Next

                If Parametres_Import.ListLocalisation.Count > 0 Then
                    str = str & Parametres_Import.ListLocalisation.Last()
                End If

                Reg.Ecrire(racines & SousRacine & "\Import\localisation", "Parametres", str)

                str = ""
                For i As Integer = 0 To Parametres_Import.ListSuffixes.Count - 2
                    str = str & Parametres_Import.ListSuffixes(i) & "/"
                Next

                If Parametres_Import.ListSuffixes.Count > 0 Then
                    str = str & Parametres_Import.ListSuffixes.Last()
                End If

                Reg.Ecrire(racines & SousRacine & "\Import\Suffixes", "Parametres", str)


                str = ""
                For i As Integer = 0 To Parametres_Import.ListPrefixes.Count - 2
                    str = str & Parametres_Import.ListPrefixes(i) & "/"
                Next

                If Parametres_Import.ListPrefixes.Count > 0 Then
                    str = str & Parametres_Import.ListPrefixes.Last()
                End If

                Reg.Ecrire(racines & SousRacine & "\Import\ListPrefixes", "Parametres", str)

                str = ""
            End If
        End Using
    End Sub

    Private Sub Btn_annuler_Click(sender As Object, e As EventArgs) Handles btn_annuler.Click

        If MessageBox.Show("Etes-vous sûr de vouloir annuler l'importation ?", "Annulation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If
        Dispose()
    End Sub

    Private Sub Btn_terminer_Click(sender As Object, e As EventArgs) Handles btn_terminer.Click

        ' This is the same 1-based to 0-based shift as in Terminer_ItemClick. Both handlers must
        ' stay in step, or one path returns different indexes.
        For i As Integer = 0 To ListSupprimer.Count - 1
            ListSupprimer(i) -= 1
        Next
        CanBeClose = True

        DialogResult = DialogResult.OK

        Dispose()
    End Sub

    Private Sub frm_SelectionDesPagesEnPdf_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
        End If
    End Sub

    Private Sub btn_supp_formatting_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_supp_formatting.ItemClick
        btn_supp_formatting.Enabled = False
        ' Yes tells the caller to redo the conversion without formatting. OK means validate and
        ' Retry means another file.
        DialogResult = DialogResult.Yes
        Dispose()
    End Sub
End Class
