' Stand-in for the Registre settings store: string values under the current user's registry
' (Mono keeps that store in a folder of its own on Linux).
Imports Microsoft.Win32

Namespace Registre

    Public Class Registre
        Public Sub New(utilisateurCourant As Boolean)
        End Sub

        ''' <summary>The value stored under key\name, or the default when there is none.</summary>
        Public Function Lire(cle As String, nom As String, parDefaut As String, racine As Object) As String
            Using k = Registry.CurrentUser.OpenSubKey(cle)
                Dim v = If(k Is Nothing, Nothing, k.GetValue(nom))
                Return If(v Is Nothing, parDefaut, v.ToString())
            End Using
        End Function

        Public Sub Ecrire(cle As String, nom As String, valeur As String)
            Using k = Registry.CurrentUser.CreateSubKey(cle)
                k.SetValue(nom, valeur)
            End Using
        End Sub
    End Class

End Namespace
