''' <summary>
''' Wraps one string in a mutable object: Texte reads and replaces it, and every holder of the same
''' instance sees the change. Dispose sets the string to Nothing, and disposedValue makes repeat
''' calls do nothing.
''' </summary>
Public Class Class_StringWrapper
    Implements IDisposable

#Region "Attributs"
    Dim text As String
#End Region

#Region "Constructeur"
    Public Sub New(ByVal text_entree As String)
        Me.text = text_entree
    End Sub
#End Region

#Region "Property"
    Public Property Texte As String
        Get
            Return Me.text
        End Get
        Set(value As String)
            Me.text = value
        End Set
    End Property
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Me.text = Nothing
        End If
        Me.disposedValue = True
    End Sub

#End Region

End Class
