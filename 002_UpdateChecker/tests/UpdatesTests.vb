Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Xml
Imports Microsoft.Win32
Imports Update_Checker
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the library against the stand-in update server (site beside the test output, reached
''' as the proxy) and a registry holding two installed products.
''' </summary>
Public Class UpdatesTests
    ''' <summary>
    ''' Each run gets its own folder under the temp path, so the registry and per-user data written
    ''' by the static constructor never meet those of another run.
    ''' </summary>
    Private Shared ReadOnly work As String = Path.Combine(Path.GetTempPath(), "updatechecker-tests-" & Guid.NewGuid().ToString("N"))
    Private Shared ReadOnly server As Sockets.TcpListener

    ''' <summary>
    ''' Runs once before any test. The two environment variables are set first so the registry
    ''' writes in Install and the library's per-user data already go into the work folder. Then two
    ''' products are installed, the update server is started on the site copied beside the test
    ''' output, and it is made the default proxy.
    ''' </summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(work, "registry"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", work)
        Install("DemoProduct 1", "DemoProduct.cfg", "1.0.2")
        Install("DemoUtilities", "DemoUtilities.cfg", "3.0")
        server = UpdateServer.UpdateServer.Start(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "site"))
        ' With the server as proxy for every host, the library's configured URLs are answered from
        ' the local site without being changed.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CType(server.LocalEndpoint, IPEndPoint).Port)
    End Sub

    ''' <summary>
    ''' Makes a product look installed the way Product.isInstalled checks it: a folder that holds
    ''' the install-directory file, and a LocalMachine key whose InstallDir names that folder. For
    ''' example, "DemoProduct 1" gets work\DemoProduct 1\DemoProduct.cfg and Version 1.0.2.
    ''' </summary>
    Private Shared Sub Install(ByVal name As String, ByVal file As String, ByVal version As String)
        Dim dir As String = Path.Combine(work, name)
        Directory.CreateDirectory(dir)
        IO.File.WriteAllText(Path.Combine(dir, file), name)
        ' Product.isInstalled opens its registryKey under LocalMachine, so the served
        ' configuration must name this same path for the product to count as installed.
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Example Vendor\" & name)
        key.SetValue("InstallDir", dir)
        key.SetValue("Version", version)
        key.Close()
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each test, so clearing the library's shared products and
    ''' known issue here makes every test load the configuration itself.
    ''' </summary>
    Public Sub New()
        Utilities.allProducts = Nothing
        Utilities.selectedKnownIssue = Nothing
    End Sub

    ''' <summary>
    ''' Turns each grid row into "col0|col1|col2|col4", leaving out the link column 3. Column 0
    ''' holds a Product and is joined through its ToString, giving for example "DemoUtilities
    ''' 3|3.0|3.1|Update Now".
    ''' </summary>
    Private Shared Function Rows(ByVal form As SoftwareUpdatesForm) As List(Of String)
        Dim list As New List(Of String)
        For Each row As DataGridViewRow In form.updatesDataGridView.Rows
            list.Add(String.Join("|", row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, row.Cells(4).Value))
        Next
        Return list
    End Function

    <Fact>
    Public Sub ProductModeListsInstalledProductsAndReplacements()
        Dim form As New SoftwareUpdatesForm("product")
        Dim anyInstalled As Boolean
        Assert.True(form.checkForSoftwareUpdates(anyInstalled))
        Assert.True(anyInstalled)
        Assert.Equal({"DemoProduct 1|1.0.2|1.0.2|Latest Installed", "DemoProduct 2||2.0.1|Contact Sales", "DemoUtilities 3|3.0|3.1|Update Now"}, Rows(form).ToArray())
    End Sub

    <Fact>
    Public Sub GridClicksRaiseTheWizardEvents()
        Dim form As New SoftwareUpdatesForm("wizard")
        form.checkForSoftwareUpdates()
        form.updatesDataGridView.Rows.Add("License Manager Utilities", "", "", "View", "")
        Dim actions As New List(Of String)
        AddHandler form.OnWizardLinkClick, Sub(s, a) actions.Add(a.action & If(a.product Is Nothing, "", ":" & a.product.ToString()))
        ' The handler is private, so it is fetched by reflection and called with the form as
        ' sender, as a grid click would call it.
        Dim click As MethodInfo = GetType(SoftwareUpdatesForm).GetMethod("updateDataGridView_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Rows: the replacement DemoProduct 2, the installed latest DemoUtilities, the host's row.
        click.Invoke(form, {form, New DataGridViewCellEventArgs(4, 1)})
        ' On the host's own row, column 3 (View) raises the readme action and column 4 raises the
        ' update action, which is the order the assertion expects.
        click.Invoke(form, {form, New DataGridViewCellEventArgs(3, 2)})
        click.Invoke(form, {form, New DataGridViewCellEventArgs(4, 2)})
        Assert.Equal({"update product:DemoUtilities 3", "show lmutil readme", "update lm and lmutil"}, actions.ToArray())
    End Sub

    <Fact>
    Public Sub ViewLinkThatCannotOpenRaisesTheReadmeEvent()
        Dim form As New SoftwareUpdatesForm("wizard")
        form.checkForSoftwareUpdates()
        ' Emptying the readme URL of row 1's product leaves the View link nothing to open, so the
        ' click must fall back to raising the readme event.
        CType(form.updatesDataGridView.Rows(1).Cells(0).Value, Product).readMeURL = ""
        Dim actions As New List(Of String)
        AddHandler form.OnWizardLinkClick, Sub(s, a) actions.Add(a.action)
        GetType(SoftwareUpdatesForm).GetMethod("updateDataGridView_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, New DataGridViewCellEventArgs(3, 1)})
        Assert.Equal({"show lmutil readme"}, actions.ToArray())
    End Sub

    <Fact>
    Public Sub KnownIssuesOfTheProductAreShown()
        Dim form As New SoftwareUpdatesForm("product")
        ' Naming a product limits the grid to that product's rows (two here) and picks its
        ' known-issues entry.
        form.checkForSoftwareUpdates(productName:="DemoProduct")
        Assert.Equal("http://www.vendor.example/known-issues/demoproduct", Utilities.selectedKnownIssue.knownIssuesURL)
        Dim label As Control = form.Controls.Find("lastUpdatedLabel", True)(0)
        ' The label formats the entry's date with the current culture's short-date pattern, so the
        ' expected text is built with that same pattern.
        Assert.Equal("Last updated on " & New DateTime(2014, 3, 1).ToShortDateString(), label.Text)
        Assert.Equal(2, form.updatesDataGridView.Rows.Count)
    End Sub

    <Fact>
    Public Sub QueriesAnswerFromTheServedConfig()
        Assert.True(Utilities.IsConnected(New Form()))
        Assert.False(Utilities.IsCurrentVersionInstalled("DemoUtilities"))
        ' The cache is cleared between queries so that each one reads the served configuration
        ' instead of reusing products the previous query loaded.
        Utilities.allProducts = Nothing
        Assert.Equal("2.0.1", Utilities.LatestVersion("DemoProduct"))
        Utilities.allProducts = Nothing
        Assert.Equal("2014-03-01", Utilities.LatestKnownIssuesDate("DemoProduct"))
    End Sub

    <Fact>
    Public Sub QueriesAnswerForEachProductInTurn()
        ' No cache clearing here, so each query must still answer for the product it names;
        ' DemoUtilities has no known-issues entry and gives "".
        Assert.Equal("2014-03-01", Utilities.LatestKnownIssuesDate("DemoProduct"))
        Assert.Equal("3.1", Utilities.LatestVersion("DemoUtilities"))
        Assert.Equal("", Utilities.LatestKnownIssuesDate("DemoUtilities"))
    End Sub

    <Fact>
    Public Sub CacheFeedDataWritesTheStartPageCache()
        Utilities.CacheFeedData()
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Example Vendor", "ETABS 2013", "Start Page")
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(folder, "ETABS 2013 StartPageFeed.xml"))
        Assert.Equal("13.2.0", doc.SelectSingleNode("/startPageData/latestVersion/node/version").InnerText)
        ' Two news nodes are cached, and the thumbnail path is rewritten to point at the local
        ' cache folder rather than the server.
        Assert.Equal(2, doc.SelectNodes("/startPageData/zenlelixNews/node").Count)
        Assert.Equal(Path.Combine(folder, "thumb.png"), doc.SelectSingleNode("/startPageData/zenlelixNews/node/thumbnail").InnerText)
        Assert.True(IO.File.Exists(Path.Combine(folder, "Modeling basics.jpg")))
        Assert.Equal(2, doc.SelectNodes("/startPageData/techTips/tip").Count)
    End Sub

    <Fact>
    Public Sub ExecuteProcessReturnsOutputLargerThanThePipe()
        ' "seq 20000" prints 20000 lines, which is more than a pipe buffer holds, so the call
        ' returns only if output is read while the process runs. timeout caps a stall at 10 s.
        Dim output As String = Utilities.executeProcess(New Form(), "timeout", "10 seq 20000", False)
        Assert.Equal(20000, output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length)
    End Sub
End Class
