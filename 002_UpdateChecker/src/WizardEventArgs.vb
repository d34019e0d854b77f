''' <summary>
''' What a click in the updates dialog asks the host to do: the action and, for "update
''' product", the product.
''' </summary>
Public Class WizardEventArgs
    Inherits EventArgs
    Public action As String
    Public product As Product
End Class
