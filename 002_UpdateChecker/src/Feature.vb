''' <summary>
''' A feature of a product as the installation-wizard configuration lists it (display name,
''' level, code). The catalog carries the features with each product; nothing here reads them.
''' </summary>
Public Class Feature
    Public Sub New(ByVal displayName As String, ByVal level As String, ByVal code As String)
    End Sub
End Class
