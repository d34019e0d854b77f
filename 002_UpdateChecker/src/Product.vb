Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' One product version as the installation-wizard configuration lists it, and whether it is
''' installed on this machine. The installation is found through its registry key (under
''' HKEY_LOCAL_MACHINE), whose InstallDir value names the folder and Version value the installed
''' version; the install-directory file in that folder shows the installation is intact.
''' </summary>
Public Class Product
    Public productName As String
    Public externalVersion As String
    Public internalVersion As String
    Public installDirectoryFile As String
    Public registryKey As String
    Public readMeURL As String
    Public releaseNotesURL As String
    Public isLatest As Boolean
    ''' <summary>True once every value the configuration defines has been taken in.</summary>
    Public successfullyCreated As Boolean = False

    Public Sub New(ByVal name As String, ByVal externalVersion As String, ByVal licenseVersion As String, ByVal internalVersion As String, _
                   ByVal architecture As String, ByVal note As String, ByVal executable As String, ByVal installDirectoryFile As String, _
                   ByVal downloadPath As String, ByVal downloadFile As String, ByVal registryKey As String, ByVal headerImage As String, _
                   ByVal backgroundImage As String, ByVal features As ArrayList, ByVal trialExists As String, ByVal readme As String, _
                   ByVal releaseNotes As String, ByVal isLatest As Boolean)
        Me.productName = name
        Me.externalVersion = externalVersion
        Me.internalVersion = internalVersion
        Me.installDirectoryFile = installDirectoryFile
        Me.registryKey = registryKey
        Me.readMeURL = readme
        Me.releaseNotesURL = releaseNotes
        Me.isLatest = isLatest
        successfullyCreated = True
    End Sub

    Public Function isInstalled() As Boolean
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(registryKey)
        If key Is Nothing Then Return False
        Dim installDir As String = CStr(key.GetValue("InstallDir", ""))
        key.Close()
        Return installDir <> "" AndAlso File.Exists(Path.Combine(installDir, installDirectoryFile))
    End Function

    ''' <summary>The version recorded by the installation, or "" when there is none.</summary>
    Public Function currentlyInstalledVersion() As String
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(registryKey)
        If key Is Nothing Then Return ""
        Dim version As String = CStr(key.GetValue("Version", ""))
        key.Close()
        Return version
    End Function

    Public Function isNewerThanCurrentlyInstalledVersion() As Boolean
        Return compareVersions(internalVersion, currentlyInstalledVersion()) > 0
    End Function

    Public Function isNewerThan(ByVal other As Product) As Boolean
        Return compareVersions(internalVersion, other.internalVersion) > 0
    End Function

    ''' <summary>Compares dotted versions part by part, numerically where both parts are numbers.</summary>
    Private Shared Function compareVersions(ByVal a As String, ByVal b As String) As Integer
        Dim pa() As String = a.Trim().Split("."c)
        Dim pb() As String = b.Trim().Split("."c)
        For i As Integer = 0 To Math.Max(pa.Length, pb.Length) - 1
            Dim x As String = If(i < pa.Length, pa(i), "0")
            Dim y As String = If(i < pb.Length, pb(i), "0")
            Dim nx, ny As Long
            Dim c As Integer
            If Long.TryParse(x, nx) And Long.TryParse(y, ny) Then c = nx.CompareTo(ny) Else c = String.Compare(x, y, StringComparison.OrdinalIgnoreCase)
            If c <> 0 Then Return c
        Next
        Return 0
    End Function

    Public Overrides Function ToString() As String
        Return (productName & " " & externalVersion).Trim()
    End Function
End Class
