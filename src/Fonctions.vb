Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Module Fonctions

    ''' <summary>
    ''' Message box onscreen standard pour afficher une erreure (Propriétés  : String(Message d'erreur), String(Nom fenêtre), String(titre de la fenêtre), messagebox buttons(Par default ok), Messagebox.Icon(Erreur))
    ''' </summary>
    ''' <param name="str_Message"></param>
    ''' <param name="str_Fenetre"></param>
    ''' <param name="str_Titre"></param>
    ''' <param name="Type_Icone"></param>
    Public Sub MessageErreur(ByVal str_Message As String, ByVal str_Fenetre As String, ByVal str_Titre As String, Optional Type_Icone As MessageBoxIcon = MessageBoxIcon.Error, Optional FrmtopMost As Form = Nothing)
        If FrmtopMost IsNot Nothing Then
            XtraMessageBox.Show(FrmtopMost, "Un problème a été rencontré, en voici un descriptif : " & vbNewLine & vbNewLine & str_Message, str_Fenetre & " [" & str_Titre & "]", MessageBoxButtons.OK, Type_Icone)
        Else
            ' Without an owner, a TopMost form that is never shown owns the box so it appears
            ' above other windows. Show is modal, so the form is disposed only after the box
            ' closes.
            Using T As Form = New Form
                T.TopMost = True
                XtraMessageBox.Show(T, "Un problème a été rencontré, en voici un descriptif : " & vbNewLine & vbNewLine & str_Message, str_Fenetre & " [" & str_Titre & "]", MessageBoxButtons.OK, Type_Icone)
            End Using
        End If
    End Sub

End Module
