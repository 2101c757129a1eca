<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CorrecteurDocxEtRtf
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reremplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CorrecteurDocxEtRtf))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.RepositoryItemCheckEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.Button_first_title = New DevExpress.XtraBars.BarButtonItem()
        Me.prev_title = New DevExpress.XtraBars.BarButtonItem()
        Me.next_title = New DevExpress.XtraBars.BarButtonItem()
        Me.go_to = New DevExpress.XtraBars.BarButtonItem()
        Me.opt_last_titre = New DevExpress.XtraBars.BarButtonItem()
        Me.trouver_erreur = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.btn_niv_0 = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_niv_1 = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_niv_2 = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_niv_3 = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_niveau_max = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_expand = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_collapse = New DevExpress.XtraBars.BarButtonItem()
        Me.ambiguite_pre = New DevExpress.XtraBars.BarButtonItem()
        Me.ambiguite_next = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_terminer = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_recommencer = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageCategory1 = New DevExpress.XtraBars.Ribbon.RibbonPageCategory()
        Me.OngletAccueil = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.arbor = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.NavigationTitre = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.nav_ambiguite = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.nav_recommencer = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.nav_fin = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemFontEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemFontEdit()
        Me.RepositoryItemRichEditFontSizeEdit1 = New DevExpress.XtraRichEdit.Design.RepositoryItemRichEditFontSizeEdit()
        Me.CorpusBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RichEditControl1 = New DevExpress.XtraRichEdit.RichEditControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.dokc_hierarchie = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.TreeList2 = New DevExpress.XtraTreeList.TreeList()
        Me.col_corps = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.col_etat = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.col_desc = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.col_loc = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.col_par = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.emptyItem = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.last_title = New DevExpress.XtraBars.BarButtonItem()
        Me.Avancer = New DevExpress.XtraBars.BarButtonItem()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Usr_GestionnaireProbleme1 = New ImportDescriptifWord.User_GestionnaireProbleme()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenu2 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TreeListColumn2 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemFontEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichEditFontSizeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CorpusBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dokc_hierarchie.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.TreeList2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptyItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemCheckEdit5
        '
        Me.RepositoryItemCheckEdit5.AutoHeight = False
        Me.RepositoryItemCheckEdit5.ImageOptions.ImageChecked = CType(resources.GetObject("RepositoryItemCheckEdit5.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.RepositoryItemCheckEdit5.ImageOptions.ImageIndexChecked = 0
        Me.RepositoryItemCheckEdit5.ImageOptions.ImageIndexGrayed = 1
        Me.RepositoryItemCheckEdit5.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit5.Name = "RepositoryItemCheckEdit5"
        '
        'RibbonControl1
        '
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.RibbonControl1.SearchEditItem, Me.Button_first_title, Me.prev_title, Me.next_title, Me.go_to, Me.opt_last_titre, Me.trouver_erreur, Me.BarSubItem1, Me.btn_expand, Me.btn_collapse, Me.ambiguite_pre, Me.ambiguite_next, Me.btn_terminer, Me.btn_niveau_max, Me.btn_niv_0, Me.btn_niv_1, Me.btn_niv_2, Me.btn_niv_3, Me.btn_recommencer})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 95
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.PageCategories.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageCategory() {Me.RibbonPageCategory1})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemFontEdit1, Me.RepositoryItemRichEditFontSizeEdit1})
        Me.RibbonControl1.ShowQatLocationSelector = False
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(1650, 146)
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        '
        'Button_first_title
        '
        Me.Button_first_title.Caption = "Premier titre"
        Me.Button_first_title.Id = 66
        Me.Button_first_title.ImageOptions.SvgImage = CType(resources.GetObject("Button_first_title.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.Button_first_title.Name = "Button_first_title"
        '
        'prev_title
        '
        Me.prev_title.Caption = "Titre Précédent"
        Me.prev_title.Id = 67
        Me.prev_title.ImageOptions.SvgImage = CType(resources.GetObject("prev_title.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.prev_title.Name = "prev_title"
        '
        'next_title
        '
        Me.next_title.Caption = "Titre suivant"
        Me.next_title.Id = 68
        Me.next_title.ImageOptions.SvgImage = CType(resources.GetObject("next_title.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.next_title.Name = "next_title"
        '
        'go_to
        '
        Me.go_to.Caption = "Aller à"
        Me.go_to.Id = 70
        Me.go_to.ImageOptions.SvgImage = CType(resources.GetObject("go_to.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.go_to.Name = "go_to"
        '
        'opt_last_titre
        '
        Me.opt_last_titre.Caption = "Dernier Titre"
        Me.opt_last_titre.Id = 74
        Me.opt_last_titre.ImageOptions.SvgImage = CType(resources.GetObject("opt_last_titre.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.opt_last_titre.Name = "opt_last_titre"
        '
        'trouver_erreur
        '
        Me.trouver_erreur.Caption = "Trouver l'ambiguïté"
        Me.trouver_erreur.Id = 75
        Me.trouver_erreur.ImageOptions.Image = CType(resources.GetObject("trouver_erreur.ImageOptions.Image"), System.Drawing.Image)
        Me.trouver_erreur.ImageOptions.LargeImage = CType(resources.GetObject("trouver_erreur.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.trouver_erreur.Name = "trouver_erreur"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Développer"
        Me.BarSubItem1.Id = 79
        Me.BarSubItem1.ImageOptions.SvgImage = CType(resources.GetObject("BarSubItem1.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btn_niv_0), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_niv_1), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_niv_2), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_niv_3), New DevExpress.XtraBars.LinkPersistInfo(Me.btn_niveau_max)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'btn_niv_0
        '
        Me.btn_niv_0.Caption = "Niveau 0"
        Me.btn_niv_0.Id = 90
        Me.btn_niv_0.Name = "btn_niv_0"
        '
        'btn_niv_1
        '
        Me.btn_niv_1.Caption = "Niveau 1"
        Me.btn_niv_1.Id = 91
        Me.btn_niv_1.Name = "btn_niv_1"
        '
        'btn_niv_2
        '
        Me.btn_niv_2.Caption = "Niveau 2"
        Me.btn_niv_2.Id = 92
        Me.btn_niv_2.Name = "btn_niv_2"
        '
        'btn_niv_3
        '
        Me.btn_niv_3.Caption = "Niveau 3"
        Me.btn_niv_3.Id = 93
        Me.btn_niv_3.Name = "btn_niv_3"
        '
        'btn_niveau_max
        '
        Me.btn_niveau_max.Caption = "Niveau max"
        Me.btn_niveau_max.Id = 89
        Me.btn_niveau_max.Name = "btn_niveau_max"
        '
        'btn_expand
        '
        Me.btn_expand.Caption = "Étendre "
        Me.btn_expand.Id = 84
        Me.btn_expand.ImageOptions.SvgImage = CType(resources.GetObject("btn_expand.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btn_expand.Name = "btn_expand"
        '
        'btn_collapse
        '
        Me.btn_collapse.Caption = "Plier"
        Me.btn_collapse.Id = 85
        Me.btn_collapse.ImageOptions.SvgImage = CType(resources.GetObject("btn_collapse.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btn_collapse.Name = "btn_collapse"
        '
        'ambiguite_pre
        '
        Me.ambiguite_pre.Caption = "Ambiguïté précédente"
        Me.ambiguite_pre.Id = 86
        Me.ambiguite_pre.ImageOptions.SvgImage = CType(resources.GetObject("ambiguite_pre.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.ambiguite_pre.Name = "ambiguite_pre"
        '
        'ambiguite_next
        '
        Me.ambiguite_next.Caption = "Ambiguïté suivante"
        Me.ambiguite_next.Id = 87
        Me.ambiguite_next.ImageOptions.SvgImage = CType(resources.GetObject("ambiguite_next.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.ambiguite_next.Name = "ambiguite_next"
        '
        'btn_terminer
        '
        Me.btn_terminer.Caption = "Terminer"
        Me.btn_terminer.Id = 88
        Me.btn_terminer.ImageOptions.Image = CType(resources.GetObject("btn_terminer.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_terminer.ImageOptions.LargeImage = CType(resources.GetObject("btn_terminer.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btn_terminer.Name = "btn_terminer"
        '
        'btn_recommencer
        '
        Me.btn_recommencer.Caption = "Recommencer la correction"
        Me.btn_recommencer.Id = 94
        Me.btn_recommencer.ImageOptions.SvgImage = CType(resources.GetObject("btn_recommencer.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btn_recommencer.Name = "btn_recommencer"
        '
        'RibbonPageCategory1
        '
        Me.RibbonPageCategory1.Name = "RibbonPageCategory1"
        Me.RibbonPageCategory1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.OngletAccueil})
        Me.RibbonPageCategory1.Text = "Correcteur"
        '
        'OngletAccueil
        '
        Me.OngletAccueil.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.arbor, Me.NavigationTitre, Me.nav_ambiguite, Me.nav_recommencer, Me.nav_fin})
        Me.OngletAccueil.Name = "OngletAccueil"
        Me.OngletAccueil.Text = "Navigation"
        '
        'arbor
        '
        Me.arbor.ItemLinks.Add(Me.BarSubItem1)
        Me.arbor.ItemLinks.Add(Me.btn_expand)
        Me.arbor.ItemLinks.Add(Me.btn_collapse)
        Me.arbor.ItemLinks.Add(Me.go_to)
        Me.arbor.ItemLinks.Add(Me.trouver_erreur)
        Me.arbor.Name = "arbor"
        Me.arbor.Text = "Hiérarchie"
        '
        'NavigationTitre
        '
        Me.NavigationTitre.ItemLinks.Add(Me.Button_first_title)
        Me.NavigationTitre.ItemLinks.Add(Me.prev_title)
        Me.NavigationTitre.ItemLinks.Add(Me.next_title)
        Me.NavigationTitre.ItemLinks.Add(Me.opt_last_titre)
        Me.NavigationTitre.Name = "NavigationTitre"
        Me.NavigationTitre.Text = "Navigation dcoument"
        '
        'nav_ambiguite
        '
        Me.nav_ambiguite.ItemLinks.Add(Me.ambiguite_pre)
        Me.nav_ambiguite.ItemLinks.Add(Me.ambiguite_next)
        Me.nav_ambiguite.Name = "nav_ambiguite"
        Me.nav_ambiguite.Text = "Naviguation ambiguïté"
        '
        'nav_recommencer
        '
        Me.nav_recommencer.ItemLinks.Add(Me.btn_recommencer)
        Me.nav_recommencer.Name = "nav_recommencer"
        Me.nav_recommencer.Text = "Recommencer"
        '
        'nav_fin
        '
        Me.nav_fin.ItemLinks.Add(Me.btn_terminer)
        Me.nav_fin.Name = "nav_fin"
        Me.nav_fin.Text = "Fin"
        '
        'RepositoryItemFontEdit1
        '
        Me.RepositoryItemFontEdit1.AutoHeight = False
        Me.RepositoryItemFontEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemFontEdit1.Name = "RepositoryItemFontEdit1"
        '
        'RepositoryItemRichEditFontSizeEdit1
        '
        Me.RepositoryItemRichEditFontSizeEdit1.AutoHeight = False
        Me.RepositoryItemRichEditFontSizeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemRichEditFontSizeEdit1.Control = Nothing
        Me.RepositoryItemRichEditFontSizeEdit1.Name = "RepositoryItemRichEditFontSizeEdit1"
        '
        'CorpusBindingSource
        '
        Me.CorpusBindingSource.DataSource = GetType(Class_Corpus)
        '
        'RichEditControl1
        '
        Me.RichEditControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichEditControl1.Location = New System.Drawing.Point(485, 146)
        Me.RichEditControl1.MenuManager = Me.RibbonControl1
        Me.RichEditControl1.Name = "RichEditControl1"
        Me.RichEditControl1.Size = New System.Drawing.Size(763, 544)
        Me.RichEditControl1.TabIndex = 4
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "warning_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(1, "cancel_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(2, "first_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(3, "last_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(4, "prev_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(5, "next_16x16.png")
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "GridColumn4"
        Me.GridColumn4.Name = "GridColumn4"
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "jkkj"
        Me.GridColumn3.Name = "GridColumn3"
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dokc_hierarchie})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl", "DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl", "DevExpress.XtraBars.ToolbarForm.ToolbarFormControl"})
        '
        'dokc_hierarchie
        '
        Me.dokc_hierarchie.Controls.Add(Me.DockPanel2_Container)
        Me.dokc_hierarchie.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.dokc_hierarchie.ID = New System.Guid("7527673c-20ca-4910-ad04-cad0b58c60df")
        Me.dokc_hierarchie.Location = New System.Drawing.Point(0, 146)
        Me.dokc_hierarchie.Name = "dokc_hierarchie"
        Me.dokc_hierarchie.Options.AllowDockAsTabbedDocument = False
        Me.dokc_hierarchie.Options.AllowDockBottom = False
        Me.dokc_hierarchie.Options.AllowDockFill = False
        Me.dokc_hierarchie.Options.AllowDockRight = False
        Me.dokc_hierarchie.Options.AllowDockTop = False
        Me.dokc_hierarchie.Options.AllowFloating = False
        Me.dokc_hierarchie.Options.FloatOnDblClick = False
        Me.dokc_hierarchie.Options.ShowCloseButton = False
        Me.dokc_hierarchie.OriginalSize = New System.Drawing.Size(485, 200)
        Me.dokc_hierarchie.Size = New System.Drawing.Size(485, 544)
        Me.dokc_hierarchie.Text = "Hérarchie [actuelle]"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.TreeList2)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(3, 46)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(478, 495)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'TreeList2
        '
        Me.TreeList2.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.col_corps, Me.col_etat, Me.col_desc, Me.col_loc, Me.col_par})
        Me.TreeList2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeList2.DataSource = Me.CorpusBindingSource
        Me.TreeList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList2.FixedLineWidth = 12
        Me.TreeList2.Location = New System.Drawing.Point(0, 0)
        Me.TreeList2.Name = "TreeList2"
        Me.TreeList2.OptionsCustomization.AllowBandMoving = False
        Me.TreeList2.OptionsCustomization.AllowColumnMoving = False
        Me.TreeList2.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeList2.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.TreeList2.OptionsView.ShowHorzLines = False
        Me.TreeList2.OptionsView.ShowIndicator = False
        Me.TreeList2.OptionsView.ShowVertLines = False
        Me.TreeList2.ParentFieldName = "Pere"
        Me.TreeList2.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit1, Me.RepositoryItemButtonEdit1, Me.emptyItem})
        Me.TreeList2.RowHeight = 23
        Me.TreeList2.ShowButtonMode = DevExpress.XtraTreeList.ShowButtonModeEnum.ShowAlways
        Me.TreeList2.Size = New System.Drawing.Size(478, 495)
        Me.TreeList2.TabIndex = 13
        Me.TreeList2.ViewStyle = DevExpress.XtraTreeList.TreeListViewStyle.TreeView
        '
        'col_corps
        '
        Me.col_corps.Caption = " "
        Me.col_corps.FieldName = "CorpsEntier"
        Me.col_corps.Name = "col_corps"
        Me.col_corps.OptionsColumn.AllowEdit = False
        Me.col_corps.OptionsColumn.AllowSort = False
        Me.col_corps.OptionsColumn.ReadOnly = True
        Me.col_corps.OptionsFilter.AllowAutoFilter = False
        Me.col_corps.OptionsFilter.AllowFilter = False
        Me.col_corps.OptionsFilter.ShowEmptyDateFilter = False
        Me.col_corps.Visible = True
        Me.col_corps.VisibleIndex = 0
        Me.col_corps.Width = 289
        '
        'col_etat
        '
        Me.col_etat.Caption = "  "
        Me.col_etat.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.col_etat.Name = "col_etat"
        Me.col_etat.OptionsColumn.AllowEdit = False
        Me.col_etat.OptionsColumn.AllowSize = False
        Me.col_etat.OptionsColumn.AllowSort = False
        Me.col_etat.OptionsColumn.FixedWidth = True
        Me.col_etat.OptionsColumn.ReadOnly = True
        Me.col_etat.OptionsFilter.AllowAutoFilter = False
        Me.col_etat.OptionsFilter.AllowFilter = False
        Me.col_etat.OptionsFilter.ShowEmptyDateFilter = False
        Me.col_etat.Visible = True
        Me.col_etat.VisibleIndex = 1
        Me.col_etat.Width = 47
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        EditorButtonImageOptions1.Image = CType(resources.GetObject("EditorButtonImageOptions1.Image"), System.Drawing.Image)
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        Me.RepositoryItemButtonEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'col_desc
        '
        Me.col_desc.AppearanceHeader.Options.UseTextOptions = True
        Me.col_desc.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.col_desc.Caption = "Description"
        Me.col_desc.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.col_desc.FieldName = "Description"
        Me.col_desc.MinWidth = 16
        Me.col_desc.Name = "col_desc"
        Me.col_desc.OptionsColumn.AllowEdit = False
        Me.col_desc.OptionsColumn.AllowSize = False
        Me.col_desc.OptionsColumn.AllowSort = False
        Me.col_desc.OptionsColumn.FixedWidth = True
        Me.col_desc.OptionsColumn.ReadOnly = True
        Me.col_desc.OptionsFilter.AllowAutoFilter = False
        Me.col_desc.OptionsFilter.AllowFilter = False
        Me.col_desc.OptionsFilter.ShowEmptyDateFilter = False
        Me.col_desc.Visible = True
        Me.col_desc.VisibleIndex = 2
        Me.col_desc.Width = 70
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageChecked = CType(resources.GetObject("RepositoryItemCheckEdit3.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexChecked = 0
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexGrayed = 1
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'col_loc
        '
        Me.col_loc.AppearanceHeader.Options.UseTextOptions = True
        Me.col_loc.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.col_loc.Caption = "Localisation"
        Me.col_loc.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.col_loc.FieldName = "Localisation"
        Me.col_loc.MinWidth = 16
        Me.col_loc.Name = "col_loc"
        Me.col_loc.OptionsColumn.AllowEdit = False
        Me.col_loc.OptionsColumn.AllowSize = False
        Me.col_loc.OptionsColumn.AllowSort = False
        Me.col_loc.OptionsColumn.FixedWidth = True
        Me.col_loc.OptionsColumn.ReadOnly = True
        Me.col_loc.OptionsFilter.AllowAutoFilter = False
        Me.col_loc.OptionsFilter.AllowFilter = False
        Me.col_loc.OptionsFilter.ShowEmptyDateFilter = False
        Me.col_loc.Visible = True
        Me.col_loc.VisibleIndex = 3
        Me.col_loc.Width = 70
        '
        'col_par
        '
        Me.col_par.Caption = "colPar"
        Me.col_par.FieldName = "Paragraph"
        Me.col_par.MinWidth = 17
        Me.col_par.Name = "col_par"
        Me.col_par.Width = 64
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AppearanceFocused.BackColor = System.Drawing.Color.Aqua
        Me.RepositoryItemCheckEdit1.AppearanceFocused.BackColor2 = System.Drawing.Color.Aqua
        Me.RepositoryItemCheckEdit1.AppearanceFocused.Options.UseBackColor = True
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = CType(resources.GetObject("RepositoryItemCheckEdit1.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexChecked = 0
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexGrayed = 1
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'emptyItem
        '
        Me.emptyItem.AutoHeight = False
        Me.emptyItem.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Close, "", -1, False, False, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.emptyItem.Name = "emptyItem"
        '
        'last_title
        '
        Me.last_title.Caption = "Dernier titre"
        Me.last_title.Id = 69
        Me.last_title.Name = "last_title"
        '
        'Avancer
        '
        Me.Avancer.Caption = "Avancer"
        Me.Avancer.Enabled = False
        Me.Avancer.Id = 73
        Me.Avancer.Name = "Avancer"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.Usr_GestionnaireProbleme1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelControl1.Location = New System.Drawing.Point(1248, 146)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(402, 544)
        Me.PanelControl1.TabIndex = 7
        '
        'Usr_GestionnaireProbleme1
        '
        Me.Usr_GestionnaireProbleme1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Usr_GestionnaireProbleme1.Location = New System.Drawing.Point(2, 2)
        Me.Usr_GestionnaireProbleme1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Usr_GestionnaireProbleme1.Name = "Usr_GestionnaireProbleme1"
        Me.Usr_GestionnaireProbleme1.Size = New System.Drawing.Size(398, 540)
        Me.Usr_GestionnaireProbleme1.TabIndex = 2
        '
        'PopupMenu1
        '
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem1)
        Me.PopupMenu1.ItemLinks.Add(Me.btn_expand)
        Me.PopupMenu1.ItemLinks.Add(Me.btn_collapse)
        Me.PopupMenu1.ItemLinks.Add(Me.go_to)
        Me.PopupMenu1.ItemLinks.Add(Me.trouver_erreur)
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.RibbonControl1
        '
        'PopupMenu2
        '
        Me.PopupMenu2.ItemLinks.Add(Me.Button_first_title)
        Me.PopupMenu2.ItemLinks.Add(Me.prev_title)
        Me.PopupMenu2.ItemLinks.Add(Me.next_title)
        Me.PopupMenu2.ItemLinks.Add(Me.opt_last_titre)
        Me.PopupMenu2.Name = "PopupMenu2"
        Me.PopupMenu2.Ribbon = Me.RibbonControl1
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.AppearanceHeader.Options.UseTextOptions = True
        Me.TreeListColumn1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TreeListColumn1.Caption = "Description"
        Me.TreeListColumn1.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.TreeListColumn1.FieldName = "Description"
        Me.TreeListColumn1.MinWidth = 16
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.OptionsColumn.AllowEdit = False
        Me.TreeListColumn1.OptionsColumn.AllowSize = False
        Me.TreeListColumn1.OptionsColumn.AllowSort = False
        Me.TreeListColumn1.OptionsColumn.FixedWidth = True
        Me.TreeListColumn1.OptionsColumn.ReadOnly = True
        Me.TreeListColumn1.OptionsFilter.AllowAutoFilter = False
        Me.TreeListColumn1.OptionsFilter.AllowFilter = False
        Me.TreeListColumn1.OptionsFilter.ShowEmptyDateFilter = False
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 2
        Me.TreeListColumn1.Width = 70
        '
        'TreeListColumn2
        '
        Me.TreeListColumn2.AppearanceHeader.Options.UseTextOptions = True
        Me.TreeListColumn2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TreeListColumn2.Caption = "Description"
        Me.TreeListColumn2.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.TreeListColumn2.FieldName = "Description"
        Me.TreeListColumn2.MinWidth = 16
        Me.TreeListColumn2.Name = "TreeListColumn2"
        Me.TreeListColumn2.OptionsColumn.AllowEdit = False
        Me.TreeListColumn2.OptionsColumn.AllowSize = False
        Me.TreeListColumn2.OptionsColumn.AllowSort = False
        Me.TreeListColumn2.OptionsColumn.FixedWidth = True
        Me.TreeListColumn2.OptionsColumn.ReadOnly = True
        Me.TreeListColumn2.OptionsFilter.AllowAutoFilter = False
        Me.TreeListColumn2.OptionsFilter.AllowFilter = False
        Me.TreeListColumn2.OptionsFilter.ShowEmptyDateFilter = False
        Me.TreeListColumn2.Visible = True
        Me.TreeListColumn2.VisibleIndex = 2
        Me.TreeListColumn2.Width = 70
        '
        'frm_CorrecteurDocxEtRtf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1650, 690)
        Me.Controls.Add(Me.RichEditControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.dokc_hierarchie)
        Me.Controls.Add(Me.RibbonControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("frm_CorrecteurDocxEtRtf.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frm_CorrecteurDocxEtRtf.IconOptions.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1652, 722)
        Me.Name = "frm_CorrecteurDocxEtRtf"
        Me.Text = "Importation fichier dans Bralanex"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemFontEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichEditFontSizeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CorpusBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dokc_hierarchie.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        CType(Me.TreeList2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptyItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RepositoryItemFontEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemFontEdit
    Friend WithEvents RepositoryItemRichEditFontSizeEdit1 As DevExpress.XtraRichEdit.Design.RepositoryItemRichEditFontSizeEdit
    Friend WithEvents Button_first_title As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RichEditControl1 As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection

    Friend WithEvents RibbonPageCategory1 As DevExpress.XtraBars.Ribbon.RibbonPageCategory
    Friend WithEvents OngletAccueil As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents NavigationTitre As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents prev_title As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents next_title As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents arbor As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CorpusBindingSource As BindingSource
    Friend WithEvents go_to As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager

    Friend WithEvents opt_last_titre As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents last_title As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Avancer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents trouver_erreur As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Usr_GestionnaireProbleme1 As User_GestionnaireProbleme
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenu2 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents dokc_hierarchie As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents TreeList2 As DevExpress.XtraTreeList.TreeList
    Friend WithEvents col_etat As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents col_desc As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents col_loc As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents col_par As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btn_expand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_collapse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents nav_ambiguite As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ambiguite_pre As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ambiguite_next As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_terminer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents nav_fin As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents col_corps As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeListColumn2 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents RepositoryItemCheckEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents emptyItem As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents btn_niv_0 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_niv_1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_niv_2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_niv_3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_niveau_max As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_recommencer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents nav_recommencer As DevExpress.XtraBars.Ribbon.RibbonPageGroup
End Class
