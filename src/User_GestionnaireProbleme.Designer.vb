<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class User_GestionnaireProbleme
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(User_GestionnaireProbleme))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.relire = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.c_TitreAutresOption = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Txt_NbAvertissement = New DevExpress.XtraEditors.LabelControl()
        Me.Txt_NbErreurs = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Btn_Terminer = New DevExpress.XtraEditors.SimpleButton()
        Me.c_ProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_go_art_pre = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_go_art_cur = New DevExpress.XtraEditors.SimpleButton()
        Me.TextTitrePre = New DevExpress.XtraEditors.LabelControl()
        Me.Txt_Localisation = New DevExpress.XtraEditors.LabelControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Btn_texte_art_des = New DevExpress.XtraEditors.LabelControl()
        Me.Btn_probleme_prov_pre = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn_ancrer = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn_Ignorer = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn_texte_art_pre_des = New DevExpress.XtraEditors.LabelControl()
        Me.Btn_texte_art_correct = New DevExpress.XtraEditors.LabelControl()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Btn_suivant = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn_precedent = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.XtraScrollableControl1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.c_ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.AlwaysScrollActiveControlIntoView = False
        Me.XtraScrollableControl1.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.XtraScrollableControl1.Controls.Add(Me.relire)
        Me.XtraScrollableControl1.Controls.Add(Me.TableLayoutPanel2)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl3)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl1)
        Me.XtraScrollableControl1.Controls.Add(Me.TableLayoutPanel6)
        Me.XtraScrollableControl1.Controls.Add(Me.PanelControl1)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl4)
        Me.XtraScrollableControl1.Controls.Add(Me.TableLayoutPanel3)
        Me.XtraScrollableControl1.Controls.Add(Me.TableLayoutPanel1)
        Me.XtraScrollableControl1.Controls.Add(Me.TableLayoutPanel5)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(460, 650)
        Me.XtraScrollableControl1.TabIndex = 0
        '
        'relire
        '
        Me.relire.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.relire.Appearance.Options.UseFont = True
        Me.relire.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.relire.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.relire.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.relire.AppearanceHovered.Options.UseBackColor = True
        Me.relire.AppearanceHovered.Options.UseBorderColor = True
        Me.relire.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.relire.Enabled = False
        Me.relire.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.relire.ImageOptions.SvgImage = CType(resources.GetObject("relire.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.relire.Location = New System.Drawing.Point(198, 76)
        Me.relire.Name = "relire"
        Me.relire.Size = New System.Drawing.Size(61, 58)
        Me.relire.TabIndex = 120
        Me.relire.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.c_TitreAutresOption, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 279)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(460, 37)
        Me.TableLayoutPanel2.TabIndex = 119
        '
        'c_TitreAutresOption
        '
        Me.c_TitreAutresOption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.c_TitreAutresOption.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.c_TitreAutresOption.Appearance.ForeColor = System.Drawing.Color.SteelBlue
        Me.c_TitreAutresOption.Appearance.Options.UseFont = True
        Me.c_TitreAutresOption.Appearance.Options.UseForeColor = True
        Me.c_TitreAutresOption.Location = New System.Drawing.Point(198, 10)
        Me.c_TitreAutresOption.Name = "c_TitreAutresOption"
        Me.c_TitreAutresOption.Size = New System.Drawing.Size(63, 16)
        Me.c_TitreAutresOption.TabIndex = 121
        Me.c_TitreAutresOption.Text = "Suggestion"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.SteelBlue
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(49, 54)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(122, 16)
        Me.LabelControl3.TabIndex = 118
        Me.LabelControl3.Text = "Ambiguïtés détectées"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Underline)
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.SteelBlue
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(31, 13)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(33, 23)
        Me.LabelControl1.TabIndex = 116
        Me.LabelControl1.Text = "Etat"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Txt_NbAvertissement, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Txt_NbErreurs, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(49, 76)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(145, 58)
        Me.TableLayoutPanel6.TabIndex = 115
        '
        'Txt_NbAvertissement
        '
        Me.Txt_NbAvertissement.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txt_NbAvertissement.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Txt_NbAvertissement.Appearance.Options.UseFont = True
        Me.Txt_NbAvertissement.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.Txt_NbAvertissement.ImageOptions.Image = CType(resources.GetObject("Txt_NbAvertissement.ImageOptions.Image"), System.Drawing.Image)
        Me.Txt_NbAvertissement.Location = New System.Drawing.Point(3, 32)
        Me.Txt_NbAvertissement.Name = "Txt_NbAvertissement"
        Me.Txt_NbAvertissement.Size = New System.Drawing.Size(114, 20)
        ToolTipTitleItem1.Text = "Nombre d'avertissements"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Les avertissments permettent d'ajuster la hiérarchie même si en absence de correc" &
    "tion les informations seront correctements placées"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.Txt_NbAvertissement.SuperTip = SuperToolTip1
        Me.Txt_NbAvertissement.TabIndex = 105
        Me.Txt_NbAvertissement.Text = "NbAvertissement"
        Me.Txt_NbAvertissement.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        '
        'Txt_NbErreurs
        '
        Me.Txt_NbErreurs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txt_NbErreurs.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Txt_NbErreurs.Appearance.Options.UseFont = True
        Me.Txt_NbErreurs.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.Txt_NbErreurs.ImageOptions.Image = CType(resources.GetObject("Txt_NbErreurs.ImageOptions.Image"), System.Drawing.Image)
        Me.Txt_NbErreurs.Location = New System.Drawing.Point(3, 3)
        Me.Txt_NbErreurs.Name = "Txt_NbErreurs"
        Me.Txt_NbErreurs.Size = New System.Drawing.Size(74, 20)
        ToolTipTitleItem2.Text = "Nombre d'erreurs"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Les erreurs empêchent la formation cohérente et exacte de la hiérarchie" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.Txt_NbErreurs.SuperTip = SuperToolTip2
        Me.Txt_NbErreurs.TabIndex = 104
        Me.Txt_NbErreurs.Text = "NbErreurs"
        Me.Txt_NbErreurs.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TableLayoutPanel4)
        Me.PanelControl1.Controls.Add(Me.c_ProgressBar)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 552)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(460, 98)
        Me.PanelControl1.TabIndex = 113
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Btn_Terminer, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(456, 66)
        Me.TableLayoutPanel4.TabIndex = 83
        '
        'Btn_Terminer
        '
        Me.Btn_Terminer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Btn_Terminer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Btn_Terminer.Appearance.Options.UseFont = True
        Me.Btn_Terminer.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.Btn_Terminer.Location = New System.Drawing.Point(128, 4)
        Me.Btn_Terminer.Margin = New System.Windows.Forms.Padding(9, 0, 0, 0)
        Me.Btn_Terminer.Name = "Btn_Terminer"
        Me.Btn_Terminer.Size = New System.Drawing.Size(208, 57)
        Me.Btn_Terminer.TabIndex = 49
        Me.Btn_Terminer.Text = "Terminer"
        '
        'c_ProgressBar
        '
        Me.c_ProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.c_ProgressBar.Location = New System.Drawing.Point(2, 68)
        Me.c_ProgressBar.Name = "c_ProgressBar"
        Me.c_ProgressBar.Size = New System.Drawing.Size(456, 28)
        Me.c_ProgressBar.TabIndex = 82
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Underline)
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.SteelBlue
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseForeColor = True
        Me.LabelControl4.Location = New System.Drawing.Point(31, 159)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(84, 23)
        Me.LabelControl4.TabIndex = 111
        Me.LabelControl4.Text = "Ambiguïté"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btn_go_art_pre, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.btn_go_art_cur, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextTitrePre, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Txt_Localisation, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 188)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(460, 85)
        Me.TableLayoutPanel3.TabIndex = 108
        '
        'btn_go_art_pre
        '
        Me.btn_go_art_pre.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_go_art_pre.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btn_go_art_pre.Appearance.Options.UseFont = True
        Me.btn_go_art_pre.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.btn_go_art_pre.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.btn_go_art_pre.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.btn_go_art_pre.AppearanceHovered.Options.UseBackColor = True
        Me.btn_go_art_pre.AppearanceHovered.Options.UseBorderColor = True
        Me.btn_go_art_pre.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btn_go_art_pre.ImageOptions.Image = CType(resources.GetObject("btn_go_art_pre.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_go_art_pre.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btn_go_art_pre.Location = New System.Drawing.Point(417, 45)
        Me.btn_go_art_pre.Name = "btn_go_art_pre"
        Me.btn_go_art_pre.Size = New System.Drawing.Size(40, 37)
        Me.btn_go_art_pre.TabIndex = 121
        '
        'btn_go_art_cur
        '
        Me.btn_go_art_cur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_go_art_cur.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btn_go_art_cur.Appearance.Options.UseFont = True
        Me.btn_go_art_cur.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.btn_go_art_cur.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.btn_go_art_cur.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.btn_go_art_cur.AppearanceHovered.Options.UseBackColor = True
        Me.btn_go_art_cur.AppearanceHovered.Options.UseBorderColor = True
        Me.btn_go_art_cur.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btn_go_art_cur.ImageOptions.Image = CType(resources.GetObject("btn_go_art_cur.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_go_art_cur.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btn_go_art_cur.Location = New System.Drawing.Point(417, 3)
        Me.btn_go_art_cur.Name = "btn_go_art_cur"
        Me.btn_go_art_cur.Size = New System.Drawing.Size(40, 36)
        Me.btn_go_art_cur.TabIndex = 120
        '
        'TextTitrePre
        '
        Me.TextTitrePre.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.TextTitrePre.Appearance.Options.UseFont = True
        Me.TextTitrePre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextTitrePre.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.TextTitrePre.ImageOptions.Image = CType(resources.GetObject("TextTitrePre.ImageOptions.Image"), System.Drawing.Image)
        Me.TextTitrePre.Location = New System.Drawing.Point(49, 45)
        Me.TextTitrePre.Name = "TextTitrePre"
        Me.TextTitrePre.Size = New System.Drawing.Size(362, 37)
        Me.TextTitrePre.TabIndex = 116
        Me.TextTitrePre.Text = "Texte Titre Pré"
        '
        'Txt_Localisation
        '
        Me.Txt_Localisation.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Txt_Localisation.Appearance.Options.UseFont = True
        Me.Txt_Localisation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Txt_Localisation.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.Txt_Localisation.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Txt_Localisation.ImageOptions.Image = CType(resources.GetObject("Txt_Localisation.ImageOptions.Image"), System.Drawing.Image)
        Me.Txt_Localisation.Location = New System.Drawing.Point(49, 3)
        Me.Txt_Localisation.Name = "Txt_Localisation"
        Me.Txt_Localisation.Size = New System.Drawing.Size(362, 36)
        Me.Txt_Localisation.TabIndex = 78
        Me.Txt_Localisation.Text = "Localisation"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_texte_art_des, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_probleme_prov_pre, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_ancrer, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_Ignorer, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_texte_art_pre_des, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_texte_art_correct, 2, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 322)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.77778!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.555555!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.77778!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.555555!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.77778!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.555555!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(460, 188)
        Me.TableLayoutPanel1.TabIndex = 103
        '
        'Btn_texte_art_des
        '
        Me.Btn_texte_art_des.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Btn_texte_art_des.ImageOptions.Image = CType(resources.GetObject("Btn_texte_art_des.ImageOptions.Image"), System.Drawing.Image)
        Me.Btn_texte_art_des.Location = New System.Drawing.Point(417, 3)
        Me.Btn_texte_art_des.Name = "Btn_texte_art_des"
        Me.Btn_texte_art_des.Size = New System.Drawing.Size(40, 46)
        ToolTipTitleItem3.Text = "Descriptif / Localisation"
        ToolTipItem3.Text = "Permet de changer la portion de texte en descriptif / localisation "
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.Btn_texte_art_des.SuperTip = SuperToolTip3
        Me.Btn_texte_art_des.TabIndex = 122
        '
        'Btn_probleme_prov_pre
        '
        Me.Btn_probleme_prov_pre.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Btn_probleme_prov_pre.Appearance.Options.UseFont = True
        Me.Btn_probleme_prov_pre.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.Btn_probleme_prov_pre.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.Btn_probleme_prov_pre.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.Btn_probleme_prov_pre.AppearanceHovered.Options.UseBackColor = True
        Me.Btn_probleme_prov_pre.AppearanceHovered.Options.UseBorderColor = True
        Me.Btn_probleme_prov_pre.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.Btn_probleme_prov_pre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Btn_probleme_prov_pre.Location = New System.Drawing.Point(49, 65)
        Me.Btn_probleme_prov_pre.Name = "Btn_probleme_prov_pre"
        Me.Btn_probleme_prov_pre.Size = New System.Drawing.Size(362, 46)
        Me.Btn_probleme_prov_pre.TabIndex = 119
        Me.Btn_probleme_prov_pre.Text = "Article précédent est descriptif / localisation"
        '
        'Btn_ancrer
        '
        Me.Btn_ancrer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Btn_ancrer.Appearance.Options.UseFont = True
        Me.Btn_ancrer.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.Btn_ancrer.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.Btn_ancrer.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.Btn_ancrer.AppearanceHovered.Options.UseBackColor = True
        Me.Btn_ancrer.AppearanceHovered.Options.UseBorderColor = True
        Me.Btn_ancrer.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.Btn_ancrer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Btn_ancrer.Location = New System.Drawing.Point(49, 127)
        Me.Btn_ancrer.Name = "Btn_ancrer"
        Me.Btn_ancrer.Size = New System.Drawing.Size(362, 46)
        Me.Btn_ancrer.TabIndex = 120
        Me.Btn_ancrer.Text = "Article est correct"
        '
        'Btn_Ignorer
        '
        Me.Btn_Ignorer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Btn_Ignorer.Appearance.Options.UseFont = True
        Me.Btn_Ignorer.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.Btn_Ignorer.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.Btn_Ignorer.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.Btn_Ignorer.AppearanceHovered.Options.UseBackColor = True
        Me.Btn_Ignorer.AppearanceHovered.Options.UseBorderColor = True
        Me.Btn_Ignorer.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.Btn_Ignorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Btn_Ignorer.Location = New System.Drawing.Point(49, 3)
        Me.Btn_Ignorer.Name = "Btn_Ignorer"
        Me.Btn_Ignorer.Size = New System.Drawing.Size(362, 46)
        Me.Btn_Ignorer.TabIndex = 31
        Me.Btn_Ignorer.Text = "Descriptif / Localisation"
        '
        'Btn_texte_art_pre_des
        '
        Me.Btn_texte_art_pre_des.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Btn_texte_art_pre_des.ImageOptions.Image = CType(resources.GetObject("Btn_texte_art_pre_des.ImageOptions.Image"), System.Drawing.Image)
        Me.Btn_texte_art_pre_des.Location = New System.Drawing.Point(417, 65)
        Me.Btn_texte_art_pre_des.Name = "Btn_texte_art_pre_des"
        Me.Btn_texte_art_pre_des.Size = New System.Drawing.Size(40, 46)
        ToolTipTitleItem4.Text = "Article précédent est descriptif / localisation"
        ToolTipItem4.Text = "Change l'article précédent en descriptif / localisation." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "À utiliser dès que " &
    "l'article précédent est incohérent"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.Btn_texte_art_pre_des.SuperTip = SuperToolTip4
        Me.Btn_texte_art_pre_des.TabIndex = 123
        '
        'Btn_texte_art_correct
        '
        Me.Btn_texte_art_correct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Btn_texte_art_correct.ImageOptions.Image = CType(resources.GetObject("Btn_texte_art_correct.ImageOptions.Image"), System.Drawing.Image)
        Me.Btn_texte_art_correct.Location = New System.Drawing.Point(417, 127)
        Me.Btn_texte_art_correct.Name = "Btn_texte_art_correct"
        Me.Btn_texte_art_correct.Size = New System.Drawing.Size(40, 46)
        ToolTipTitleItem5.Text = "Article est correct"
        ToolTipItem5.Text = "Valide la portion de texte en la considérant comme un article"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.Btn_texte_art_correct.SuperTip = SuperToolTip5
        Me.Btn_texte_art_correct.TabIndex = 126
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Btn_suivant, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Btn_precedent, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(325, 76)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(134, 58)
        Me.TableLayoutPanel5.TabIndex = 102
        '
        'Btn_suivant
        '
        Me.Btn_suivant.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_suivant.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Btn_suivant.Appearance.Options.UseFont = True
        Me.Btn_suivant.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.Btn_suivant.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.Btn_suivant.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.Btn_suivant.AppearanceHovered.Options.UseBackColor = True
        Me.Btn_suivant.AppearanceHovered.Options.UseBorderColor = True
        Me.Btn_suivant.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Btn_suivant.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.Btn_suivant.ImageOptions.SvgImage = CType(resources.GetObject("Btn_suivant.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.Btn_suivant.Location = New System.Drawing.Point(70, 3)
        Me.Btn_suivant.Name = "Btn_suivant"
        Me.Btn_suivant.Size = New System.Drawing.Size(61, 52)
        Me.Btn_suivant.TabIndex = 102
        '
        'Btn_precedent
        '
        Me.Btn_precedent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_precedent.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Btn_precedent.Appearance.Options.UseFont = True
        Me.Btn_precedent.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.Btn_precedent.AppearanceHovered.BackColor2 = System.Drawing.Color.Silver
        Me.Btn_precedent.AppearanceHovered.BorderColor = System.Drawing.Color.Transparent
        Me.Btn_precedent.AppearanceHovered.Options.UseBackColor = True
        Me.Btn_precedent.AppearanceHovered.Options.UseBorderColor = True
        Me.Btn_precedent.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Btn_precedent.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.Btn_precedent.ImageOptions.SvgImage = CType(resources.GetObject("Btn_precedent.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.Btn_precedent.Location = New System.Drawing.Point(3, 3)
        Me.Btn_precedent.Name = "Btn_precedent"
        Me.Btn_precedent.Size = New System.Drawing.Size(61, 52)
        Me.Btn_precedent.TabIndex = 101
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "printsortdesc_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(1, "index_16x16.png")
        '
        'User_GestionnaireProbleme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.XtraScrollableControl1)
        Me.Name = "User_GestionnaireProbleme"
        Me.Size = New System.Drawing.Size(460, 650)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.c_ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Txt_Localisation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Btn_Ignorer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Btn_suivant As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn_precedent As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Btn_Terminer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents c_ProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Txt_NbAvertissement As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Txt_NbErreurs As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextTitrePre As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn_probleme_prov_pre As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn_ancrer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn_texte_art_correct As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents c_TitreAutresOption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn_texte_art_des As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn_texte_art_pre_des As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn_go_art_pre As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_go_art_cur As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents relire As DevExpress.XtraEditors.SimpleButton
End Class
