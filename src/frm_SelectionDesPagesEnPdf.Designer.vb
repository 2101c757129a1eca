<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SelectionDesPagesEnPdf
    Inherits DevExpress.XtraEditors.XtraForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SelectionDesPagesEnPdf))
        Dim TableColumnDefinition1 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.colPageNumber = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colThumbnail = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.PdfFileRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfFileRibbonPageGroup()
        Me.PdfRibbonPage1 = New DevExpress.XtraPdfViewer.Bars.PdfRibbonPage()
        Me.PdfFileOpenBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFileOpenBarItem()
        Me.PdfFileSaveAsBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFileSaveAsBarItem()
        Me.PdfFilePrintBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFilePrintBarItem()
        Me.PdfFindRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfFindRibbonPageGroup()
        Me.PdfFindTextBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFindTextBarItem()
        Me.PdfNavigationRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfNavigationRibbonPageGroup()
        Me.PdfPreviousPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfPreviousPageBarItem()
        Me.PdfNextPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfNextPageBarItem()
        Me.PdfSetPageNumberBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetPageNumberBarItem()
        Me.RepositoryItemPageNumberEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPageNumberEdit()
        Me.PdfZoomRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomRibbonPageGroup()
        Me.PdfZoomOutBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomOutBarItem()
        Me.PdfZoomInBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomInBarItem()
        Me.PdfExactZoomListBarSubItem1 = New DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem()
        Me.PdfZoom10CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom10CheckItem()
        Me.PdfZoom25CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom25CheckItem()
        Me.PdfZoom50CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom50CheckItem()
        Me.PdfZoom75CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom75CheckItem()
        Me.PdfZoom100CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom100CheckItem()
        Me.PdfZoom125CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom125CheckItem()
        Me.PdfZoom150CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom150CheckItem()
        Me.PdfZoom200CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom200CheckItem()
        Me.PdfZoom400CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom400CheckItem()
        Me.PdfZoom500CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom500CheckItem()
        Me.PdfSetActualSizeZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetActualSizeZoomModeCheckItem()
        Me.PdfSetPageLevelZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetPageLevelZoomModeCheckItem()
        Me.PdfSetFitWidthZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitWidthZoomModeCheckItem()
        Me.PdfSetFitVisibleZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitVisibleZoomModeCheckItem()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.Terminer = New DevExpress.XtraBars.BarButtonItem()
        Me.ChangerFichier = New DevExpress.XtraBars.BarButtonItem()
        Me.ToutSelectionner = New DevExpress.XtraBars.BarButtonItem()
        Me.ToutDeselectionner = New DevExpress.XtraBars.BarButtonItem()
        Me.Selectionner = New DevExpress.XtraBars.BarButtonItem()
        Me.Deselectionner = New DevExpress.XtraBars.BarButtonItem()
        Me.opt_localisations = New DevExpress.XtraBars.BarButtonItem()
        Me.btn_supp_formatting = New DevExpress.XtraBars.BarButtonItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Accueil = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.Fichier = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Choisir = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Operation = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Validation = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Conversion = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Options = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.opt_import = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemPageNumberEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemPageNumberEdit()
        Me.Apercu = New DevExpress.XtraEditors.GroupControl()
        Me.ZoomTrackBarControl1 = New DevExpress.XtraEditors.ZoomTrackBarControl()
        Me.PdfViewer1 = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.TileView1 = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_terminer = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_annuler = New DevExpress.XtraEditors.SimpleButton()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPageNumberEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPageNumberEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Apercu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Apercu.SuspendLayout()
        CType(Me.ZoomTrackBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoomTrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'colPageNumber
        '
        Me.colPageNumber.FieldName = "PageNumber"
        Me.colPageNumber.Name = "colPageNumber"
        Me.colPageNumber.Visible = True
        Me.colPageNumber.VisibleIndex = 0
        '
        'colThumbnail
        '
        Me.colThumbnail.FieldName = "Thumbnail"
        Me.colThumbnail.Name = "colThumbnail"
        Me.colThumbnail.OptionsColumn.ReadOnly = True
        Me.colThumbnail.Visible = True
        Me.colThumbnail.VisibleIndex = 1
        '
        'BindingSource1
        '
        Me.BindingSource1.AllowNew = False
        Me.BindingSource1.DataSource = GetType(Class_PdfThumb)
        '
        'PdfFileRibbonPageGroup1
        '
        Me.PdfFileRibbonPageGroup1.Name = "PdfFileRibbonPageGroup1"
        Me.PdfFileRibbonPageGroup1.Text = ""
        '
        'PdfRibbonPage1
        '
        Me.PdfRibbonPage1.Name = "PdfRibbonPage1"
        '
        'PdfFileOpenBarItem1
        '
        Me.PdfFileOpenBarItem1.Id = 1
        Me.PdfFileOpenBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.PdfFileOpenBarItem1.Name = "PdfFileOpenBarItem1"
        '
        'PdfFileSaveAsBarItem1
        '
        Me.PdfFileSaveAsBarItem1.Id = 2
        Me.PdfFileSaveAsBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.PdfFileSaveAsBarItem1.Name = "PdfFileSaveAsBarItem1"
        '
        'PdfFilePrintBarItem1
        '
        Me.PdfFilePrintBarItem1.Id = 3
        Me.PdfFilePrintBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.PdfFilePrintBarItem1.Name = "PdfFilePrintBarItem1"
        '
        'PdfFindRibbonPageGroup1
        '
        Me.PdfFindRibbonPageGroup1.AllowTextClipping = False
        Me.PdfFindRibbonPageGroup1.Name = "PdfFindRibbonPageGroup1"
        Me.PdfFindRibbonPageGroup1.Text = ""
        '
        'PdfFindTextBarItem1
        '
        Me.PdfFindTextBarItem1.Id = 4
        Me.PdfFindTextBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.PdfFindTextBarItem1.Name = "PdfFindTextBarItem1"
        '
        'PdfNavigationRibbonPageGroup1
        '
        Me.PdfNavigationRibbonPageGroup1.Name = "PdfNavigationRibbonPageGroup1"
        Me.PdfNavigationRibbonPageGroup1.Text = ""
        '
        'PdfPreviousPageBarItem1
        '
        Me.PdfPreviousPageBarItem1.Id = 5
        Me.PdfPreviousPageBarItem1.Name = "PdfPreviousPageBarItem1"
        '
        'PdfNextPageBarItem1
        '
        Me.PdfNextPageBarItem1.Id = 6
        Me.PdfNextPageBarItem1.Name = "PdfNextPageBarItem1"
        '
        'PdfSetPageNumberBarItem1
        '
        Me.PdfSetPageNumberBarItem1.Edit = Me.RepositoryItemPageNumberEdit1
        Me.PdfSetPageNumberBarItem1.Id = 7
        Me.PdfSetPageNumberBarItem1.Name = "PdfSetPageNumberBarItem1"
        '
        'RepositoryItemPageNumberEdit1
        '
        Me.RepositoryItemPageNumberEdit1.Mask.EditMask = "########;"
        Me.RepositoryItemPageNumberEdit1.Name = "RepositoryItemPageNumberEdit1"
        '
        'PdfZoomRibbonPageGroup1
        '
        Me.PdfZoomRibbonPageGroup1.Name = "PdfZoomRibbonPageGroup1"
        Me.PdfZoomRibbonPageGroup1.Text = ""
        '
        'PdfZoomOutBarItem1
        '
        Me.PdfZoomOutBarItem1.Id = 8
        Me.PdfZoomOutBarItem1.Name = "PdfZoomOutBarItem1"
        '
        'PdfZoomInBarItem1
        '
        Me.PdfZoomInBarItem1.Id = 9
        Me.PdfZoomInBarItem1.Name = "PdfZoomInBarItem1"
        '
        'PdfExactZoomListBarSubItem1
        '
        Me.PdfExactZoomListBarSubItem1.Id = 10
        Me.PdfExactZoomListBarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom10CheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom25CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom50CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom75CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom100CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom125CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom150CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom200CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom400CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom500CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetActualSizeZoomModeCheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetPageLevelZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitWidthZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitVisibleZoomModeCheckItem1)})
        Me.PdfExactZoomListBarSubItem1.Name = "PdfExactZoomListBarSubItem1"
        Me.PdfExactZoomListBarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'PdfZoom10CheckItem1
        '
        Me.PdfZoom10CheckItem1.Id = 11
        Me.PdfZoom10CheckItem1.Name = "PdfZoom10CheckItem1"
        '
        'PdfZoom25CheckItem1
        '
        Me.PdfZoom25CheckItem1.Id = 12
        Me.PdfZoom25CheckItem1.Name = "PdfZoom25CheckItem1"
        '
        'PdfZoom50CheckItem1
        '
        Me.PdfZoom50CheckItem1.Id = 13
        Me.PdfZoom50CheckItem1.Name = "PdfZoom50CheckItem1"
        '
        'PdfZoom75CheckItem1
        '
        Me.PdfZoom75CheckItem1.Id = 14
        Me.PdfZoom75CheckItem1.Name = "PdfZoom75CheckItem1"
        '
        'PdfZoom100CheckItem1
        '
        Me.PdfZoom100CheckItem1.Id = 15
        Me.PdfZoom100CheckItem1.Name = "PdfZoom100CheckItem1"
        '
        'PdfZoom125CheckItem1
        '
        Me.PdfZoom125CheckItem1.Id = 16
        Me.PdfZoom125CheckItem1.Name = "PdfZoom125CheckItem1"
        '
        'PdfZoom150CheckItem1
        '
        Me.PdfZoom150CheckItem1.Id = 17
        Me.PdfZoom150CheckItem1.Name = "PdfZoom150CheckItem1"
        '
        'PdfZoom200CheckItem1
        '
        Me.PdfZoom200CheckItem1.Id = 18
        Me.PdfZoom200CheckItem1.Name = "PdfZoom200CheckItem1"
        '
        'PdfZoom400CheckItem1
        '
        Me.PdfZoom400CheckItem1.Id = 19
        Me.PdfZoom400CheckItem1.Name = "PdfZoom400CheckItem1"
        '
        'PdfZoom500CheckItem1
        '
        Me.PdfZoom500CheckItem1.Id = 20
        Me.PdfZoom500CheckItem1.Name = "PdfZoom500CheckItem1"
        '
        'PdfSetActualSizeZoomModeCheckItem1
        '
        Me.PdfSetActualSizeZoomModeCheckItem1.Id = 21
        Me.PdfSetActualSizeZoomModeCheckItem1.Name = "PdfSetActualSizeZoomModeCheckItem1"
        '
        'PdfSetPageLevelZoomModeCheckItem1
        '
        Me.PdfSetPageLevelZoomModeCheckItem1.Id = 22
        Me.PdfSetPageLevelZoomModeCheckItem1.Name = "PdfSetPageLevelZoomModeCheckItem1"
        '
        'PdfSetFitWidthZoomModeCheckItem1
        '
        Me.PdfSetFitWidthZoomModeCheckItem1.Id = 23
        Me.PdfSetFitWidthZoomModeCheckItem1.Name = "PdfSetFitWidthZoomModeCheckItem1"
        '
        'PdfSetFitVisibleZoomModeCheckItem1
        '
        Me.PdfSetFitVisibleZoomModeCheckItem1.Id = 24
        Me.PdfSetFitVisibleZoomModeCheckItem1.Name = "PdfSetFitVisibleZoomModeCheckItem1"
        '
        'RibbonControl1
        '
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.RibbonControl1.SearchEditItem, Me.Terminer, Me.ChangerFichier, Me.ToutSelectionner, Me.ToutDeselectionner, Me.Selectionner, Me.Deselectionner, Me.opt_localisations, Me.btn_supp_formatting})
        Me.RibbonControl1.LargeImages = Me.ImageCollection1
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 33
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.OptionsPageCategories.ShowCaptions = False
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.Accueil, Me.Options})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemPageNumberEdit2})
        Me.RibbonControl1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2019
        Me.RibbonControl1.ShowQatLocationSelector = False
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(1091, 146)
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        '
        'Terminer
        '
        Me.Terminer.Caption = "Terminer"
        Me.Terminer.Id = 28
        Me.Terminer.ImageOptions.LargeImageIndex = 2
        Me.Terminer.Name = "Terminer"
        '
        'ChangerFichier
        '
        Me.ChangerFichier.Caption = "Changer de fichier"
        Me.ChangerFichier.Id = 29
        Me.ChangerFichier.ImageOptions.LargeImageIndex = 4
        Me.ChangerFichier.Name = "ChangerFichier"
        '
        'ToutSelectionner
        '
        Me.ToutSelectionner.Caption = "Tout sélectionner"
        Me.ToutSelectionner.Enabled = False
        Me.ToutSelectionner.Id = 30
        Me.ToutSelectionner.ImageOptions.LargeImageIndex = 5
        Me.ToutSelectionner.Name = "ToutSelectionner"
        '
        'ToutDeselectionner
        '
        Me.ToutDeselectionner.Caption = "Tout désélectionner"
        Me.ToutDeselectionner.Enabled = False
        Me.ToutDeselectionner.Id = 31
        Me.ToutDeselectionner.ImageOptions.LargeImageIndex = 6
        Me.ToutDeselectionner.Name = "ToutDeselectionner"
        '
        'Selectionner
        '
        Me.Selectionner.Caption = "Sélectionner"
        Me.Selectionner.Enabled = False
        Me.Selectionner.Id = 36
        Me.Selectionner.ImageOptions.LargeImageIndex = 0
        Me.Selectionner.Name = "Selectionner"
        '
        'Deselectionner
        '
        Me.Deselectionner.Caption = "Déselectionner"
        Me.Deselectionner.Enabled = False
        Me.Deselectionner.Id = 37
        Me.Deselectionner.ImageOptions.LargeImageIndex = 1
        Me.Deselectionner.Name = "Deselectionner"
        '
        'opt_localisations
        '
        Me.opt_localisations.Caption = "Options"
        Me.opt_localisations.Id = 28
        Me.opt_localisations.ImageOptions.SvgImage = CType(resources.GetObject("opt_localisations.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.opt_localisations.Name = "opt_localisations"
        '
        'btn_supp_formatting
        '
        Me.btn_supp_formatting.Caption = "Enlever la mise en forme"
        Me.btn_supp_formatting.Id = 32
        Me.btn_supp_formatting.ImageOptions.SvgImage = CType(resources.GetObject("btn_supp_formatting.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btn_supp_formatting.Name = "btn_supp_formatting"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "apply_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(1, "cancel_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(2, "squeeze_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(3, "apply_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(4, "open_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(5, "apply_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(6, "close_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(7, "cancel_32x32.png")
        '
        'Accueil
        '
        Me.Accueil.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.Fichier, Me.Choisir, Me.Operation, Me.Validation, Me.Conversion})
        Me.Accueil.Name = "Accueil"
        Me.Accueil.Text = "Accueil"
        '
        'Fichier
        '
        Me.Fichier.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.Fichier.ItemLinks.Add(Me.ChangerFichier)
        Me.Fichier.Name = "Fichier"
        Me.Fichier.Text = "Fichier"
        '
        'Choisir
        '
        Me.Choisir.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.Choisir.ItemLinks.Add(Me.Selectionner)
        Me.Choisir.ItemLinks.Add(Me.Deselectionner)
        Me.Choisir.Name = "Choisir"
        Me.Choisir.Text = "Choisir"
        '
        'Operation
        '
        Me.Operation.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.Operation.ItemLinks.Add(Me.ToutSelectionner)
        Me.Operation.ItemLinks.Add(Me.ToutDeselectionner)
        Me.Operation.Name = "Operation"
        Me.Operation.Text = "Opération"
        '
        'Validation
        '
        Me.Validation.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.Validation.ItemLinks.Add(Me.Terminer)
        Me.Validation.Name = "Validation"
        Me.Validation.Text = "Validation  "
        '
        'Conversion
        '
        Me.Conversion.ItemLinks.Add(Me.btn_supp_formatting)
        Me.Conversion.Name = "Conversion"
        Me.Conversion.Text = "Conversion"
        '
        'Options
        '
        Me.Options.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.opt_import})
        Me.Options.Name = "Options"
        Me.Options.Text = "Options"
        '
        'opt_import
        '
        Me.opt_import.ItemLinks.Add(Me.opt_localisations)
        Me.opt_import.Name = "opt_import"
        Me.opt_import.Text = "Options d'import"
        '
        'RepositoryItemPageNumberEdit2
        '
        Me.RepositoryItemPageNumberEdit2.AutoHeight = False
        Me.RepositoryItemPageNumberEdit2.Mask.EditMask = "########;"
        Me.RepositoryItemPageNumberEdit2.Name = "RepositoryItemPageNumberEdit2"
        Me.RepositoryItemPageNumberEdit2.TotalPageCount = 78
        '
        'Apercu
        '
        Me.Apercu.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Apercu.AppearanceCaption.Options.UseFont = True
        Me.Apercu.AutoSize = True
        Me.Apercu.Controls.Add(Me.ZoomTrackBarControl1)
        Me.Apercu.Controls.Add(Me.PdfViewer1)
        Me.Apercu.Controls.Add(Me.GridControl1)
        Me.Apercu.Controls.Add(Me.TableLayoutPanel1)
        Me.Apercu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Apercu.Location = New System.Drawing.Point(0, 146)
        Me.Apercu.Name = "Apercu"
        Me.Apercu.Size = New System.Drawing.Size(1091, 519)
        Me.Apercu.TabIndex = 2
        Me.Apercu.Text = "Veuillez ne pas sélectionner les sommaires ainsi que les pages de garde"
        '
        'ZoomTrackBarControl1
        '
        Me.ZoomTrackBarControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZoomTrackBarControl1.EditValue = 2
        Me.ZoomTrackBarControl1.Location = New System.Drawing.Point(793, 2)
        Me.ZoomTrackBarControl1.MenuManager = Me.RibbonControl1
        Me.ZoomTrackBarControl1.Name = "ZoomTrackBarControl1"
        Me.ZoomTrackBarControl1.Size = New System.Drawing.Size(270, 16)
        Me.ZoomTrackBarControl1.TabIndex = 2
        Me.ZoomTrackBarControl1.Value = 2
        '
        'PdfViewer1
        '
        Me.PdfViewer1.Location = New System.Drawing.Point(1055, 619)
        Me.PdfViewer1.Name = "PdfViewer1"
        Me.PdfViewer1.Size = New System.Drawing.Size(10, 10)
        Me.PdfViewer1.TabIndex = 1
        Me.PdfViewer1.Visible = False
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.BindingSource1
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 23)
        Me.GridControl1.MainView = Me.TileView1
        Me.GridControl1.MenuManager = Me.RibbonControl1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1087, 387)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.TileView1})
        '
        'TileView1
        '
        Me.TileView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPageNumber, Me.colThumbnail})
        Me.TileView1.GridControl = Me.GridControl1
        Me.TileView1.Name = "TileView1"
        Me.TileView1.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(17, 0, 0, 16)
        Me.TileView1.OptionsTiles.IndentBetweenGroups = 66
        Me.TileView1.OptionsTiles.IndentBetweenItems = 20
        Me.TileView1.OptionsTiles.ItemPadding = New System.Windows.Forms.Padding(14)
        Me.TileView1.OptionsTiles.ItemSize = New System.Drawing.Size(276, 310)
        Me.TileView1.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TileView1.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.TileView1.OptionsTiles.RowCount = 0
        Me.TileView1.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 100.0R
        TableRowDefinition2.Length.Value = 13.0R
        Me.TileView1.TileRows.Add(TableRowDefinition1)
        Me.TileView1.TileRows.Add(TableRowDefinition2)
        TileViewItemElement1.Column = Me.colPageNumber
        TileViewItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomOutside
        TileViewItemElement1.RowIndex = 1
        TileViewItemElement1.Text = "colPageNumber"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.Column = Me.colThumbnail
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomOutside
        TileViewItemElement2.Text = "colThumbnail"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.TileView1.TileTemplate.Add(TileViewItemElement1)
        Me.TileView1.TileTemplate.Add(TileViewItemElement2)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btn_terminer, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_annuler, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 410)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1087, 107)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'btn_terminer
        '
        Me.btn_terminer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btn_terminer.Appearance.Options.UseFont = True
        Me.btn_terminer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_terminer.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btn_terminer.ImageOptions.SvgImage = CType(resources.GetObject("btn_terminer.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btn_terminer.Location = New System.Drawing.Point(434, 0)
        Me.btn_terminer.Margin = New System.Windows.Forms.Padding(0, 0, 9, 0)
        Me.btn_terminer.Name = "btn_terminer"
        Me.btn_terminer.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btn_terminer.Size = New System.Drawing.Size(99, 107)
        Me.btn_terminer.TabIndex = 49
        Me.btn_terminer.Text = "Valider"
        '
        'btn_annuler
        '
        Me.btn_annuler.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btn_annuler.Appearance.Options.UseFont = True
        Me.btn_annuler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_annuler.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btn_annuler.ImageOptions.SvgImage = CType(resources.GetObject("btn_annuler.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btn_annuler.Location = New System.Drawing.Point(542, 0)
        Me.btn_annuler.Margin = New System.Windows.Forms.Padding(0, 0, 9, 0)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btn_annuler.Size = New System.Drawing.Size(99, 107)
        Me.btn_annuler.TabIndex = 51
        Me.btn_annuler.Text = "Annuler"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.ItemLinks.Add(Me.Selectionner)
        Me.PopupMenu1.ItemLinks.Add(Me.Deselectionner)
        Me.PopupMenu1.ItemLinks.Add(Me.ToutSelectionner)
        Me.PopupMenu1.ItemLinks.Add(Me.ToutDeselectionner)
        Me.PopupMenu1.ItemLinks.Add(Me.Terminer)
        Me.PopupMenu1.ItemLinks.Add(Me.ChangerFichier)
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.RibbonControl1
        '
        'frm_SelectionDesPagesEnPdf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1091, 665)
        Me.Controls.Add(Me.Apercu)
        Me.Controls.Add(Me.RibbonControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("frm_SelectionDesPagesEnPdf.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frm_SelectionDesPagesEnPdf.IconOptions.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.Name = "frm_SelectionDesPagesEnPdf"
        Me.Text = "Sélection des pages"
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPageNumberEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPageNumberEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Apercu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Apercu.ResumeLayout(False)
        Me.Apercu.PerformLayout()
        CType(Me.ZoomTrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoomTrackBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents PdfFileRibbonPageGroup1 As DevExpress.XtraPdfViewer.Bars.PdfFileRibbonPageGroup
    Friend WithEvents PdfRibbonPage1 As DevExpress.XtraPdfViewer.Bars.PdfRibbonPage
    Friend WithEvents PdfFileOpenBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfFileOpenBarItem
    Friend WithEvents PdfFileSaveAsBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfFileSaveAsBarItem
    Friend WithEvents PdfFilePrintBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfFilePrintBarItem
    Friend WithEvents PdfFindRibbonPageGroup1 As DevExpress.XtraPdfViewer.Bars.PdfFindRibbonPageGroup
    Friend WithEvents PdfFindTextBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfFindTextBarItem
    Friend WithEvents PdfNavigationRibbonPageGroup1 As DevExpress.XtraPdfViewer.Bars.PdfNavigationRibbonPageGroup
    Friend WithEvents PdfPreviousPageBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfPreviousPageBarItem
    Friend WithEvents PdfNextPageBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfNextPageBarItem
    Friend WithEvents PdfSetPageNumberBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfSetPageNumberBarItem
    Friend WithEvents RepositoryItemPageNumberEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPageNumberEdit
    Friend WithEvents PdfZoomRibbonPageGroup1 As DevExpress.XtraPdfViewer.Bars.PdfZoomRibbonPageGroup
    Friend WithEvents PdfZoomOutBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoomOutBarItem
    Friend WithEvents PdfZoomInBarItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoomInBarItem
    Friend WithEvents PdfExactZoomListBarSubItem1 As DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem
    Friend WithEvents PdfZoom10CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom10CheckItem
    Friend WithEvents PdfZoom25CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom25CheckItem
    Friend WithEvents PdfZoom50CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom50CheckItem
    Friend WithEvents PdfZoom75CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom75CheckItem
    Friend WithEvents PdfZoom100CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom100CheckItem
    Friend WithEvents PdfZoom125CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom125CheckItem
    Friend WithEvents PdfZoom150CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom150CheckItem
    Friend WithEvents PdfZoom200CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom200CheckItem
    Friend WithEvents PdfZoom400CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom400CheckItem
    Friend WithEvents PdfZoom500CheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfZoom500CheckItem
    Friend WithEvents PdfSetActualSizeZoomModeCheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfSetActualSizeZoomModeCheckItem
    Friend WithEvents PdfSetPageLevelZoomModeCheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfSetPageLevelZoomModeCheckItem
    Friend WithEvents PdfSetFitWidthZoomModeCheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfSetFitWidthZoomModeCheckItem
    Friend WithEvents PdfSetFitVisibleZoomModeCheckItem1 As DevExpress.XtraPdfViewer.Bars.PdfSetFitVisibleZoomModeCheckItem
    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RepositoryItemPageNumberEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPageNumberEdit
    Friend WithEvents Apercu As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents PdfViewer1 As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents TileView1 As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents colPageNumber As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colThumbnail As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents Terminer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ChangerFichier As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToutSelectionner As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Accueil As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents Operation As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents Validation As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents ToutDeselectionner As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ZoomTrackBarControl1 As DevExpress.XtraEditors.ZoomTrackBarControl
    Friend WithEvents Fichier As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents Selectionner As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Deselectionner As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Choisir As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents opt_localisations As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Options As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents opt_import As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btn_terminer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_annuler As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Conversion As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btn_supp_formatting As DevExpress.XtraBars.BarButtonItem
End Class
