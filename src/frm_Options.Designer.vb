<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Options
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Options))
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.page_genralites = New DevExpress.XtraTab.XtraTabPage()
        Me.check_suffixes = New DevExpress.XtraEditors.CheckEdit()
        Me.Parcourir_chemin_sauvegarde = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.texte_chemin_sauvegarde = New DevExpress.XtraEditors.TextEdit()
        Me.check_supp_field = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.check_casse = New DevExpress.XtraEditors.CheckEdit()
        Me.check_tableau = New DevExpress.XtraEditors.CheckEdit()
        Me.check_prefixes = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.page_separateurs = New DevExpress.XtraTab.XtraTabPage()
        Me.btn_add_sep = New DevExpress.XtraEditors.SimpleButton()
        Me.combo_sep = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.champ_sep = New DevExpress.XtraEditors.TextEdit()
        Me.lab_interdit_sep = New DevExpress.XtraEditors.LabelControl()
        Me.btn_remove_sep = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.grid_separator = New DevExpress.XtraGrid.GridControl()
        Me.BindingSource_Separateur = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.page_prefixes = New DevExpress.XtraTab.XtraTabPage()
        Me.lab_int_prefixes = New DevExpress.XtraEditors.LabelControl()
        Me.combo_prefixes = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SimpleButton_remove_prefixes = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.Grid_prefixes = New DevExpress.XtraGrid.GridControl()
        Me.BindingSource_Prefixes = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.SimpleButton_add_prefixes = New DevExpress.XtraEditors.SimpleButton()
        Me.TextEdit_add_prefixes = New DevExpress.XtraEditors.TextEdit()
        Me.page_suffixes = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.BindingSource_Suffixes = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView4 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.page_localisation = New DevExpress.XtraTab.XtraTabPage()
        Me.lab_interdit_localisation = New DevExpress.XtraEditors.LabelControl()
        Me.combo_localisation = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btn_Remove_localisation = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.grid_localisation = New DevExpress.XtraGrid.GridControl()
        Me.BindingSource_Localisation = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_Add_localisation = New DevExpress.XtraEditors.SimpleButton()
        Me.text_add_localisation = New DevExpress.XtraEditors.TextEdit()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_terminer = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_annuler = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.page_genralites.SuspendLayout()
        CType(Me.check_suffixes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.texte_chemin_sauvegarde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.check_supp_field.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.check_casse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.check_tableau.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.check_prefixes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.page_separateurs.SuspendLayout()
        CType(Me.combo_sep.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.champ_sep.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_separator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource_Separateur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.page_prefixes.SuspendLayout()
        CType(Me.combo_prefixes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid_prefixes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource_Prefixes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.TextEdit_add_prefixes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.page_suffixes.SuspendLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource_Suffixes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.page_localisation.SuspendLayout()
        CType(Me.combo_localisation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_localisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource_Localisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.text_add_localisation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Appearance.BackColor = System.Drawing.Color.SteelBlue
        Me.XtraTabControl1.Appearance.Options.UseBackColor = True
        Me.XtraTabControl1.AppearancePage.Header.BackColor = System.Drawing.Color.SteelBlue
        Me.XtraTabControl1.AppearancePage.Header.Options.UseBackColor = True
        Me.XtraTabControl1.AppearancePage.HeaderActive.BackColor = System.Drawing.Color.SteelBlue
        Me.XtraTabControl1.AppearancePage.HeaderActive.Options.UseBackColor = True
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
        Me.XtraTabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Margin = New System.Windows.Forms.Padding(50)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.page_genralites
        Me.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.XtraTabControl1.Size = New System.Drawing.Size(758, 572)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.page_genralites, Me.page_separateurs, Me.page_prefixes, Me.page_suffixes, Me.page_localisation})
        '
        'page_genralites
        '
        Me.page_genralites.Controls.Add(Me.check_suffixes)
        Me.page_genralites.Controls.Add(Me.Parcourir_chemin_sauvegarde)
        Me.page_genralites.Controls.Add(Me.LabelControl11)
        Me.page_genralites.Controls.Add(Me.texte_chemin_sauvegarde)
        Me.page_genralites.Controls.Add(Me.check_supp_field)
        Me.page_genralites.Controls.Add(Me.LabelControl10)
        Me.page_genralites.Controls.Add(Me.check_casse)
        Me.page_genralites.Controls.Add(Me.check_tableau)
        Me.page_genralites.Controls.Add(Me.check_prefixes)
        Me.page_genralites.Controls.Add(Me.LabelControl7)
        Me.page_genralites.Name = "page_genralites"
        Me.page_genralites.Size = New System.Drawing.Size(649, 570)
        Me.page_genralites.Text = "Généralités"
        '
        'check_suffixes
        '
        Me.check_suffixes.Location = New System.Drawing.Point(180, 170)
        Me.check_suffixes.Name = "check_suffixes"
        Me.check_suffixes.Properties.Caption = "Utilisation des suffixes"
        Me.check_suffixes.Size = New System.Drawing.Size(207, 18)
        Me.check_suffixes.TabIndex = 20
        '
        'Parcourir_chemin_sauvegarde
        '
        Me.Parcourir_chemin_sauvegarde.Location = New System.Drawing.Point(504, 371)
        Me.Parcourir_chemin_sauvegarde.Name = "Parcourir_chemin_sauvegarde"
        Me.Parcourir_chemin_sauvegarde.Size = New System.Drawing.Size(75, 23)
        Me.Parcourir_chemin_sauvegarde.TabIndex = 19
        Me.Parcourir_chemin_sauvegarde.Text = "Parcourrir"
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(34, 376)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(171, 13)
        Me.LabelControl11.TabIndex = 18
        Me.LabelControl11.Text = "Chemin de sauvegarde par défaut :"
        '
        'texte_chemin_sauvegarde
        '
        Me.texte_chemin_sauvegarde.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.texte_chemin_sauvegarde.Location = New System.Drawing.Point(211, 373)
        Me.texte_chemin_sauvegarde.Name = "texte_chemin_sauvegarde"
        Me.texte_chemin_sauvegarde.Size = New System.Drawing.Size(287, 20)
        Me.texte_chemin_sauvegarde.TabIndex = 17
        '
        'check_supp_field
        '
        Me.check_supp_field.EditValue = True
        Me.check_supp_field.Location = New System.Drawing.Point(180, 128)
        Me.check_supp_field.Name = "check_supp_field"
        Me.check_supp_field.Properties.Caption = "Supprimer les champs "
        Me.check_supp_field.Size = New System.Drawing.Size(207, 18)
        Me.check_supp_field.TabIndex = 16
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(36, 311)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(121, 19)
        Me.LabelControl10.TabIndex = 15
        Me.LabelControl10.Text = "Autres Options"
        '
        'check_casse
        '
        Me.check_casse.Location = New System.Drawing.Point(180, 210)
        Me.check_casse.Name = "check_casse"
        Me.check_casse.Properties.Caption = "Ignorer la casse (ne différencie pas majuscules et minuscules)"
        Me.check_casse.Size = New System.Drawing.Size(325, 18)
        Me.check_casse.TabIndex = 14
        '
        'check_tableau
        '
        Me.check_tableau.Location = New System.Drawing.Point(180, 249)
        Me.check_tableau.Name = "check_tableau"
        Me.check_tableau.Properties.Caption = "Lire les tableaux"
        Me.check_tableau.Size = New System.Drawing.Size(207, 18)
        Me.check_tableau.TabIndex = 13
        '
        'check_prefixes
        '
        Me.check_prefixes.EditValue = True
        Me.check_prefixes.Location = New System.Drawing.Point(180, 87)
        Me.check_prefixes.Name = "check_prefixes"
        Me.check_prefixes.Properties.Caption = "Utilisation de préfixes"
        Me.check_prefixes.Size = New System.Drawing.Size(207, 18)
        Me.check_prefixes.TabIndex = 11
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(36, 30)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(142, 19)
        Me.LabelControl7.TabIndex = 10
        Me.LabelControl7.Text = "Options avancées"
        '
        'page_separateurs
        '
        Me.page_separateurs.Controls.Add(Me.btn_add_sep)
        Me.page_separateurs.Controls.Add(Me.combo_sep)
        Me.page_separateurs.Controls.Add(Me.champ_sep)
        Me.page_separateurs.Controls.Add(Me.lab_interdit_sep)
        Me.page_separateurs.Controls.Add(Me.btn_remove_sep)
        Me.page_separateurs.Controls.Add(Me.LabelControl8)
        Me.page_separateurs.Controls.Add(Me.grid_separator)
        Me.page_separateurs.Controls.Add(Me.LabelControl6)
        Me.page_separateurs.Controls.Add(Me.LabelControl5)
        Me.page_separateurs.Controls.Add(Me.LabelControl4)
        Me.page_separateurs.Name = "page_separateurs"
        Me.page_separateurs.Size = New System.Drawing.Size(649, 570)
        Me.page_separateurs.Text = "Séparateurs"
        '
        'btn_add_sep
        '
        Me.btn_add_sep.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_add_sep.Enabled = False
        Me.btn_add_sep.ImageOptions.Image = CType(resources.GetObject("btn_add_sep.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_add_sep.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_add_sep.Location = New System.Drawing.Point(447, 137)
        Me.btn_add_sep.Name = "btn_add_sep"
        Me.btn_add_sep.Size = New System.Drawing.Size(30, 30)
        Me.btn_add_sep.TabIndex = 1
        '
        'combo_sep
        '
        Me.combo_sep.Location = New System.Drawing.Point(370, 232)
        Me.combo_sep.Name = "combo_sep"
        Me.combo_sep.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[True]
        Me.combo_sep.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.combo_sep.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.combo_sep.Properties.UseReadOnlyAppearance = False
        Me.combo_sep.Size = New System.Drawing.Size(54, 20)
        Me.combo_sep.TabIndex = 21
        '
        'champ_sep
        '
        Me.champ_sep.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.champ_sep.Location = New System.Drawing.Point(370, 142)
        Me.champ_sep.Name = "champ_sep"
        Me.champ_sep.Properties.MaxLength = 1
        Me.champ_sep.Size = New System.Drawing.Size(54, 20)
        Me.champ_sep.TabIndex = 3
        '
        'lab_interdit_sep
        '
        Me.lab_interdit_sep.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lab_interdit_sep.Appearance.Options.UseForeColor = True
        Me.lab_interdit_sep.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lab_interdit_sep.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.lab_interdit_sep.ImageOptions.SvgImage = CType(resources.GetObject("lab_interdit_sep.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.lab_interdit_sep.Location = New System.Drawing.Point(340, 185)
        Me.lab_interdit_sep.Name = "lab_interdit_sep"
        Me.lab_interdit_sep.Size = New System.Drawing.Size(290, 36)
        Me.lab_interdit_sep.TabIndex = 20
        Me.lab_interdit_sep.Text = "Opération annulée : utilisation d'un caractère interdit"
        Me.lab_interdit_sep.Visible = False
        '
        'btn_remove_sep
        '
        Me.btn_remove_sep.ImageOptions.Image = CType(resources.GetObject("btn_remove_sep.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_remove_sep.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_remove_sep.Location = New System.Drawing.Point(447, 227)
        Me.btn_remove_sep.Name = "btn_remove_sep"
        Me.btn_remove_sep.Size = New System.Drawing.Size(30, 30)
        Me.btn_remove_sep.TabIndex = 19
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(36, 235)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(144, 13)
        Me.LabelControl8.TabIndex = 15
        Me.LabelControl8.Text = "Suppression d'un séparateur :"
        '
        'grid_separator
        '
        Me.grid_separator.DataSource = Me.BindingSource_Separateur
        Me.grid_separator.Location = New System.Drawing.Point(370, 325)
        Me.grid_separator.MainView = Me.GridView2
        Me.grid_separator.Name = "grid_separator"
        Me.grid_separator.Size = New System.Drawing.Size(54, 120)
        Me.grid_separator.TabIndex = 14
        Me.grid_separator.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1})
        Me.GridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView2.GridControl = Me.grid_separator
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.ReadOnly = True
        Me.GridView2.OptionsView.ShowColumnHeaders = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "GridColumn2"
        Me.GridColumn1.FieldName = "Texte"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(36, 325)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(136, 13)
        Me.LabelControl6.TabIndex = 13
        Me.LabelControl6.Text = "Mots de séparation actuels :"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(36, 145)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(249, 13)
        Me.LabelControl5.TabIndex = 11
        Me.LabelControl5.Text = "Ajout d'un caractère séparant les parties d'un titre :"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(36, 30)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(250, 19)
        Me.LabelControl4.TabIndex = 10
        Me.LabelControl4.Text = "Options de définition d'un titre"
        '
        'page_prefixes
        '
        Me.page_prefixes.Controls.Add(Me.lab_int_prefixes)
        Me.page_prefixes.Controls.Add(Me.combo_prefixes)
        Me.page_prefixes.Controls.Add(Me.SimpleButton_remove_prefixes)
        Me.page_prefixes.Controls.Add(Me.LabelControl13)
        Me.page_prefixes.Controls.Add(Me.LabelControl14)
        Me.page_prefixes.Controls.Add(Me.LabelControl15)
        Me.page_prefixes.Controls.Add(Me.LabelControl16)
        Me.page_prefixes.Controls.Add(Me.Grid_prefixes)
        Me.page_prefixes.Controls.Add(Me.TableLayoutPanel3)
        Me.page_prefixes.Name = "page_prefixes"
        Me.page_prefixes.Size = New System.Drawing.Size(649, 570)
        Me.page_prefixes.Text = "Préfixes"
        '
        'lab_int_prefixes
        '
        Me.lab_int_prefixes.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lab_int_prefixes.Appearance.Options.UseForeColor = True
        Me.lab_int_prefixes.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lab_int_prefixes.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.lab_int_prefixes.ImageOptions.SvgImage = CType(resources.GetObject("lab_int_prefixes.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.lab_int_prefixes.Location = New System.Drawing.Point(348, 185)
        Me.lab_int_prefixes.Name = "lab_int_prefixes"
        Me.lab_int_prefixes.Size = New System.Drawing.Size(290, 36)
        Me.lab_int_prefixes.TabIndex = 28
        Me.lab_int_prefixes.Text = "Opération annulée : utilisation d'un caractère interdit"
        Me.lab_int_prefixes.Visible = False
        '
        'combo_prefixes
        '
        Me.combo_prefixes.Location = New System.Drawing.Point(370, 232)
        Me.combo_prefixes.Name = "combo_prefixes"
        Me.combo_prefixes.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[True]
        Me.combo_prefixes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.combo_prefixes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.combo_prefixes.Properties.UseReadOnlyAppearance = False
        Me.combo_prefixes.Size = New System.Drawing.Size(163, 20)
        Me.combo_prefixes.TabIndex = 27
        '
        'SimpleButton_remove_prefixes
        '
        Me.SimpleButton_remove_prefixes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SimpleButton_remove_prefixes.ImageOptions.Image = CType(resources.GetObject("SimpleButton_remove_prefixes.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton_remove_prefixes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton_remove_prefixes.Location = New System.Drawing.Point(579, 227)
        Me.SimpleButton_remove_prefixes.Name = "SimpleButton_remove_prefixes"
        Me.SimpleButton_remove_prefixes.Size = New System.Drawing.Size(30, 30)
        Me.SimpleButton_remove_prefixes.TabIndex = 26
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(36, 235)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(109, 13)
        Me.LabelControl13.TabIndex = 25
        Me.LabelControl13.Text = "Suppression d'un mot :"
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Location = New System.Drawing.Point(36, 30)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(158, 19)
        Me.LabelControl14.TabIndex = 24
        Me.LabelControl14.Text = "Options de préfixes"
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(36, 325)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(87, 13)
        Me.LabelControl15.TabIndex = 23
        Me.LabelControl15.Text = "Prréfixes actuels :"
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(36, 145)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(93, 13)
        Me.LabelControl16.TabIndex = 22
        Me.LabelControl16.Text = "Ajout d'un préfixe :"
        '
        'Grid_prefixes
        '
        Me.Grid_prefixes.DataSource = Me.BindingSource_Prefixes
        Me.Grid_prefixes.Location = New System.Drawing.Point(370, 325)
        Me.Grid_prefixes.MainView = Me.GridView3
        Me.Grid_prefixes.Name = "Grid_prefixes"
        Me.Grid_prefixes.Size = New System.Drawing.Size(239, 190)
        Me.Grid_prefixes.TabIndex = 21
        Me.Grid_prefixes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView3})
        '
        'GridView3
        '
        Me.GridView3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn3})
        Me.GridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView3.GridControl = Me.Grid_prefixes
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsBehavior.ReadOnly = True
        Me.GridView3.OptionsView.ShowColumnHeaders = False
        Me.GridView3.OptionsView.ShowGroupPanel = False
        Me.GridView3.OptionsView.ShowIndicator = False
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "GridColumn2"
        Me.GridColumn3.FieldName = "Texte"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.SimpleButton_add_prefixes, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextEdit_add_prefixes, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(345, 128)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(285, 51)
        Me.TableLayoutPanel3.TabIndex = 20
        '
        'SimpleButton_add_prefixes
        '
        Me.SimpleButton_add_prefixes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SimpleButton_add_prefixes.Enabled = False
        Me.SimpleButton_add_prefixes.ImageOptions.Image = CType(resources.GetObject("SimpleButton_add_prefixes.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton_add_prefixes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton_add_prefixes.Location = New System.Drawing.Point(234, 10)
        Me.SimpleButton_add_prefixes.Name = "SimpleButton_add_prefixes"
        Me.SimpleButton_add_prefixes.Size = New System.Drawing.Size(30, 30)
        Me.SimpleButton_add_prefixes.TabIndex = 1
        '
        'TextEdit_add_prefixes
        '
        Me.TextEdit_add_prefixes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextEdit_add_prefixes.Location = New System.Drawing.Point(25, 15)
        Me.TextEdit_add_prefixes.Name = "TextEdit_add_prefixes"
        Me.TextEdit_add_prefixes.Size = New System.Drawing.Size(163, 20)
        Me.TextEdit_add_prefixes.TabIndex = 3
        '
        'page_suffixes
        '
        Me.page_suffixes.Controls.Add(Me.LabelControl12)
        Me.page_suffixes.Controls.Add(Me.ComboBoxEdit1)
        Me.page_suffixes.Controls.Add(Me.SimpleButton1)
        Me.page_suffixes.Controls.Add(Me.LabelControl17)
        Me.page_suffixes.Controls.Add(Me.LabelControl18)
        Me.page_suffixes.Controls.Add(Me.LabelControl19)
        Me.page_suffixes.Controls.Add(Me.LabelControl20)
        Me.page_suffixes.Controls.Add(Me.GridControl1)
        Me.page_suffixes.Controls.Add(Me.TableLayoutPanel4)
        Me.page_suffixes.Name = "page_suffixes"
        Me.page_suffixes.Size = New System.Drawing.Size(649, 570)
        Me.page_suffixes.Text = "Suffixes"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl12.Appearance.Options.UseForeColor = True
        Me.LabelControl12.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LabelControl12.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelControl12.ImageOptions.SvgImage = CType(resources.GetObject("LabelControl12.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.LabelControl12.Location = New System.Drawing.Point(340, 190)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(290, 36)
        Me.LabelControl12.TabIndex = 37
        Me.LabelControl12.Text = "Opération annulée : utilisation d'un caractère interdit"
        Me.LabelControl12.Visible = False
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(370, 232)
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[True]
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxEdit1.Properties.UseReadOnlyAppearance = False
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(163, 20)
        Me.ComboBoxEdit1.TabIndex = 36
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton1.Location = New System.Drawing.Point(579, 227)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(30, 30)
        Me.SimpleButton1.TabIndex = 35
        '
        'LabelControl17
        '
        Me.LabelControl17.Location = New System.Drawing.Point(36, 235)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(124, 13)
        Me.LabelControl17.TabIndex = 34
        Me.LabelControl17.Text = "Suppression d'un suffixe :"
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Location = New System.Drawing.Point(36, 30)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(155, 19)
        Me.LabelControl18.TabIndex = 33
        Me.LabelControl18.Text = "Options de suffixes"
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(36, 325)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(83, 13)
        Me.LabelControl19.TabIndex = 32
        Me.LabelControl19.Text = "Suffixes actuels :"
        '
        'LabelControl20
        '
        Me.LabelControl20.Location = New System.Drawing.Point(36, 145)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(92, 13)
        Me.LabelControl20.TabIndex = 31
        Me.LabelControl20.Text = "Ajout d'un suffixe :"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.BindingSource_Suffixes
        Me.GridControl1.Location = New System.Drawing.Point(370, 325)
        Me.GridControl1.MainView = Me.GridView4
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(239, 190)
        Me.GridControl1.TabIndex = 30
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView4})
        '
        'GridView4
        '
        Me.GridView4.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn4})
        Me.GridView4.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView4.GridControl = Me.GridControl1
        Me.GridView4.Name = "GridView4"
        Me.GridView4.OptionsBehavior.ReadOnly = True
        Me.GridView4.OptionsView.ShowColumnHeaders = False
        Me.GridView4.OptionsView.ShowGroupPanel = False
        Me.GridView4.OptionsView.ShowIndicator = False
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "GridColumn2"
        Me.GridColumn4.FieldName = "Texte"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 0
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.SimpleButton2, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextEdit1, 0, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(345, 128)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(285, 51)
        Me.TableLayoutPanel4.TabIndex = 29
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SimpleButton2.Enabled = False
        Me.SimpleButton2.ImageOptions.Image = CType(resources.GetObject("SimpleButton2.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton2.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton2.Location = New System.Drawing.Point(234, 10)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(30, 30)
        Me.SimpleButton2.TabIndex = 1
        '
        'TextEdit1
        '
        Me.TextEdit1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextEdit1.Location = New System.Drawing.Point(25, 15)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(163, 20)
        Me.TextEdit1.TabIndex = 3
        '
        'page_localisation
        '
        Me.page_localisation.Controls.Add(Me.lab_interdit_localisation)
        Me.page_localisation.Controls.Add(Me.combo_localisation)
        Me.page_localisation.Controls.Add(Me.btn_Remove_localisation)
        Me.page_localisation.Controls.Add(Me.LabelControl9)
        Me.page_localisation.Controls.Add(Me.LabelControl3)
        Me.page_localisation.Controls.Add(Me.LabelControl2)
        Me.page_localisation.Controls.Add(Me.LabelControl1)
        Me.page_localisation.Controls.Add(Me.grid_localisation)
        Me.page_localisation.Controls.Add(Me.TableLayoutPanel2)
        Me.page_localisation.Margin = New System.Windows.Forms.Padding(50)
        Me.page_localisation.Name = "page_localisation"
        Me.page_localisation.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.page_localisation.Size = New System.Drawing.Size(649, 570)
        Me.page_localisation.Text = "Localisation             "
        '
        'lab_interdit_localisation
        '
        Me.lab_interdit_localisation.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lab_interdit_localisation.Appearance.Options.UseForeColor = True
        Me.lab_interdit_localisation.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lab_interdit_localisation.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.lab_interdit_localisation.ImageOptions.SvgImage = CType(resources.GetObject("lab_interdit_localisation.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.lab_interdit_localisation.Location = New System.Drawing.Point(340, 185)
        Me.lab_interdit_localisation.Name = "lab_interdit_localisation"
        Me.lab_interdit_localisation.Size = New System.Drawing.Size(290, 36)
        Me.lab_interdit_localisation.TabIndex = 19
        Me.lab_interdit_localisation.Text = "Opération annulée : utilisation d'un caractère interdit"
        Me.lab_interdit_localisation.Visible = False
        '
        'combo_localisation
        '
        Me.combo_localisation.Location = New System.Drawing.Point(370, 232)
        Me.combo_localisation.Name = "combo_localisation"
        Me.combo_localisation.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[True]
        Me.combo_localisation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.combo_localisation.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.combo_localisation.Properties.UseReadOnlyAppearance = False
        Me.combo_localisation.Size = New System.Drawing.Size(163, 20)
        Me.combo_localisation.TabIndex = 18
        '
        'btn_Remove_localisation
        '
        Me.btn_Remove_localisation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Remove_localisation.ImageOptions.Image = CType(resources.GetObject("btn_Remove_localisation.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_Remove_localisation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_Remove_localisation.Location = New System.Drawing.Point(579, 227)
        Me.btn_Remove_localisation.Name = "btn_Remove_localisation"
        Me.btn_Remove_localisation.Size = New System.Drawing.Size(30, 30)
        Me.btn_Remove_localisation.TabIndex = 17
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(36, 235)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(109, 13)
        Me.LabelControl9.TabIndex = 16
        Me.LabelControl9.Text = "Suppression d'un mot :"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(36, 30)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(386, 19)
        Me.LabelControl3.TabIndex = 9
        Me.LabelControl3.Text = "Options de séparation description / localisation"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(36, 325)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(137, 13)
        Me.LabelControl2.TabIndex = 8
        Me.LabelControl2.Text = "Mots de localisation actuels :"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(36, 145)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(198, 13)
        Me.LabelControl1.TabIndex = 7
        Me.LabelControl1.Text = "Ajout d'un mot définissant la localisation :"
        '
        'grid_localisation
        '
        Me.grid_localisation.DataSource = Me.BindingSource_Localisation
        Me.grid_localisation.Location = New System.Drawing.Point(370, 325)
        Me.grid_localisation.MainView = Me.GridView1
        Me.grid_localisation.Name = "grid_localisation"
        Me.grid_localisation.Size = New System.Drawing.Size(239, 190)
        Me.grid_localisation.TabIndex = 6
        Me.grid_localisation.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn2})
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView1.GridControl = Me.grid_localisation
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsView.ShowColumnHeaders = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "GridColumn2"
        Me.GridColumn2.FieldName = "Texte"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btn_Add_localisation, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.text_add_localisation, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(345, 128)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(285, 51)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'btn_Add_localisation
        '
        Me.btn_Add_localisation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Add_localisation.Enabled = False
        Me.btn_Add_localisation.ImageOptions.Image = CType(resources.GetObject("btn_Add_localisation.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_Add_localisation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_Add_localisation.Location = New System.Drawing.Point(234, 10)
        Me.btn_Add_localisation.Name = "btn_Add_localisation"
        Me.btn_Add_localisation.Size = New System.Drawing.Size(30, 30)
        Me.btn_Add_localisation.TabIndex = 1
        '
        'text_add_localisation
        '
        Me.text_add_localisation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.text_add_localisation.Location = New System.Drawing.Point(25, 15)
        Me.text_add_localisation.Name = "text_add_localisation"
        Me.text_add_localisation.Size = New System.Drawing.Size(163, 20)
        Me.text_add_localisation.TabIndex = 3
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.btn_terminer, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_annuler, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 572)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(758, 107)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'btn_terminer
        '
        Me.btn_terminer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btn_terminer.Appearance.Options.UseFont = True
        Me.btn_terminer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_terminer.ImageOptions.Image = CType(resources.GetObject("btn_terminer.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_terminer.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btn_terminer.Location = New System.Drawing.Point(252, 0)
        Me.btn_terminer.Margin = New System.Windows.Forms.Padding(0, 0, 9, 0)
        Me.btn_terminer.Name = "btn_terminer"
        Me.btn_terminer.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btn_terminer.Size = New System.Drawing.Size(117, 107)
        Me.btn_terminer.TabIndex = 49
        Me.btn_terminer.Text = "Valider"
        '
        'btn_annuler
        '
        Me.btn_annuler.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btn_annuler.Appearance.Options.UseFont = True
        Me.btn_annuler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_annuler.ImageOptions.Image = CType(resources.GetObject("btn_annuler.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_annuler.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btn_annuler.Location = New System.Drawing.Point(378, 0)
        Me.btn_annuler.Margin = New System.Windows.Forms.Padding(0, 0, 9, 0)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btn_annuler.Size = New System.Drawing.Size(117, 107)
        Me.btn_annuler.TabIndex = 51
        Me.btn_annuler.Text = "Annuler"
        '
        'frm_Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 679)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximumSize = New System.Drawing.Size(760, 711)
        Me.MinimumSize = New System.Drawing.Size(760, 711)
        Me.Name = "frm_Options"
        Me.Text = "Options de l'import"
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.page_genralites.ResumeLayout(False)
        Me.page_genralites.PerformLayout()
        CType(Me.check_suffixes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.texte_chemin_sauvegarde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.check_supp_field.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.check_casse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.check_tableau.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.check_prefixes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.page_separateurs.ResumeLayout(False)
        Me.page_separateurs.PerformLayout()
        CType(Me.combo_sep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.champ_sep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_separator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource_Separateur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.page_prefixes.ResumeLayout(False)
        Me.page_prefixes.PerformLayout()
        CType(Me.combo_prefixes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid_prefixes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource_Prefixes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.TextEdit_add_prefixes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.page_suffixes.ResumeLayout(False)
        Me.page_suffixes.PerformLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource_Suffixes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.page_localisation.ResumeLayout(False)
        Me.page_localisation.PerformLayout()
        CType(Me.combo_localisation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_localisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource_Localisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.text_add_localisation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents page_localisation As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents page_separateurs As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents page_genralites As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btn_Add_localisation As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents text_add_localisation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grid_localisation As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BindingSource_Localisation As BindingSource
    Friend WithEvents BindingSource_Separateur As BindingSource
    Friend WithEvents grid_separator As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn_add_sep As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents champ_sep As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents check_prefixes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents check_casse As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents check_tableau As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents combo_localisation As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btn_Remove_localisation As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn_remove_sep As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn_terminer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_annuler As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lab_interdit_localisation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lab_interdit_sep As DevExpress.XtraEditors.LabelControl
    Friend WithEvents combo_sep As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Parcourir_chemin_sauvegarde As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents texte_chemin_sauvegarde As DevExpress.XtraEditors.TextEdit
    Friend WithEvents check_supp_field As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents page_prefixes As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents combo_prefixes As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SimpleButton_remove_prefixes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Grid_prefixes As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents SimpleButton_add_prefixes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextEdit_add_prefixes As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BindingSource_Prefixes As BindingSource
    Friend WithEvents lab_int_prefixes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents page_suffixes As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView4 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BindingSource_Suffixes As BindingSource
    Friend WithEvents check_suffixes As DevExpress.XtraEditors.CheckEdit
End Class
