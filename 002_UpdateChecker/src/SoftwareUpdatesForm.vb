' Shows a grid of installed and replaceable software with their installed and catalog versions,
' and turns clicks on its notes and update cells into opened web pages or OnWizardLinkClick
' events. A mode string passed to the constructor, "wizard" or "product", picks the columns, which
' rows appear, the click actions, the sort column and which extra controls show. Construction
' reads the screen DPI into whole-number factors, scales the controls, then builds the columns;
' checkForSoftwareUpdates must run after that to fill rows from the product catalog and the shared
' Utilities.allInstalledProducts list. Hover handlers restyle the two link columns and keep a
' cell's former colors in fields until the pointer leaves.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class SoftwareUpdatesForm
    ''' <summary>
    ''' Hover state shared by CellMouseEnter and CellMouseLeave: the cell last entered in column 3
    ''' or 4 and its colors before highlighting, which the leave handler puts back. It stays Nothing
    ''' until the pointer first enters one of those columns.
    ''' </summary>
    Dim previouscell As DataGridViewCell
    Dim previousBackColor As Color
    Dim previousForeColor As Color
    ''' <summary>
    ''' Mode chosen at construction. The code compares it to "wizard" and "product" exactly, case
    ''' included, in column setup, click handling, row filtering and sorting.
    ''' </summary>
    Private type As String
    ''' <summary>
    ''' Listeners get a WizardEventArgs whose action string names the request: "update product"
    ''' (with product set), "show lm readme", "show lmutil readme" or "update lm and lmutil". The
    ''' form does nothing further with these requests itself.
    ''' </summary>
    Public Delegate Sub WizardEventHandler(ByVal sender As Object, ByVal args As WizardEventArgs)
    Public Event OnWizardLinkClick As WizardEventHandler
    ''' <summary>
    ''' Whole-number DPI factors (screen DPI over 96, rounded by CInt). Sizes, positions and column
    ''' widths on the form are multiplied by them.
    ''' </summary>
    Private dpiScaleX As Integer, dpiScaleY As Integer

#Region "form display"
    Public Sub New(ByVal t As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeDPIScale()
        ' StandardForm runs before the grid's columns exist, since initializeUpdatesDataGrid
        ' scales their widths itself. type must be set before initializeUpdatesDataGrid, which
        ' reads it. The DPI factors must exist before it sets column widths.
        StandardForm(Me)
        type = t
        initializeUpdatesDataGrid()

    End Sub

    ''' <summary>
    ''' The form's own size is scaled here at Load, separately from the child controls scaled in the
    ''' constructor. At a factor of 2, a 400 by 300 form becomes 800 by 600; at a factor of 1
    ''' nothing changes.
    ''' </summary>
    Private Sub SoftwareUpdatesForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Height *= dpiScaleY
        Me.Width *= dpiScaleX
    End Sub

    ''' <summary>
    ''' Column order matters: the click and hover handlers address the notes column as index 3 and
    ''' the update column as index 4, and the sort uses indices 0 and 2. Inserting a column
    ''' elsewhere shifts those meanings. Rows are cleared first so the grid starts empty.
    ''' </summary>
    Public Sub initializeUpdatesDataGrid()

        '-----------------clear rows
        updatesDataGridView.Rows.Clear()

        With Me.updatesDataGridView
            '---------------define columns
            .Columns.Add("zenlelix software", "Software and Utilities")
            .Columns.Add("version installed", "Installed Version")
            .Columns("version installed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Add("update available", "Latest Version")
            .Columns("update available").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The two modes give the first and notes columns different widths that sum to the same
            ' total. 270+70 and 230+110 are both 340, so with the fixed 115+105+120 the grid is
            ' 680 units times dpiScaleX wide in either mode.
            If type.Equals("wizard") Then
                .Columns.Add("view notes", "Readme")
                .Columns("view notes").Width = (70 * dpiScaleX)
                .Columns("zenlelix software").Width = (270 * dpiScaleX)
            ElseIf type.Equals("product") Then
                .Columns.Add("view notes", "Release Notes")
                .Columns("view notes").Width = (110 * dpiScaleX)
                .Columns("zenlelix software").Width = (230 * dpiScaleX)
            End If
            .Columns("view notes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns.Add("update", "Update Available")

            '-------define column widths
            .Columns("version installed").Width = (115 * dpiScaleX)
            .Columns("update available").Width = (105 * dpiScaleX)
            .Columns("update").Width = (120 * dpiScaleX)

            '--------define cell alignment
            .Columns("update").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            '------------------hide row headers
            .RowHeadersVisible = False

            '------------------define overall datagrid columns
            .ColumnHeadersDefaultCellStyle.Font = New Font(DefaultFont, FontStyle.Bold)

        End With

        ' The do-not-check box is offered only in product mode. There, checkForSoftwareUpdates
        ' later decides whether the known-issues button shows. In any other mode the button is
        ' hidden here, and nothing in this form shows it again.
        If type.Equals("product") Then
            doNotCheckAgainCB.Visible = True
        Else
            doNotCheckAgainCB.Visible = False
            knownIssuesButton.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' A click in column 3 opens the row Product's readme URL (wizard) or release-notes URL
    ''' (product). A click in column 4 acts on the update cell's text and the mode. Header clicks
    ''' (row -1) and cells with DarkGray text are ignored. Any exception inside a Try drops to its
    ''' Catch, which raises an OnWizardLinkClick action instead of opening a page; this includes the
    ''' cast failing because column 0 holds something other than a Product.
    ''' </summary>
    Private Sub updateDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles updatesDataGridView.CellClick
        If e.ColumnIndex = 3 And e.RowIndex <> -1 Then
            Try
                Dim cell As DataGridViewCell = updatesDataGridView.Rows(e.RowIndex).Cells(3)
                Dim cellStyleColor As Color = cell.Style.ForeColor
                If Not cellStyleColor.Equals(Color.DarkGray) Then
                    Dim selectedProduct As Product = CType(updatesDataGridView.Rows(e.RowIndex).Cells(0).Value, Product)
                    If type.Equals("wizard") Then
                        System.Diagnostics.Process.Start(selectedProduct.readMeURL)
                    ElseIf type.Equals("product") Then
                        System.Diagnostics.Process.Start(selectedProduct.releaseNotesURL)
                    End If
                End If
            Catch ex As Exception
                ' Fallback for rows not backed by a Product. The text of column 0 picks the
                ' action: "show lmutil readme" when it contains "Utilities", otherwise "show lm
                ' readme".
                Dim cell As DataGridViewCell = updatesDataGridView.Rows(e.RowIndex).Cells(0)
                Dim zenlelixSoftware As String = updatesDataGridView.Rows(e.RowIndex).Cells(0).Value.ToString()

                If zenlelixSoftware.Contains("Utilities") Then
                    Dim args As New WizardEventArgs
                    args.action = "show lmutil readme"
                    RaiseEvent OnWizardLinkClick(Me, args)
                Else
                    Dim args As New WizardEventArgs
                    args.action = "show lm readme"
                    RaiseEvent OnWizardLinkClick(Me, args)
                End If
            End Try

        ElseIf e.ColumnIndex = 4 And e.RowIndex <> -1 Then
            Try
                Dim cell As DataGridViewCell = updatesDataGridView.Rows(e.RowIndex).Cells(4)
                Dim cellStyleColor As Color = cell.Style.ForeColor
                If Not cellStyleColor.Equals(Color.DarkGray) Then
                    Dim selectedProduct As Product = CType(updatesDataGridView.Rows(e.RowIndex).Cells(0).Value, Product)
                    ' The Contact Sales text comes from the replacement rows built in
                    ' checkForSoftwareUpdates and takes precedence over the mode. Otherwise wizard
                    ' mode hands the Product to listeners, and product mode opens the installation
                    ' page with the system's default handler.
                    If cell.Value.Equals("Contact Sales") Then
                        System.Diagnostics.Process.Start("http://www.vendor.example/sales")
                    ElseIf type.Equals("wizard") Then
                        Dim args As New WizardEventArgs
                        args.product = selectedProduct
                        args.action = "update product"
                        RaiseEvent OnWizardLinkClick(Me, args)
                    ElseIf type.Equals("product") Then
                        System.Diagnostics.Process.Start("http://www.vendor.example/go/installation-wizard")

                    End If
                End If


            Catch ex As Exception
                ' Any failure in the update column sends "update lm and lmutil" to listeners.
                ' Examples are a first cell that is not a Product, or a cell whose Value is
                ' Nothing.
                Dim args As New WizardEventArgs
                args.action = "update lm and lmutil"
                RaiseEvent OnWizardLinkClick(Me, args)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the form, its grid rows and the doNotCheck checkbox state stay
    ''' with the instance for the caller to read.
    ''' </summary>
    Private Sub updatesCloseButton_Click(sender As Object, e As EventArgs) Handles updatesCloseButton.Click
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Highlights clickable link cells (dark blue for notes, green for update) and switches to a
    ''' hand cursor. The cell and its original colors are saved even when it is greyed out, so the
    ''' leave handler can restore them without checking.
    ''' </summary>
    Private Sub updatesDataGridView_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles updatesDataGridView.CellMouseEnter
        If e.ColumnIndex = 3 And e.RowIndex <> -1 Then

            Dim cell As DataGridViewCell = updatesDataGridView.Rows(e.RowIndex).Cells(3)
            previouscell = cell
            previousBackColor = cell.Style.BackColor
            previousForeColor = cell.Style.ForeColor

            If Not cell.Style.ForeColor.Equals(Color.DarkGray) Then
                Me.Cursor = Cursors.Hand
                cell.Style.BackColor = Color.DarkBlue
                cell.Style.ForeColor = Color.White

            End If
        ElseIf e.ColumnIndex = 4 And e.RowIndex <> -1 Then
            Dim cell As DataGridViewCell = updatesDataGridView.Rows(e.RowIndex).Cells(4)
            previouscell = cell
            previousBackColor = cell.Style.BackColor
            previousForeColor = cell.Style.ForeColor

            If Not cell.Style.ForeColor.Equals(Color.DarkGray) Then
                Me.Cursor = Cursors.Hand
                cell.Style.BackColor = Color.Green
                cell.Style.ForeColor = Color.White

            End If
        End If
    End Sub

    Private Sub updatesDataGridView_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles updatesDataGridView.CellMouseLeave
        If e.ColumnIndex = 3 And e.RowIndex <> -1 Then
            Dim cell As DataGridViewCell = updatesDataGridView.Rows(e.RowIndex).Cells(3)
            ' Restores from the saved fields rather than from the cell in e, relying on
            ' CellMouseEnter having fired for the same cell first. The cursor is reset after
            ' leaving a cell in any column.
            previouscell.Style.BackColor = previousBackColor
            previouscell.Style.ForeColor = previousForeColor
        ElseIf e.ColumnIndex = 4 And e.RowIndex <> -1 Then
            Dim cell As DataGridViewCell = updatesDataGridView.Rows(e.RowIndex).Cells(4)
            previouscell.Style.BackColor = previousBackColor
            previouscell.Style.ForeColor = previousForeColor
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub updatesDataGridView_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles updatesDataGridView.SortCompare
        ' Every column sorts by the text of its values, using String.CompareTo's culture-aware
        ' comparison. Versions therefore compare character by character, so "10.0" sorts before
        ' "9.1". Column 0 sorts by the Product's ToString text.
        e.SortResult = (e.CellValue1.ToString()).CompareTo(e.CellValue2.ToString())
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Fills the grid from a catalog Hashtable, using only its Product values. A first pass
    ''' rebuilds the shared Utilities.allInstalledProducts list, which the second pass needs to find
    ''' replacement products. Rows are appended to whatever the grid already holds; only
    ''' initializeUpdatesDataGrid clears them. Returns True when a shown installed product's catalog
    ''' version differs from its installed version. anySoftwareInstalled is set True when an
    ''' installed product passes the filter, and is never reset to False here.
    ''' </summary>
    Public Function checkForSoftwareUpdates(ByRef allProducts As Hashtable, Optional ByRef anySoftwareInstalled As Boolean = False, Optional ByVal showOnlyNewerProducts As Boolean = False) As Boolean

        Dim allProductsEnumerator As IDictionaryEnumerator
        Dim newerVersionsAvailable As Boolean = False

        ' Build list of currently installed software and utilities

        Utilities.allInstalledProducts = New ArrayList()

        allProductsEnumerator = allProducts.GetEnumerator()
        While allProductsEnumerator.MoveNext()
            Dim product2 As Product = CType(allProductsEnumerator.Value, Product)
            If product2.isInstalled() Then
                Utilities.allInstalledProducts.Add(product2)
            End If
        End While

        ' Go through all products in catalog and show only the products that are installed or ones that can be installed instead of currently installed products

        allProductsEnumerator = allProducts.GetEnumerator()
        While allProductsEnumerator.MoveNext()
            Dim product As Product = CType(allProductsEnumerator.Value, Product)

            If (product.isInstalled()) Then ' Show installed software and utilities
                ' With showOnlyNewerProducts False every installed product passes. With it True,
                ' only those whose isNewerThanCurrentlyInstalledVersion is True pass.
                If (Not showOnlyNewerProducts) Or (showOnlyNewerProducts And product.isNewerThanCurrentlyInstalledVersion()) Then
                    anySoftwareInstalled = True
                    ' Product mode lists every installed product that passed. Wizard mode lists
                    ' only those flagged isLatest, so each wizard row built here starts as "Update
                    ' Now".
                    If ((type.Equals("product")) Or (type.Equals("wizard") And product.isLatest)) Then
                        updatesDataGridView.Rows.Add()
                        Dim row As DataGridViewRow = updatesDataGridView.Rows(updatesDataGridView.Rows.Count - 1)
                        row.Cells("zenlelix software").Value = product
                        row.Cells("version installed").Value = product.currentlyInstalledVersion
                        row.Cells("update available").Value = product.internalVersion
                        row.Cells("view notes").Value = "View"

                        If (product.isLatest) Then
                            row.Cells("update").Value = "Update Now"
                            row.Cells("update").Style.ForeColor = Color.Green
                        Else
                            row.Cells("update").Value = ""
                            row.Cells("update").Style.BackColor = Color.LightGray
                            row.Cells("update").Style.ForeColor = Color.DarkGray
                        End If
                        ' This check runs after the isLatest branch and overrides it. An entry
                        ' whose trimmed versions match, say installed "4.2 " against catalog
                        ' "4.2", becomes a greyed "Latest Installed" cell. Any mismatch sets the
                        ' return value True, even for a non-latest entry whose update cell stays
                        ' blank.
                        If (product.currentlyInstalledVersion.Trim().Equals(product.internalVersion.Trim())) Then
                            row.Cells("update").Style.BackColor = Color.LightGray
                            row.Cells("update").Style.ForeColor = Color.DarkGray
                            row.Cells("update").Value = "Latest Installed"
                        Else
                            newerVersionsAvailable = True
                        End If
                    End If
                End If
            Else
                ' A product that is not installed is shown only as a replacement. It must be
                ' isLatest, newer than some installed product, share that product's name ignoring
                ' case and surrounding spaces, and carry a different internal version. Exit For
                ' stops at the first match, so one catalog entry yields at most one row. These
                ' rows ignore showOnlyNewerProducts and the mode, and always offer "Contact
                ' Sales".
                Dim i As Integer
                For i = 0 To Utilities.allInstalledProducts.Count - 1 Step 1
                    Dim installedProduct As Product = CType(Utilities.allInstalledProducts(i), Product)

                    ' Show replacement products
                    If (product.isLatest And product.isNewerThan(installedProduct) _
                        And product.productName.ToLower().Trim().Equals(installedProduct.productName.ToLower().Trim()) And
                        Not product.internalVersion.ToLower().Trim().Equals(installedProduct.internalVersion.ToLower().Trim())) Then

                        updatesDataGridView.Rows.Add()
                        Dim row As DataGridViewRow = updatesDataGridView.Rows(updatesDataGridView.Rows.Count - 1)
                        row.Cells("zenlelix software").Value = product
                        row.Cells("version installed").Value = product.currentlyInstalledVersion
                        row.Cells("update available").Value = product.internalVersion
                        row.Cells("view notes").Value = "View"
                        row.Cells("update").Value = "Contact Sales"
                        row.Cells("update").Style.ForeColor = Color.Green
                        Exit For
                    End If
                Next i
            End If
        End While

        ' Hashtable enumeration gives no set order, so the final sort fixes it. Product mode sorts
        ' by Latest Version text and wizard mode by product text, both through the SortCompare
        ' handler.
        If type.Equals("product") Then
            updatesDataGridView.Sort(updatesDataGridView.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
            ' The known-issues button shows whenever Utilities.selectedKnownIssue is set. The date
            ' label shows only if its date text parses; otherwise it keeps the visibility it had.
            If Utilities.selectedKnownIssue Is Nothing Then
                knownIssuesButton.Visible = False
                lastUpdatedLabel.Visible = False
            Else
                knownIssuesButton.Visible = True
                Dim dateValue As DateTime
                If DateTime.TryParse(Utilities.selectedKnownIssue.knownIsusesUpdatedDate, dateValue) Then
                    lastUpdatedLabel.Text = "Last updated on " + dateValue.ToShortDateString()
                    lastUpdatedLabel.Visible = True
                End If
            End If
        ElseIf type.Equals("wizard") Then
            updatesDataGridView.Sort(updatesDataGridView.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        End If

        Return newerVersionsAvailable
    End Function

    ''' <summary>
    ''' Calls Utilities.downloadAndBuildProductCatalog, passing productName by reference, only while
    ''' Utilities.allProducts is Nothing. It then fills the grid from that shared catalog. Once the
    ''' catalog is set, later calls reuse it without calling the builder again.
    ''' </summary>
    Public Function checkForSoftwareUpdates(Optional ByRef anySoftwareInstalled As Boolean = False, Optional ByRef productName As String = "", Optional ByVal showOnlyNewerProducts As Boolean = False) As Boolean

        If Utilities.allProducts Is Nothing Then
            Utilities.downloadAndBuildProductCatalog(productName)
        End If

        Return checkForSoftwareUpdates(Utilities.allProducts, anySoftwareInstalled, showOnlyNewerProducts)

    End Function

#End Region

#Region "properties"
    ''' <summary>
    ''' Reads and writes the checkbox itself, so setting it before the form is shown pre-checks the
    ''' box the user sees.
    ''' </summary>
    Public Property doNotCheck As Boolean
        Get
            Return doNotCheckAgainCB.Checked
        End Get
        Set(ByVal value As Boolean)
            doNotCheckAgainCB.Checked = value
        End Set
    End Property

    Public Property knownIssuesButtonText As String
        Get
            Return knownIssuesButton.Text
        End Get
        Set(ByVal value As String)
            knownIssuesButton.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Re-raises args with this form as sender, so OnWizardLinkClick listeners see a forwarded
    ''' request as coming from this form.
    ''' </summary>
    Private Sub WizardLinkClicked(ByVal sender As Object, ByVal args As WizardEventArgs)
        RaiseEvent OnWizardLinkClick(Me, args)
    End Sub
#End Region

#Region "hyperlinks"
    Private Sub updatesTitleLabel_Click(sender As Object, e As EventArgs) Handles updatesTitleLabel.Click
    End Sub


    ''' <summary>
    ''' Opens the known-issues page only when a known issue is selected. checkForSoftwareUpdates
    ''' hides the button when none is selected, and this Nothing check still guards a click if the
    ''' selection is cleared later.
    ''' </summary>
    Private Sub knownIssuesButton_Click(sender As Object, e As EventArgs) Handles knownIssuesButton.Click
        If Not Utilities.selectedKnownIssue Is Nothing Then
            System.Diagnostics.Process.Start(Utilities.selectedKnownIssue.knownIssuesURL)
        End If
    End Sub
#End Region

#Region "form formatting"

    <DllImport("USER32", EntryPoint:="GetDC", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function GetDC(ByVal hwnd As Integer) As Integer
    End Function

    <DllImport("gdi32", EntryPoint:="GetDeviceCaps", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function GetDeviceCaps(ByVal hDC As Integer, ByVal iCapabilitiy As Integer) As Integer
    End Function

    <DllImport("USER32", EntryPoint:="ReleaseDC", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function ReleaseDC(ByVal hwnd As Integer, ByVal hDC As Integer) As Integer
    End Function

    ''' <summary>
    ''' Reads the screen's DPI through a Graphics for the desktop and divides by 96, the 100%
    ''' baseline. CInt rounds to a whole number, going to even on .5: 96 gives 1, 120 gives 1.25 and
    ''' so 1, 144 gives 1.5 and so 2, 192 gives 2. Only whole multiples are ever applied to the
    ''' layout.
    ''' </summary>
    Public Sub InitializeDPIScale()
        Dim LOGPIXELSX As Integer = 88
        Dim LOGPIXELSY As Integer = 90
        ' The screen's Graphics has to be disposed below.
        Dim hDC As Graphics = Graphics.FromHwnd(IntPtr.Zero)
        dpiScaleX = CInt(hDC.DpiX / 96.0)
        dpiScaleY = CInt(hDC.DpiY / 96.0)
        hDC.Dispose()
    End Sub

    ''' <summary>
    ''' Walks parent.Controls recursively, multiplying each recognised control's width and left by
    ''' dpiScaleX and its height and top by dpiScaleY. Child positions are relative to their
    ''' container, and the container is already scaled, so scaling each level's Left and Top
    ''' reproduces the whole layout at the larger size. Matching uses TypeOf, so derived types are
    ''' handled by their base type's block, such as a TabPage as a Panel or a LinkLabel as a Label.
    ''' Returns True in every case.
    ''' </summary>
    Private Function StandardForm(ByVal parent As Control) As Boolean

        Dim ctl As Control

        For Each ctl In parent.Controls
            'Handle GroupBoxes
            If TypeOf ctl Is GroupBox Then
                With CType(ctl, GroupBox)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle Panels
            If TypeOf ctl Is Panel Then
                With CType(ctl, Panel)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle buttons
            If TypeOf ctl Is Button Then
                With CType(ctl, Button)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle Radio buttons

            If TypeOf ctl Is RadioButton Then
                With CType(ctl, RadioButton)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle checkboxes
            If TypeOf ctl Is CheckBox Then
                With CType(ctl, CheckBox)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle combo boxes
            If TypeOf ctl Is ComboBox Then
                With CType(ctl, ComboBox)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                    ' Combo boxes don't support enabled property = False so their text color should not have
                    ' been set to be gray in designer. Instead it should be set to blue in designer to be
                    ' consistent with other controls. Following line of code changes the color to blue.
                    .ForeColor = SystemColors.ControlText
                End With
            End If

            'Handle Labels
            If TypeOf ctl Is Label Then
                With CType(ctl, Label)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle TextBoxes
            If TypeOf ctl Is TextBox Then
                With CType(ctl, TextBox)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle RichTextboxes
            If TypeOf ctl Is RichTextBox Then
                With CType(ctl, RichTextBox)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle dataGridViews
            If TypeOf ctl Is DataGridView Then
                With CType(ctl, DataGridView)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                    For i As Integer = 0 To .Columns.Count - 1
                        .Columns(i).Width = .Columns(i).Width * dpiScaleX
                    Next
                End With
            End If

            'Handle DataGrid
            If TypeOf ctl Is DataGrid Then
                With CType(ctl, DataGrid)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle Tab Controls
            If TypeOf ctl Is TabControl Then
                With CType(ctl, TabControl)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle Picture Boxes
            If TypeOf ctl Is PictureBox Then
                With CType(ctl, PictureBox)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle Listboxes
            If TypeOf ctl Is ListBox Then
                With CType(ctl, ListBox)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                    ' List boxes also get a horizontal scrollbar, so entries wider than the scaled
                    ' box can still be read.
                    .HorizontalScrollbar = True
                End With
            End If

            'Handle treeview
            If TypeOf ctl Is TreeView Then
                With CType(ctl, TreeView)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle numeric updowns
            If TypeOf ctl Is NumericUpDown Then
                With CType(ctl, NumericUpDown)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle HScrollbars
            If TypeOf ctl Is HScrollBar Then
                With CType(ctl, HScrollBar)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle VScrollbars
            If TypeOf ctl Is VScrollBar Then
                With CType(ctl, VScrollBar)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle Tracbars
            If TypeOf ctl Is TrackBar Then
                ' TrackBar height is left unscaled; only its width and position change.
                With CType(ctl, TrackBar)
                    .Width = .Width * dpiScaleX
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle Binding Navigators
            If TypeOf ctl Is BindingNavigator Then
                With CType(ctl, BindingNavigator)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                    ' Since dpiScaleX is a whole number, this test means a factor of 2 or more.
                    ' The navigator's own padding is copied with only its left side set to 28,
                    ' then given to the count item.
                    If dpiScaleX > 1.01 Then
                        Dim padd As Padding = .Padding
                        padd.Left = 28
                        .CountItem.Padding = padd
                    End If

                End With
            End If

            'Handle PropertyGrids
            If TypeOf ctl Is PropertyGrid Then
                With CType(ctl, PropertyGrid)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            'Handle ProgressBars
            If TypeOf ctl Is ProgressBar Then
                With CType(ctl, ProgressBar)
                    .Width = .Width * dpiScaleX
                    .Height = .Height * dpiScaleY
                    .Left = .Left * dpiScaleX
                    .Top = .Top * dpiScaleY
                End With
            End If

            ' Recursion descends into any control with children, including controls whose own type
            ' matched none of the blocks above and so were not resized.
            If ctl.Controls.Count > 0 Then
                StandardForm(ctl)
            End If

        Next

        Return (True)

    End Function

#End Region

End Class
