''' <summary>
''' Declares the About class; no members or behavior are added here.
''' </summary>
Public Class About

End Class
