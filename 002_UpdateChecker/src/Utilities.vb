Imports System.IO
Imports System.Xml
Imports System.Net
Imports Microsoft.Win32

''' <summary>
''' Module fields act as global state for every caller. buildProductCatalog fills allProducts and
''' selectedKnownIssue, and the version queries at the end of the module read them right after
''' triggering a rebuild. Each call therefore replaces the results of the previous one.
''' </summary>
Public Module Utilities
    ''' <summary>
    ''' Parsed configuration document, set by downloadAndBuildProductCatalog. Once it is set, the
    ''' version queries rebuild the catalog from this cached copy instead of downloading the file
    ''' again.
    ''' </summary>
    Public configFile As XmlDocument
    ''' <summary>
    ''' Catalog filled by buildProductCatalog, with each Product stored as both key and value. It is
    ''' cleared on every rebuild, so it holds only the products that passed the most recent call's
    ''' name and onlyLatest filters.
    ''' </summary>
    Public allProducts As Hashtable
    Public allInstalledProducts As ArrayList
    ''' <summary>
    ''' Set by buildProductCatalog when the requested name matches a known-issues entry. That method
    ''' never clears it, so a caller that needs a fresh answer resets it first, as
    ''' LatestKnownIssuesDate does.
    ''' </summary>
    Public selectedKnownIssue As KnownIssue

    'Copy files from one location to another making sure the copy completes successfully.
    Public Function copyFile(ByVal fromPath As String, ByVal toPath As String) As String
        ' Returns an empty string on success and a message on failure. When the target exists, it
        ' is first copied to a name with "-old-" and a new GUID appended, then deleted, so the
        ' final File.Copy never meets an existing file. For example, "a.xml" is first copied to
        ' "a.xml-old-" plus a GUID.
        Dim target As String = toPath
        If File.Exists(target) Then
            ' The fresh GUID keeps backup names unique, so repeated copies over the same target
            ' never collide with an earlier backup.
            target = toPath & "-old-" & Guid.NewGuid.ToString
            Try
                'copy existing file to file-old-originalFileName
                File.Copy(toPath, target)
            Catch ex As Exception
                ' Returns before the original is touched when the backup cannot be made, so the
                ' existing file is left as it was.
                Return toPath & " already exists. Error creating copy of that file with filename: " & target & Environment.NewLine & ex.ToString
            End Try
            Try
                'delete original file
                File.Delete(toPath)
            Catch ex As Exception
                ' At this point the backup exists but the original is still in place, so the copy
                ' below is not attempted.
                Return "Unable to delete file: " & toPath & ". A copy of the file has been made. Please manually delete the file using Windows Explorer and try again." & Environment.NewLine & ex.ToString
            End Try
        End If

        'copy new file in place
        Try
            ' File.Copy without the overwrite flag throws if the target still exists; the delete
            ' above is what lets this succeed when a file was already there.
            File.Copy(fromPath, toPath)
        Catch ex As Exception
            Return "The copy failed for some reason." & Environment.NewLine & ex.ToString
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Writes fileContent to filename and returns an empty string on success or a message on
    ''' failure. Any existing file is deleted outright rather than backed up, and WriteAllText then
    ''' creates the file fresh.
    ''' </summary>
    Public Function createFile(ByVal filename As String, ByVal fileContent As String) As String
        Dim replaceStr As String = ""
        If File.Exists(filename) Then
            Try
                File.Delete(filename)
            Catch ex As Exception
                Return "Unable to delete file: " & filename & ". A copy of the file has been made. Please manually delete the file using Windows Explorer and try again." & Environment.NewLine & ex.ToString
            End Try
        End If
        Try
            'copy new file in place
            File.WriteAllText(filename, fileContent)
        Catch ex As Exception
            ' This failure message carries no exception text, unlike the delete failure above.
            replaceStr = "The creation of file " & filename & " failed for some reason"
        End Try
        Return replaceStr
    End Function

    'Executes the specifid executable.
    Public Function executeProcess(ByRef m As Form, ByRef executable As String, _
                                   Optional ByVal arguments As String = Nothing, _
                                   Optional ByVal useShellExecute As Boolean = True) As String

        'Create the process that will execute the executable.
        Dim proc As New Process
        ' Starts the executable with the "runas" verb, then polls once a second until it exits
        ' while keeping the form's message loop running. It returns the captured standard output
        ' when useShellExecute is False, or a single space otherwise.
        proc.StartInfo.FileName = executable
        ' Arguments keeps its default when none is passed. Because VB string comparison treats
        ' Nothing as an empty string, passing "" also skips the assignment.
        If arguments <> Nothing Then
            proc.StartInfo.Arguments = arguments
        End If

        'Don't use shell execute to run, will not be able to capture messages.
        proc.StartInfo.UseShellExecute = useShellExecute
        ' Standard output can be redirected only when the shell is not used, so redirection and
        ' the hidden window are set only in that mode.
        If useShellExecute = False Then
            'Redirect messages output so that we can inspect them.
            proc.StartInfo.RedirectStandardOutput = True
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        End If
        ' The runas verb asks the shell to start the program elevated; ProcessStartInfo applies
        ' verbs only through shell execution, so it has effect when useShellExecute is True.
        proc.StartInfo.Verb = "runas"
        proc.Start()

        'Read messages while the process runs so its output buffer does not fill up.
        Dim readOutput As Func(Of String) = Nothing
        Dim readResult As IAsyncResult = Nothing
        If useShellExecute = False Then
            ' BeginInvoke runs ReadToEnd on a thread-pool thread, so the pipe keeps draining while
            ' the polling loop waits; EndInvoke later collects the full text.
            readOutput = AddressOf proc.StandardOutput.ReadToEnd
            readResult = readOutput.BeginInvoke(Nothing, Nothing)
        End If

        ' Each pass pumps window messages with DoEvents so the form repaints and keeps the wait
        ' cursor. The form still receives user input during this time, so event handlers can run
        ' while the process is active.
        While proc.HasExited = False
            Application.DoEvents()
            m.Cursor = Cursors.WaitCursor
            System.Threading.Thread.Sleep(1000)
        End While
        m.Cursor = Cursors.Default

        ' When output is not captured, the caller receives a single space, not an empty string.
        Dim output As String = " "
        ' EndInvoke blocks until ReadToEnd returns, which happens once the process has closed its
        ' output stream.
        If useShellExecute = False Then
            'This is used to capture messages.
            output = readOutput.EndInvoke(readResult)
        End If

        'Wait until process is finished running.
        proc.WaitForExit()
        ' Puts the form back on top of the window order after the external program has finished.
        m.BringToFront()
        Return output
    End Function

    ''' <summary>
    ''' Tests reachability by sending a web request and waiting for a response; an empty server
    ''' means installConfigServer. It returns True for any successful response. On failure it may
    ''' show a message and, when terminate is True, end the whole application with exit code 0.
    ''' </summary>
    Public Function IsConnected(ByRef m As Form, Optional ByRef server As String = "", Optional ByVal showErrorMsg As Boolean = True, Optional ByVal terminate As Boolean = False) As Boolean
        'If server name is provided, ping that server instead.
        Dim msg As String = ""

        Try
            Dim serverName As String = ""
            'Check if there is an internet connection
            If server.Equals("") Then
                ' The default target is the configuration server, so its failure message is worded
                ' as a general loss of Internet access.
                serverName = installConfigServer
                msg = "There was a problem gaining access to the Internet." & _
                        Environment.NewLine & Environment.NewLine & _
                        "It was not possible to create a web request to: " & installConfigServer & "." & _
                        Environment.NewLine & Environment.NewLine & _
                        "You must be connected to the Internet to proceed."
            Else
                serverName = server
                msg = "Could not connect to: " & serverName & "."
            End If

            'Check if there is an internet connection.
            Dim myReq As WebRequest = System.Net.WebRequest.Create(serverName)
            Dim myResp As WebResponse
            Try
                m.Cursor = Cursors.WaitCursor

                ' GetResponse throws both on network failures and on HTTP error statuses, so a
                ' server that answers 404 or 500 counts as unreachable here.
                myResp = myReq.GetResponse()
                m.Cursor = Cursors.Default

                ' Only the fact that a response arrived matters. The body is never read, and
                ' closing the response releases the connection.
                myResp.Close()
                myReq = Nothing
                Return True
            Catch ex As Exception
                m.Cursor = Cursors.Default
                If showErrorMsg = True Then
                    MessageBox.Show(msg & Environment.NewLine, "Network Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                myReq = Nothing
                If terminate = True Then
                    ' Environment.Exit ends the process immediately, so the Return below is
                    ' reached only when terminate is False.
                    Environment.Exit(0)
                End If
                Return False
            End Try
        Catch ex As Exception
            ' The outer handler catches failures that occur before any request is sent. Examples
            ' are a Nothing server throwing on Equals and WebRequest.Create rejecting a malformed
            ' or unsupported URI. It shows the raw exception instead of the prepared message.
            If showErrorMsg = True Then
                MessageBox.Show(ex.Message & Environment.NewLine & ex.ToString)
            End If
            If terminate = True Then
                Environment.Exit(0)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the Identifier string of the first processor from the registry: text containing "x86"
    ''' means 32-bit, and anything else means 64-bit. When the key is absent, it falls back to
    ''' Environment.Is64BitOperatingSystem.
    ''' </summary>
    Public Function isOS64Bit() As Boolean
        'Determine operating system is 32 or 64 bit.
        Dim localMachineRegKey As RegistryKey = Registry.LocalMachine
        Dim mySubKey As RegistryKey = localMachineRegKey.OpenSubKey("Hardware\Description\System\CentralProcessor\0")
        If mySubKey Is Nothing Then Return Environment.Is64BitOperatingSystem
        Dim processorRegValue As String = mySubKey.GetValue("Identifier").ToString
        If processorRegValue.Contains("x86") Then
            'Is 32bit.
            Return False
        Else
            'Is 64bit.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds a local start-page cache. It downloads four XML feeds in turn, copies selected nodes
    ''' into one startPageData document, and stores thumbnails in the same folder before saving
    ''' everything to a single file. Any feed that cannot be fetched ends the method early, so no
    ''' file is written and any previously saved file stays as it was.
    ''' </summary>
    Public Sub CacheFeedData()
        Dim AppDataStr As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        ' Cache folder under the user's local application data; the downloaded thumbnails and the
        ' saved feed file both live here.
        Dim c As String = AppDataStr & Path.DirectorySeparatorChar & "Example Vendor" & Path.DirectorySeparatorChar & "ETABS 2013" & Path.DirectorySeparatorChar & "Start Page"

        Try

            ' CreateDirectory creates every missing level of the path in one call.
            If Not Directory.Exists(c) Then
                Directory.CreateDirectory(c)
            End If

            'Initialize start page xml files
            Dim doc As New XmlDocument
            Dim xmlChildNode, root As XmlNode
            Dim xmlChildElement As XmlElement
            Dim tempdoc As XmlDocument
            tempdoc = New XmlDocument
            Dim tempNode As XmlNode

            'Create the XML Declaration, the root element and append to the document
            xmlChildNode = doc.CreateXmlDeclaration("1.0", "", "")
            doc.AppendChild(xmlChildNode)
            root = doc.CreateElement("startPageData")
            doc.AppendChild(root)

            '===============================================================
            ' Latest release of EtABs
            '===============================================================

            xmlChildElement = doc.CreateElement("latestVersion")
            ' Each feed gets a fresh document, so nodes from the previous feed are never carried
            ' into the next section.
            tempdoc = New XmlDocument
            Dim request As System.Net.HttpWebRequest


            Try
                request = System.Net.HttpWebRequest.Create("http://www.vendor.example/product-embedded-content/feed/software-updates")
                ' Each request waits up to 15000 ms (15 seconds); a slow feed times out, and the
                ' whole cache rebuild is abandoned.
                request.Timeout = 15000

                Using res As System.Net.WebResponse = request.GetResponse()
                    Using ResponseStream As IO.Stream = res.GetResponseStream()
                        ' With no resolver, loading the remote feed does not fetch external DTDs
                        ' or entities that the feed refers to.
                        tempdoc.XmlResolver = Nothing
                        tempdoc.Load(ResponseStream)
                        ResponseStream.Close()
                    End Using
                    res.Close()
                End Using
                request = Nothing
            Catch ex As Exception
                request = Nothing
                ' Leaving here skips the save at the end, so a document with only some sections
                ' filled is never written.
                Exit Sub
            End Try

            If Not tempdoc Is Nothing Then
                ' The feed's root must be an element named "xml". If it is not, Item returns
                ' Nothing and ChildNodes throws; the outer handler catches this and the save is
                ' skipped.
                For Each x As XmlNode In tempdoc.Item("xml").ChildNodes
                    ' The product-name comparison is exact and case-sensitive. Exit For stops
                    ' after the first matching entry, so later matches are ignored.
                    If Not (x.Item("product-name").InnerText = "ETABS") Then Continue For
                    ' A node owned by one XmlDocument cannot be appended to another, so it is
                    ' deep-imported first, which copies all its descendants.
                    tempNode = doc.ImportNode(x, True)
                    xmlChildElement.AppendChild(tempNode)
                    Exit For
                Next
                ' latestVersion is appended even when no entry matched, leaving it as an empty
                ' element.
                root.AppendChild(xmlChildElement)
            End If

            '===============================================================
            ' ZENLELIX News
            '===============================================================

            xmlChildNode = doc.CreateElement("zenlelixNews")
            tempdoc = New XmlDocument

            ' Holds the position of the last "/" in a thumbnail URL; it decides both the local
            ' file name and whether a download is attempted.
            Dim intReturnValue As Integer
            Dim strFile As String
            Dim imageNode As XmlNode

            Try
                request = System.Net.HttpWebRequest.Create("http://www.vendor.example/product-embedded-content/feed/zenlelix-news-media")
                request.Timeout = 15000
                Using r As System.Net.WebResponse = request.GetResponse()
                    Using ResponseStream As IO.Stream = r.GetResponseStream()
                        tempdoc.XmlResolver = Nothing
                        tempdoc.Load(ResponseStream)
                        ResponseStream.Close()
                    End Using
                    r.Close()
                End Using
                request = Nothing
            Catch ex As Exception
                request = Nothing
                Exit Sub
            End Try

            If Not tempdoc Is Nothing Then
                For Each x As XmlNode In tempdoc.Item("xml").ChildNodes
                    ' Entries are dispatched on their Type text. "Events" and any other value add
                    ' nothing to the document.
                    Select Case x.Item("Type").InnerText
                        Case = "What's New"
                            ' The text after the final slash becomes the local file name. For
                            ' "img/news/pic.png", LastIndexOf returns 8, Substring(9) gives
                            ' "pic.png", and the file is stored in the cache folder.
                            intReturnValue = x.Item("thumbnail-news").InnerText.LastIndexOf("/") ' the last forward slash
                            strFile = c & Path.DirectorySeparatorChar & x.Item("thumbnail-news").InnerText.Substring(intReturnValue + 1)

                            ' A slash at index 0 or no slash at all (-1) means no download. With
                            ' -1, Substring(0) keeps the whole text, and the check below clears
                            ' it.
                            If intReturnValue > 0 Then ' there is a forward slash
                                ' The part after the last "/" can still contain backslashes. A
                                ' name such as "..\x.png" resolves outside the cache folder, so it
                                ' is dropped and the entry gets no thumbnail.
                                If Not isPathInFolder(c, strFile) Then
                                    strFile = ""
                                ElseIf File.Exists(strFile) Then

                                Else
                                    ' Once a file with that name is cached, it is reused without
                                    ' downloading again. A failed download is swallowed and the
                                    ' entry is still added with an empty thumbnail.
                                    Try
                                        Dim MyWebRequest As New System.Net.WebClient
                                        MyWebRequest.DownloadFile(x.Item("thumbnail-news").InnerText, strFile)
                                    Catch ex As Exception
                                        strFile = ""
                                    End Try
                                End If
                            End If

                            If intReturnValue <= 0 Then
                                strFile = ""
                            End If

                            ' Each entry becomes a "node" element with date, title, link, local
                            ' thumbnail path, body and type. If any source field is missing,
                            ' x.Item returns Nothing and InnerText throws, and through the outer
                            ' handler the whole save is cancelled.
                            xmlChildElement = doc.CreateNode(XmlNodeType.Element, "node", "")

                            With xmlChildElement
                                Dim subXmlChildElement As XmlElement

                                subXmlChildElement = doc.CreateElement("date")
                                subXmlChildElement.InnerText = x.Item("date-whats-new").InnerText
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("title")
                                subXmlChildElement.InnerText = x.Item("title").InnerText
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("link")
                                subXmlChildElement.InnerText = x.Item("link-news").InnerText
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("thumbnail")
                                subXmlChildElement.InnerText = strFile
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("body")
                                subXmlChildElement.InnerText = x.Item("summary-news").InnerText
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("whats-new-type")
                                subXmlChildElement.InnerText = x.Item("whats-new-type").InnerText
                                .AppendChild(subXmlChildElement)
                            End With

                            xmlChildNode.AppendChild(xmlChildElement)
                        ' These entries follow the same thumbnail and node steps as the previous
                        ' case but read the media-mention field names.
                        Case = "Media Mentions"

                            intReturnValue = x.Item("thumbnail-media-mentions").InnerText.LastIndexOf("/") ' the last forward slash
                            strFile = c & Path.DirectorySeparatorChar & x.Item("thumbnail-media-mentions").InnerText.Substring(intReturnValue + 1)

                            If intReturnValue > 0 Then ' there is a forward slash
                                If Not isPathInFolder(c, strFile) Then
                                    strFile = ""
                                ElseIf File.Exists(strFile) Then

                                Else
                                    Try
                                        Dim MyWebRequest As New System.Net.WebClient
                                        MyWebRequest.DownloadFile(x.Item("thumbnail-media-mentions").InnerText, strFile)
                                    Catch ex As Exception
                                        strFile = ""
                                    End Try
                                End If
                            End If

                            If intReturnValue <= 0 Then
                                strFile = ""
                            End If

                            xmlChildElement = doc.CreateNode(XmlNodeType.Element, "node", "")

                            With xmlChildElement
                                Dim subXmlChildElement As XmlElement

                                subXmlChildElement = doc.CreateElement("date")
                                subXmlChildElement.InnerText = x.Item("date-media-mentions").InnerText
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("title")
                                subXmlChildElement.InnerText = x.Item("title").InnerText
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("link")
                                subXmlChildElement.InnerText = x.Item("link-media-mentions").InnerText
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("thumbnail")
                                subXmlChildElement.InnerText = strFile
                                .AppendChild(subXmlChildElement)

                                subXmlChildElement = doc.CreateElement("body")
                                subXmlChildElement.InnerText = x.Item("summary-media-mentions").InnerText
                                .AppendChild(subXmlChildElement)


                                subXmlChildElement = doc.CreateElement("whats-new-type")
                                ' The type of media-mention entries is not read from the feed;
                                ' they always get this fixed text.
                                subXmlChildElement.InnerText = "A-General News - Top Banner Format"
                                .AppendChild(subXmlChildElement)
                            End With

                            xmlChildNode.AppendChild(xmlChildElement)
                        Case = "Events"

                    End Select
                Next
                ' The news container is appended after all entries, even when none matched.
                root.AppendChild(xmlChildNode)
            End If

            '===============================================================
            ' Tutorial Videos: ETABS watch and learn
            '===============================================================

            imageNode = doc.CreateElement("productVideos")
            ' The video feed also needs an "xml" root; every child is kept, not only ones for a
            ' particular product.
            tempdoc = New XmlDocument

            Try
                request = System.Net.HttpWebRequest.Create("http://www.vendor.example/product-embedded-content/feed/etabs-watch-and-learn")
                request.Timeout = 15000
                Using resp As System.Net.WebResponse = request.GetResponse()
                    Using ResponseStream As IO.Stream = resp.GetResponseStream()
                        tempdoc.XmlResolver = Nothing
                        tempdoc.Load(ResponseStream)
                        ResponseStream.Close()
                    End Using
                    resp.Close()
                End Using
                request = Nothing
            Catch ex As Exception
                request = Nothing
                Exit Sub
            End Try

            If Not tempdoc Is Nothing Then

                For Each x As XmlNode In tempdoc.Item("xml").ChildNodes

                    ' Video thumbnails are stored under the entry's title plus ".jpg", so each
                    ' title maps to one cached file. A title with path characters that resolves
                    ' outside the folder, or that GetFullPath rejects, fails isPathInFolder.
                    strFile = c & Path.DirectorySeparatorChar & x.Item("title").InnerText & ".jpg"
                    ' The whole source node is imported first; afterwards only its thumbnail text
                    ' is replaced with the local path or an empty string.
                    tempNode = doc.ImportNode(x, True)

                    ' Blank thumbnail text means there is nothing to download, and the line after
                    ' this block also clears the path in that case.
                    If Not Trim(x.Item("thumbnail").InnerText) = "" Then
                        If Not isPathInFolder(c, strFile) Then
                            strFile = ""
                        ElseIf Not File.Exists(strFile) Then
                            Try
                                Dim MyWebRequest As New System.Net.WebClient
                                MyWebRequest.DownloadFile(x.Item("thumbnail").InnerText, strFile)
                            Catch ex As Exception
                                strFile = ""
                            End Try
                        End If
                    End If

                    If Trim(x.Item("thumbnail").InnerText) = "" Then strFile = ""
                    ' Each video entry must have a thumbnail child, because Item returns Nothing
                    ' otherwise and the assignment throws into the outer handler.
                    tempNode.Item("thumbnail").InnerText = strFile
                    imageNode.AppendChild(tempNode)
                Next
                root.AppendChild(imageNode)
            End If

            '===============================================================
            ' ETABS tech tips
            '===============================================================

            Dim techTipsNode As XmlNode
            ' Tech tips are copied without any filtering.
            techTipsNode = doc.CreateElement("techTips")
            tempdoc = New XmlDocument

            Try
                request = System.Net.HttpWebRequest.Create("http://www.vendor.example/export/wiki/tech-tips?program=etabs")
                request.Timeout = 15000
                Using resp As System.Net.WebResponse = request.GetResponse()
                    Using ResponseStream As IO.Stream = resp.GetResponseStream()
                        tempdoc.XmlResolver = Nothing
                        tempdoc.Load(ResponseStream)
                        ResponseStream.Close()
                    End Using
                    resp.Close()
                End Using
                request = Nothing
            Catch ex As Exception
                request = Nothing
                Exit Sub
            End Try

            If Not tempdoc Is Nothing Then
                ' This feed's root element is "tech_tips" rather than "xml"; a different root name
                ' makes Item return Nothing and cancels the save through the outer handler.
                For Each x As XmlNode In tempdoc.Item("tech_tips").ChildNodes()
                    tempNode = doc.ImportNode(x, True)
                    techTipsNode.AppendChild(tempNode)
                Next
                ' The save that follows is reached only when all four feeds loaded and every
                ' required field was present; it overwrites the previous cache file.
                root.AppendChild(techTipsNode)
            End If

            '===============================================================
            ' Save data
            '===============================================================

            doc.Save(c & Path.DirectorySeparatorChar & "ETABS 2013 StartPageFeed.xml")

        Catch ex As Exception
            ' Any other failure, such as a missing feed element or an error while writing the
            ' file, is ignored silently and leaves no new file.
            Exit Sub
        End Try
    End Sub

    'Determines whether a file path resolves to a location inside the given folder.
    Private Function isPathInFolder(ByVal folder As String, ByVal filePath As String) As Boolean
        ' Both paths are normalised with GetFullPath, which resolves "." and ".." segments, and
        ' then compared as a case-insensitive prefix. Adding a trailing separator to the base path
        ' stops "C:\data2\x.png" from passing as inside "C:\data". Any exception, such as one from
        ' invalid path characters, returns False.
        Try
            Dim basePath As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fullPath As String = Path.GetFullPath(filePath)
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads the configuration file, loads it into the shared configFile, then builds the
    ''' catalog from it. downloadConfigFile deletes any earlier copy first and may end the
    ''' application when the download fails, so Load reads only the newly downloaded file.
    ''' </summary>
    Public Sub downloadAndBuildProductCatalog(Optional ByRef productName As String = "")
        'Download config file to local drive, if this is not done then the product list will not appear.
        downloadConfigFile()

        Dim tempDir As String = Path.GetTempPath
        ' Uses the same temp-folder location that downloadConfigFile writes to.
        Dim filename As String = tempDir & "\" & configFilename
        configFile = New System.Xml.XmlDocument()
        ' With no resolver, loading the file does not fetch external DTDs or entities.
        configFile.XmlResolver = Nothing
        configFile.Load(filename)

        buildProductCatalog(configFile, productName)
    End Sub

    'Description: If there is a value for productName then it will only parse that product in the configFile. Otherwise, it will look at all the products in the configFile.
    Public Sub buildProductCatalog(ByRef doc As XmlDocument, Optional ByRef productName As String = "", Optional ByVal onlyLatest As Boolean = False)
        ' Rebuilds allProducts from /config/products/product. An entry is kept only when its
        ' available text is "true" and, if productName is non-empty, its name equals productName
        ' exactly, including case. It then scans /config/known-issues/product for a
        ' case-insensitive name match to set selectedKnownIssue.
        Dim nodes As XmlNodeList

        Try
            ' productName is passed ByRef, so a Nothing argument is also replaced with an empty
            ' string in the caller's variable.
            If productName Is Nothing Then
                productName = ""
            End If

            If allProducts Is Nothing Then
                allProducts = New Hashtable
            Else
                'Need to clear it out since this will be called a lot. Otherwise we will have products in the array multiple times.
                allProducts.Clear()
            End If

            ' An absolute XPath, so the document's root element must be "config".
            nodes = doc.SelectNodes("/config/products/product")

            'Loop through products in config file.
            For Each childNode As XmlNode In nodes
                'Check if the product is available.
                Try
                    ' Each product has its own Try block. An entry missing any required child
                    ' makes SelectSingleNode return Nothing and InnerText throw, and only that
                    ' entry is skipped.
                    Dim available As String = childNode.SelectSingleNode("available").InnerText.Trim()

                    'Load of all the product information.
                    If available.Equals("true") Then
                        Dim prodName As String = childNode.SelectSingleNode("name").InnerText.Trim()

                        'Check if there is a productName and if so then only add that product to the arraylist. Otherwise, add all products.
                        If ((productName.Equals("")) Or (Not productName.Equals("") And productName.Equals(prodName))) Then
                            ' Every child read below is required; a single missing element drops
                            ' the whole product through the inner handler.
                            Dim externalVersion As String = childNode.SelectSingleNode("external-version").InnerText.Trim()
                            Dim licenseVersion As String = childNode.SelectSingleNode("license-version").InnerText.Trim()
                            Dim internalVersion As String = childNode.SelectSingleNode("internal-version").InnerText.Trim()
                            Dim architecture As String = childNode.SelectSingleNode("architecture").InnerText.Trim()
                            Dim note As String = childNode.SelectSingleNode("note").InnerText.Trim()
                            Dim executable As String = childNode.SelectSingleNode("executable").InnerText.Trim()

                            ' Only the exact text "true" counts; values such as "True" or "1"
                            ' leave isLatest False.
                            Dim isLatestStr As String = childNode.SelectSingleNode("is-latest").InnerText.Trim()
                            Dim isLatest As Boolean = False
                            If isLatestStr.Equals("true") Then
                                isLatest = True
                            End If

                            'Record the file that will be used to check if installation registry key is intact.
                            Dim installDirectoryFile As String = childNode.SelectSingleNode("install-directory-file").InnerText.Trim()
                            Dim trialVersionExists As String = childNode.SelectSingleNode("trial-exists").InnerText.Trim()
                            Dim trialExists As Boolean = False
                            If trialVersionExists.Equals("true") Then
                                trialVersionExists = True
                            End If
                            Dim readme As String = childNode.SelectSingleNode("readme").InnerText.Trim()
                            Dim releaseNotes As String = childNode.SelectSingleNode("release-notes").InnerText.Trim()

                            'Add items to object that are associated with the standalone-installation element.
                            Dim standaloneInstallation As XmlNode = childNode.SelectSingleNode("standalone-installation")
                            Dim downloadPath As String = standaloneInstallation.SelectSingleNode("download-path").InnerText.Trim()
                            Dim downloadFile As String = standaloneInstallation.SelectSingleNode("download-file").InnerText.Trim()

                            Dim registryKey As String = standaloneInstallation.SelectSingleNode("registry-key").InnerText.Trim()


                            Dim headerImage As String = childNode.SelectSingleNode("header-image").InnerText.Trim()
                            Dim backgroundImage As String = childNode.SelectSingleNode("background-image").InnerText.Trim()

                            Dim featuresNodes As XmlNode = childNode.SelectSingleNode("features")

                            'Loop through all of the features for the product.
                            Dim nodes2 As XmlNodeList = featuresNodes.SelectNodes("feature")
                            Dim arrFeatures As ArrayList = New ArrayList
                            For Each childNode2 As XmlNode In nodes2
                                Dim tempFeature As New Feature(childNode2.SelectSingleNode("display-name").InnerText.Trim(), childNode2.SelectSingleNode("level").InnerText.Trim(), _
                                                                       childNode2.SelectSingleNode("code").InnerText.Trim())
                                arrFeatures.Add(tempFeature)
                            Next

                            ' Entries marked "64" are built only when isOS64Bit reports a 64-bit
                            ' system. Any other architecture value is treated as 32-bit and is
                            ' built on every system.
                            If (architecture.Equals("64")) Then
                                'We only add products to the array that are 64bit and the operating system running the wizard is 64bit.
                                'It is important to be able to differentiate the 32 and 64 bit versions since a user could be on a 64 machine
                                'and want to do a 32bit installation on it.
                                If isOS64Bit() Then
                                    'Instantiate product and add to arraylist.
                                    Dim tempProd As Product = New Product(prodName, externalVersion, licenseVersion, internalVersion, architecture, note, executable, _
                                                                                installDirectoryFile, downloadPath, downloadFile, registryKey, headerImage, backgroundImage, _
                                                                                arrFeatures, trialVersionExists, readme, releaseNotes, isLatest)
                                    ' With onlyLatest set, products not flagged as latest are
                                    ' dropped. A product whose successfullyCreated flag is False
                                    ' is dropped whether or not onlyLatest is set.
                                    If (((onlyLatest = False) Or (onlyLatest = True And tempProd.isLatest = True)) AndAlso tempProd.successfullyCreated = True) Then
                                        'Only add to the product list if the product is the latest product and if it was predefined.
                                        allProducts.Add(tempProd, tempProd)
                                    End If
                                End If
                            Else
                                'Engineering software product is 32bit.
                                Dim tempProd As Product = New Product(prodName, externalVersion, licenseVersion, internalVersion, architecture, note, executable, _
                                                                            installDirectoryFile, downloadPath, downloadFile, registryKey, headerImage, backgroundImage, _
                                                                            arrFeatures, trialVersionExists, readme, releaseNotes, isLatest)
                                ' The filter here matches the one in the 64-bit branch.
                                If (((onlyLatest = False) Or (onlyLatest = True And tempProd.isLatest = True)) AndAlso tempProd.successfullyCreated = True) Then
                                    'Only add to the product list if the product is the latest product and if it was predefined.
                                    allProducts.Add(tempProd, tempProd)
                                End If
                            End If
                        End If
                    End If
                Catch e As Exception
                    'Do nothing, so we can add remaining products that are available.
                End Try
            Next


            'Loop through known issues file and find known issues for the selected product.
            nodes = doc.SelectNodes("/config/known-issues/product")
            ' This loop uses the caller's productName, so an empty name matches only an entry
            ' whose name is also empty. When several entries match, the last one wins.
            For Each childNode As XmlNode In nodes
                Dim prodName As String = childNode.SelectSingleNode("name").InnerText.Trim()
                If productName.ToLower.Trim.Equals(prodName.ToLower.Trim) Then
                    'If the product being requested is in the known issues file then load its info.
                    Dim updated As String = childNode.SelectSingleNode("updated").InnerText.Trim()
                    Dim data As String = childNode.SelectSingleNode("data").InnerText.Trim()
                    selectedKnownIssue = New KnownIssue(prodName, data, updated)
                End If
            Next

        Catch e As Exception
            'Do nothing...
        End Try
    End Sub

    'Uses an XPath string to find and read the value of the node selected.
    'The final result of the query is stored in the s variable.
    Public Sub readConfigFile(ByRef doc As XmlDocument, ByRef query As String, ByRef s As String)
        ' Runs an XPath query and writes the text of each match's first child into s in turn, so s
        ' ends with the last match's value. With no matches, s keeps what the caller passed in. A
        ' match with no children makes Item(0) return Nothing and throw, which stops the loop and
        ' leaves the value from the previous match.
        Dim X As XmlNodeList
        Dim node As XmlNode
        Dim i As Integer

        Try
            X = doc.SelectNodes(query)
            i = 0
            For Each node In X
                s = node.ChildNodes.Item(0).InnerText
                i = i + 1
            Next
        Catch e As Exception
            'Do nothing
        End Try

    End Sub

    'Description: Downloads the configuration file to local machine temp directory.
    Public Sub downloadConfigFile()
        'Download installation-wizard-config.xml file to a temporary directory and parse its contents. 
        Dim tempDir As String = Path.GetTempPath
        ' Makes sure the folder path ends with a separator before the file name is joined to it.
        If (Not tempDir.EndsWith(Path.DirectorySeparatorChar)) Then
            tempDir = tempDir & "\"
        End If

        'If the configuration file already exists then delete it.
        If File.Exists(tempDir & "\" & configFilename) Then
            ' Deleting first means a stale copy from an earlier run can never be loaded in place
            ' of a new download.
            File.Delete(tempDir & "\" & configFilename)
        End If

        'Download it.
        Try
            ' This DownloadFile overload does not overwrite and throws if the destination exists,
            ' which the delete above prevents.
            My.Computer.Network.DownloadFile(installConfFileURL, tempDir & "\" & configFilename)
        Catch ex As Exception
            If MessageBox.Show("An error has been encountered while trying to download the configuration file needed to run. Please contact ZENLELIX Support or try again later. ", _
                                    "Configuration File Not Available", MessageBoxButtons.OK) = Windows.Forms.DialogResult.OK Then
                ' Environment.Exit ends the whole application from inside this helper, so when OK
                ' is returned no caller ever sees the failed download.
                Environment.Exit(0)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when offline, so an unreachable server is treated as meaning the product is
    ''' current. Otherwise it rebuilds the catalog for product. It returns True only when an entry
    ''' whose name contains product, ignoring case, is installed, has an installed version equal to
    ''' its internalVersion, and is flagged latest.
    ''' </summary>
    Public Function IsCurrentVersionInstalled(ByVal product As String) As Boolean
        ' check if there is internet connection
        Dim m As New SoftwareUpdatesForm("product")
        If Not IsConnected(m, server:="", showErrorMsg:=False, terminate:=False) Then
            ' No internet connection
            Return True
        Else
            m.Dispose()
        End If

        ' proceed as there is Internet connection
        If configFile Is Nothing Then Call downloadAndBuildProductCatalog(product) Else Call buildProductCatalog(configFile, product)

        ' The first call downloads the configuration; later calls reuse the cached configFile and
        ' only rebuild the catalog, so remote changes after the first download are not seen.
        Dim dict As System.Collections.IDictionaryEnumerator = allProducts.GetEnumerator()
        Dim aProduct As Product

        ' The catalog was already filtered to entries whose name equals product exactly, so the
        ' Contains check runs only on those entries.
        While dict.MoveNext()
            aProduct = CType(dict.Value, Product)
            ' And evaluates every operand, so isInstalled and currentlyInstalledVersion are called
            ' for each entry whatever the result of the name test.
            If aProduct.productName.ToLower.Contains(product.ToLower) And aProduct.isInstalled() And aProduct.currentlyInstalledVersion().Equals(aProduct.internalVersion) And aProduct.isLatest Then
                Return True
            End If
        End While
        Return False
    End Function

    ''' <summary>
    ''' Returns an empty string when offline, and Nothing when online but no matching entry is
    ''' flagged latest, so callers see two different "no answer" values. Otherwise it returns the
    ''' internalVersion of the first match in Hashtable enumeration order, which is not defined.
    ''' </summary>
    Public Function LatestVersion(ByVal product As String) As String
        ' check if there is internet connection
        Dim m As New SoftwareUpdatesForm("product")
        If Not IsConnected(m, server:="", showErrorMsg:=False, terminate:=False) Then
            ' No internet connection
            Return String.Empty
        Else
            m.Dispose()
        End If

        ' proceed as there is Internet connection
        If configFile Is Nothing Then Call downloadAndBuildProductCatalog(product) Else Call buildProductCatalog(configFile, product)

        Dim dict As System.Collections.IDictionaryEnumerator = allProducts.GetEnumerator()
        Dim aProduct As Product

        While dict.MoveNext()
            aProduct = CType(dict.Value, Product)

            ' Containment is case-insensitive here, although the catalog rebuild above already
            ' kept only exact name matches.
            If aProduct.productName.ToLower.Contains(product.ToLower) And aProduct.isLatest Then
                ' it is the latest version
                Return aProduct.internalVersion
            End If
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the updated text of the known-issues entry for product. It returns an empty string
    ''' when offline or when no entry matches.
    ''' </summary>
    Public Function LatestKnownIssuesDate(ByVal product As String) As String
        ' check if there is internet connection
        Dim m As New SoftwareUpdatesForm("product")
        If Not IsConnected(m, server:="", showErrorMsg:=False, terminate:=False) Then
            ' No internet connection
            Return String.Empty
        Else
            m.Dispose()
        End If

        ' proceed as there is Internet connection
        selectedKnownIssue = Nothing
        ' Because of the reset just above, a match left over from an earlier call for another
        ' product cannot be returned here.
        If configFile Is Nothing Then Call downloadAndBuildProductCatalog(product) Else Call buildProductCatalog(configFile, product)
        If selectedKnownIssue Is Nothing Then Return String.Empty

        ' knownIsusesUpdatedDate holds the "updated" text read from the matching known-issues
        ' entry.
        Return selectedKnownIssue.knownIsusesUpdatedDate

    End Function
End Module
