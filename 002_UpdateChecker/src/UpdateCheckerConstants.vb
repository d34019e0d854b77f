''' <summary>
''' Holds the fixed addresses and file names the update checker shares: a wizard download page, the
''' server probed for connectivity, the remote configuration file, and local file names.
''' </summary>
Public Module UpdateCheckerConstants
    Public Const wizardDownloadURL As String = "http://www.vendor-site.example/go/installation-wizard"
    Public Const installConfigServer As String = "http://installs.vendor.example"
    Public Const installConfFileURL As String = "http://installs.vendor.example/conf/installation-wizard-config.xml"

    Public Const configFilename As String = "installation-wizard-config.xml"
    Public Const helpFilename As String = "installation-wizard-help.xml"
End Module
