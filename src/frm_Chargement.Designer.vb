<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Chargement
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
        Me.c_text = New DevExpress.XtraEditors.LabelControl()
        Me.c_ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        CType(Me.c_ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'c_text
        '
        Me.c_text.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.c_text.Appearance.Options.UseFont = True
        Me.c_text.Location = New System.Drawing.Point(20, 20)
        Me.c_text.Name = "c_text"
        Me.c_text.Size = New System.Drawing.Size(420, 20)
        Me.c_text.TabIndex = 0
        Me.c_text.Text = "Chargement en cours"
        '
        'c_ProgressBarControl1
        '
        Me.c_ProgressBarControl1.Location = New System.Drawing.Point(20, 55)
        Me.c_ProgressBarControl1.Name = "c_ProgressBarControl1"
        Me.c_ProgressBarControl1.Size = New System.Drawing.Size(420, 24)
        Me.c_ProgressBarControl1.TabIndex = 1
        '
        'frm_Chargement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 100)
        Me.ControlBox = False
        Me.Controls.Add(Me.c_ProgressBarControl1)
        Me.Controls.Add(Me.c_text)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.Name = "frm_Chargement"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Chargement"
        Me.TopMost = True
        CType(Me.c_ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents c_text As DevExpress.XtraEditors.LabelControl
    Friend WithEvents c_ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
End Class
