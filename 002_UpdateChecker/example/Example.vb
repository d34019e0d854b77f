Imports Update_Checker

''' <summary>
''' What a host product does with the library: asks whether updates exist, shows the updates
''' dialog in product mode, and handles the dialog's link clicks.
''' Usage: UpdateCheckerExample.exe [product name]
''' </summary>
Module Example
    Sub Main(ByVal args() As String)
        Dim productName As String = If(args.Length > 0, args(0), "")
        Dim updates As New SoftwareUpdatesForm("product")
        AddHandler updates.OnWizardLinkClick, AddressOf WizardLinkClicked
        Dim anySoftwareInstalled As Boolean
        Dim newer As Boolean = updates.checkForSoftwareUpdates(anySoftwareInstalled, productName)
        Console.WriteLine("Software installed: " & anySoftwareInstalled & ", updates available: " & newer)
        updates.ShowDialog()
        Console.WriteLine("Do not check again: " & updates.doNotCheck)
    End Sub

    Private Sub WizardLinkClicked(ByVal sender As Object, ByVal args As WizardEventArgs)
        Console.WriteLine("Link clicked: " & args.action & If(args.product Is Nothing, "", " " & args.product.ToString()))
    End Sub
End Module
