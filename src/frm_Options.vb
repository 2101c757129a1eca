''' <summary>
''' Options dialog that lets the user edit four lists of strings (localisations, separators,
''' prefixes, suffixes), several on/off switches and a backup folder. Each list lives in a binding
''' source shown in a grid, and a combo box mirrors it position for position so that removal can use
''' the combo's selected index. The caller fills the binding sources, calls Charger_Combo_Box, and
''' shows the form. On OK the entries are copied into private return lists, which the Get methods
''' turn into plain strings once the dialog has closed.
''' </summary>
Public Class frm_Options
    ''' <summary>
    ''' Return lists stay empty until the finish button copies the binding-source entries into them,
    ''' so on Cancel the list getters return empty lists.
    ''' </summary>
    Private ListRetourLocalisation As List(Of Class_StringWrapper)
    Private ListRetourSeparateurs As List(Of Class_StringWrapper)
    Private ListRetourPrefixes As List(Of Class_StringWrapper)
    Private ListRetourSuffixes As List(Of Class_StringWrapper)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The lists are created here so that the getters return empty lists, not Nothing, if they
        ' are called before the finish button has run.
        ListRetourLocalisation = New List(Of Class_StringWrapper)
        ListRetourSeparateurs = New List(Of Class_StringWrapper)
        ListRetourPrefixes = New List(Of Class_StringWrapper)
        ListRetourSuffixes = New List(Of Class_StringWrapper)
    End Sub


    Private Sub Frm_Options_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' TopMost is set again on every activation, so the dialog stays above other windows each
        ' time it regains focus.
        Me.TopMost = True
    End Sub

    ''' <summary>
    ''' Projects each stored wrapper to its Texte value. It returns a new list on each call, so the
    ''' caller can change it without touching the form's state.
    ''' </summary>
    Public Function GetListLocalisation() As List(Of String)
        Dim ListLoc As List(Of String) = New List(Of String)
        For Each classstringtemp As Class_StringWrapper In ListRetourLocalisation
            ListLoc.Add(classstringtemp.Texte)
        Next
        Return ListLoc
    End Function

    Public Function GetListSeparateurs() As List(Of String)
        Dim ListSep As List(Of String) = New List(Of String)
        For Each classstringtemp As Class_StringWrapper In ListRetourSeparateurs
            ListSep.Add(classstringtemp.Texte)
        Next
        Return ListSep
    End Function
    Public Function GetListPrefixes() As List(Of String)
        Dim ListPre As List(Of String) = New List(Of String)
        For Each classstringtemp As Class_StringWrapper In ListRetourPrefixes
            ListPre.Add(classstringtemp.Texte)
        Next
        Return ListPre
    End Function
    Public Function GetListSuffixes() As List(Of String)
        Dim ListSuf As List(Of String) = New List(Of String)
        For Each classstringtemp As Class_StringWrapper In ListRetourSuffixes
            ListSuf.Add(classstringtemp.Texte)
        Next
        Return ListSuf
    End Function
    Public Function GetUsePrefixes() As Boolean
        ' These read the editors' current values, so they reflect what the user left on the form
        ' and not a copy taken when the dialog was closed.
        Return check_prefixes.EditValue
    End Function
    Public Function GetCasse() As Boolean
        Return check_casse.EditValue
    End Function
    Public Function GetSuffixes() As Boolean
        Return check_suffixes.EditValue
    End Function
    Public Function GetUseTab() As Boolean
        Return check_tableau.EditValue
    End Function
    Public Function GetSuppField() As Boolean
        Return check_supp_field.EditValue
    End Function
    Public Function GetChemin() As String
        Return texte_chemin_sauvegarde.EditValue
    End Function

    ''' <summary>
    ''' Items are appended in binding-source order and the combo is not cleared first. Combo item N
    ''' therefore matches list entry N, which the Remove handlers rely on. A second call would add
    ''' every entry again.
    ''' </summary>
    Public Sub Charger_Combo_Box()
        For Each stringstemp As Class_StringWrapper In BindingSource_Localisation
            combo_localisation.Properties.Items.Add(stringstemp.Texte)
        Next
        For Each stringstemp As Class_StringWrapper In BindingSource_Separateur
            combo_sep.Properties.Items.Add(stringstemp.Texte)
        Next
        For Each stringstemp As Class_StringWrapper In BindingSource_Prefixes
            combo_prefixes.Properties.Items.Add(stringstemp.Texte)
        Next
        For Each stringstemp As Class_StringWrapper In BindingSource_Suffixes
            ComboBoxEdit1.Properties.Items.Add(stringstemp.Texte)
        Next
    End Sub

    Private Sub Btn_Remove_Click(sender As Object, e As EventArgs) Handles btn_Remove_localisation.Click
        ' SelectedIndex is -1 when nothing is chosen, so that case is skipped. Otherwise the same
        ' index is removed from the binding source and then from the combo, which keeps the two
        ' aligned.
        If BindingSource_Localisation.List.Count >= combo_localisation.SelectedIndex AndAlso combo_localisation.SelectedIndex <> -1 Then
            BindingSource_Localisation.List.RemoveAt(combo_localisation.SelectedIndex)
            combo_localisation.Properties.Items.RemoveAt(combo_localisation.SelectedIndex)
            combo_localisation.Text = ""
            ' The grid is refreshed after the list has changed so that it no longer shows the
            ' removed row.
            GridView1.RefreshData()
        End If

    End Sub

    Private Sub Btn_Add_Click(sender As Object, e As EventArgs) Handles btn_Add_localisation.Click
        ' The list receives the text as typed, while the combo receives the trimmed text.
        If text_add_localisation.Text.Length > 0 Then
            BindingSource_Localisation.List.Add(New Class_StringWrapper(text_add_localisation.Text))
            GridView1.RefreshData()
            combo_localisation.Properties.Items.Add(text_add_localisation.Text.Trim)
            text_add_localisation.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The add button is enabled only while the box holds at least one character. For example,
    ''' clearing "Lyon" back to "" disables it.
    ''' </summary>
    Private Sub Text_add_EditValueChanged(sender As Object, e As EventArgs) Handles text_add_localisation.EditValueChanged
        If text_add_localisation.Text.Length > 0 Then
            btn_Add_localisation.Enabled = True
        Else
            btn_Add_localisation.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Runs before the value is committed. Setting e.Cancel keeps the previous text, and the
    ''' warning label stays visible until a later accepted edit hides it.
    ''' </summary>
    Private Sub Text_add_localisation_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles text_add_localisation.EditValueChanging
        If e.NewValue.ToString.Length > 0 Then
            ' Only the final character is tested against A–Z/a–z. Typing "Lyon2" is refused
            ' because "2" is not a letter, while a pasted "a1b" passes because it ends in "b".
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.NewValue.ToString.Substring(e.NewValue.ToString.Length - 1, 1), "[A-Za-z]") Then
                lab_interdit_localisation.Visible = True
                e.Cancel = True
                Return
            End If
            If lab_interdit_localisation.Visible Then
                lab_interdit_localisation.Visible = False
            End If
        Else
            ' An empty value is always accepted and hides the warning, so the user can clear the
            ' field.
            If lab_interdit_localisation.Visible Then
                lab_interdit_localisation.Visible = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Separators are stored and shown exactly as typed, with no trimming, so that a space is kept
    ''' as a separator.
    ''' </summary>
    Private Sub Btn_add_sep_Click(sender As Object, e As EventArgs) Handles btn_add_sep.Click
        If champ_sep.Text.Length > 0 Then
            BindingSource_Separateur.List.Add(New Class_StringWrapper(champ_sep.Text))
            GridView2.RefreshData()
            combo_sep.Properties.Items.Add(champ_sep.Text)
            champ_sep.Text = ""
        End If
    End Sub

    Private Sub Btn_remove_sep_Click(sender As Object, e As EventArgs) Handles btn_remove_sep.Click
        If BindingSource_Separateur.List.Count >= combo_sep.SelectedIndex AndAlso combo_sep.SelectedIndex <> -1 Then
            BindingSource_Separateur.List.RemoveAt(combo_sep.SelectedIndex)
            combo_sep.Properties.Items.RemoveAt(combo_sep.SelectedIndex)
            combo_sep.Text = ""
            GridView2.RefreshData()
        End If
    End Sub

    Private Sub Champ_sep_EditValueChanged(sender As Object, e As EventArgs) Handles champ_sep.EditValueChanged
        If champ_sep.Text.Length > 0 Then
            btn_add_sep.Enabled = True
        Else
            btn_add_sep.Enabled = False
        End If
    End Sub
    Private Sub Champ_sep_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles champ_sep.EditValueChanging
        If e.NewValue.ToString.Length > 0 Then
            ' Separators are checked on their first character instead. "-" or ";" is accepted, and
            ' "a-" or "1" is refused because it starts with a letter or digit.
            If System.Text.RegularExpressions.Regex.IsMatch(e.NewValue.ToString.Substring(0, 1), "[A-Za-z0-9]") Then
                lab_interdit_sep.Visible = True
                e.Cancel = True
                Return
            Else
                If lab_interdit_sep.Visible Then
                    lab_interdit_sep.Visible = False
                End If
            End If
        Else
            If lab_interdit_sep.Visible Then
                lab_interdit_sep.Visible = False
            End If
        End If
    End Sub


    Private Sub SimpleButton_add_prefixes_Click(sender As Object, e As EventArgs) Handles SimpleButton_add_prefixes.Click
        If TextEdit_add_prefixes.Text.Length > 0 Then
            ' Prefixes are trimmed before they go into the list, but the combo receives the raw
            ' text.
            BindingSource_Prefixes.List.Add(New Class_StringWrapper(TextEdit_add_prefixes.Text.Trim))
            GridView3.RefreshData()
            combo_prefixes.Properties.Items.Add(TextEdit_add_prefixes.Text)
            TextEdit_add_prefixes.Text = ""
        End If
    End Sub

    Private Sub SimpleButton_remove_prefixes_Click(sender As Object, e As EventArgs) Handles SimpleButton_remove_prefixes.Click
        If BindingSource_Prefixes.List.Count >= combo_prefixes.SelectedIndex AndAlso combo_prefixes.SelectedIndex <> -1 Then
            BindingSource_Prefixes.List.RemoveAt(combo_prefixes.SelectedIndex)
            combo_prefixes.Properties.Items.RemoveAt(combo_prefixes.SelectedIndex)
            combo_prefixes.Text = ""
            GridView3.RefreshData()
        End If
    End Sub

    Private Sub TextEdit_add_prefixes_EditValueChanged(sender As Object, e As EventArgs) Handles TextEdit_add_prefixes.EditValueChanged
        If TextEdit_add_prefixes.Text.Length > 0 Then
            SimpleButton_add_prefixes.Enabled = True
        Else
            SimpleButton_add_prefixes.Enabled = False
        End If
    End Sub
    Private Sub TextEdit_add_prefixes_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles TextEdit_add_prefixes.EditValueChanging
        If e.NewValue.ToString.Length > 0 Then
            ' A prefix is refused when its newest last character is "/". For example, "img/" is
            ' cancelled, while "img_" is kept.
            If e.NewValue.ToString.Substring(e.NewValue.ToString.Length - 1, 1) = "/" Then
                lab_int_prefixes.Visible = True
                e.Cancel = True
                Return
            Else
                If lab_int_prefixes.Visible Then
                    lab_int_prefixes.Visible = False
                End If
            End If
        Else
            If lab_int_prefixes.Visible Then
                lab_int_prefixes.Visible = False
            End If
        End If
    End Sub

    Private Sub Btn_terminer_Click(sender As Object, e As EventArgs) Handles btn_terminer.Click
        ' The binding-source entries are copied by reference into the return lists. Each click
        ' appends, so the lists only hold one copy because the form is disposed straight
        ' afterwards.
        For Each classstring As Class_StringWrapper In BindingSource_Localisation.List
            ListRetourLocalisation.Add(classstring)
        Next
        For Each classstring As Class_StringWrapper In BindingSource_Separateur.List
            ListRetourSeparateurs.Add(classstring)
        Next
        For Each classstring As Class_StringWrapper In BindingSource_Prefixes.List
            ListRetourPrefixes.Add(classstring)
        Next
        For Each classstring As Class_StringWrapper In BindingSource_Suffixes.List
            ListRetourSuffixes.Add(classstring)
        Next
        ' DialogResult is set before Dispose so that a caller using ShowDialog sees OK. The return
        ' lists remain readable because they are fields of the form object, not controls.
        Me.DialogResult = DialogResult.OK
        Me.Dispose()
    End Sub

    Private Sub Btn_annuler_Click(sender As Object, e As EventArgs) Handles btn_annuler.Click
        ' Cancel leaves the return lists untouched, so they stay empty.
        Me.DialogResult = DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub Parcourir_chemin_sauvegarde_Click(sender As Object, e As EventArgs) Handles Parcourir_chemin_sauvegarde.Click

        Dim Dialog_folder As New FolderBrowserDialog
        ' Browsing starts at the desktop and lets the user create a folder. The path box changes
        ' only when the user confirms with OK, so cancelling keeps the earlier path.
        Dialog_folder.RootFolder = Environment.SpecialFolder.Desktop
        Dialog_folder.Description = "Sélectionnez un dossier de sauvegarde"
        Dialog_folder.ShowNewFolderButton = True
        If Dialog_folder.ShowDialog() = DialogResult.OK Then
            texte_chemin_sauvegarde.Text = Dialog_folder.SelectedPath
        End If
        ' The dialog is disposed explicitly because it was created locally with New and is not
        ' owned by the form.
        Dialog_folder.Dispose()

    End Sub

    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        If TextEdit1.Text.Length > 0 Then
            ' Suffixes follow the prefix pattern: the trimmed text goes into the list and the raw
            ' text into ComboBoxEdit1, at the same position.
            BindingSource_Suffixes.List.Add(New Class_StringWrapper(TextEdit1.Text.Trim))
            GridView4.RefreshData()
            ComboBoxEdit1.Properties.Items.Add(TextEdit1.Text)
            TextEdit1.Text = ""
        End If
    End Sub

    Private Sub SimpleButton1_remove_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        ' The same -1 guard and paired RemoveAt are used here, so that the suffix list and
        ' ComboBoxEdit1 stay index-aligned.
        If BindingSource_Suffixes.List.Count >= ComboBoxEdit1.SelectedIndex AndAlso ComboBoxEdit1.SelectedIndex <> -1 Then
            BindingSource_Suffixes.List.RemoveAt(ComboBoxEdit1.SelectedIndex)
            ComboBoxEdit1.Properties.Items.RemoveAt(ComboBoxEdit1.SelectedIndex)
            ComboBoxEdit1.Text = ""
            GridView4.RefreshData()
        End If
    End Sub

    Private Sub TextEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles TextEdit1.EditValueChanged
        If TextEdit1.Text.Length > 0 Then
            SimpleButton2.Enabled = True
        Else
            SimpleButton2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' This uses the same trailing "/" rule as prefixes, with LabelControl12 as the warning. An
    ''' empty value always clears the label.
    ''' </summary>
    Private Sub TextEdit1_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles TextEdit1.EditValueChanging
        If e.NewValue.ToString.Length > 0 Then
            If e.NewValue.ToString.Substring(e.NewValue.ToString.Length - 1, 1) = "/" Then
                LabelControl12.Visible = True
                e.Cancel = True
                Return
            Else
                If LabelControl12.Visible Then
                    LabelControl12.Visible = False
                End If
            End If
        Else
            If LabelControl12.Visible Then
                LabelControl12.Visible = False
            End If
        End If
    End Sub

End Class
