''' <summary>
''' Progress window shown while the document is converted, previewed and analysed. Callers set
''' c_text and add fractions of 100 to c_ProgressBarControl1.EditValue.
''' </summary>
Public Class frm_Chargement

End Class
