''' <summary>
''' The known-issues entry of the configuration for the product asked about: where the list is
''' published and when it was last updated.
''' </summary>
Public Class KnownIssue
    Public knownIssuesURL As String
    Public knownIsusesUpdatedDate As String

    Public Sub New(ByVal name As String, ByVal data As String, ByVal updated As String)
        knownIssuesURL = data
        knownIsusesUpdatedDate = updated
    End Sub
End Class
