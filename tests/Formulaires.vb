Imports System.Reflection

' What the tests of the forms share: a form's Friend control by name, and every control a window holds.
Friend Module Formulaires
    Function Membre(objet As Object, nom As String) As Object
        Return objet.GetType().GetProperty(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(objet)
    End Function

    Function Enfants(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each e As Control In c.Controls
            l.Add(e)
            l.AddRange(Enfants(e))
        Next
        Return l
    End Function
End Module
