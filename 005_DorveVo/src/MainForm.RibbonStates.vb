' Sets the enabled state of the main form's ribbon controls from program state, which it reads
' through string-keyed boolean callbacks on CallBackObjectRibbon. SetBridgeRibbonItems is the
' entry point. It stops unless the program reports it is initialized and not active. It then
' either disables nearly everything when no model is open, or enables the orb entries and all
' panels and hands each tab to its own SetBridgeRibbon routine, passing pw through unchanged.
' SetBridgeRibbonOrb runs in that chain after the orb entries are turned on and narrows the video
' and language entries to what the current state allows. Ribbon redraw is suspended while states
' change and resumed once they are set.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports System.runtime.InteropServices
Imports DorveVo.ExtensionMethods
Imports Microsoft.Win32
Imports ZENLELIXRibbon
Imports System.Threading

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' pw is not read here; it is only passed unchanged to each per-tab routine.
    ''' </summary>
    Private Sub SetBridgeRibbonItems(ByVal pw As Integer)

        ' Defaults to False, so a failed callback leaves the ribbon untouched, just as an
        ' uninitialized program does.
        Dim ProgramInit As Boolean = False
        Try
            CallBackObjectRibbon.RibbonCallBackBoolean("GetProgramInitialized", ProgramInit)
        Catch ex As Exception
            ' Callback errors are shown only when the build is not marked for release; otherwise
            ' they are ignored and the default value stands.
            If xApplication.ProgramForRelease = False Then Call PgmMsgBox(ex)
        End Try
        If ProgramInit = False Then Exit Sub
        '........................

        Dim ProgramStatus As Boolean = True
        ' These defaults decide the outcome when a callback throws: ProgramStatus stays True,
        ' which exits below without changes, and ModelIsOpen staying False would select the
        ' closed-model layout.
        Dim ModelIsOpen As Boolean = False
        Dim AnalysisModelReady As Boolean = False
        Try
            CallBackObjectRibbon.RibbonCallBackBoolean("GetProgramActive", ProgramStatus)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetModelOpen", ModelIsOpen)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetAnalysisModelReady", AnalysisModelReady)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call PgmMsgBox(ex)
        End Try
        ' While the program reports itself active, the ribbon is left as it is; this check comes
        ' before SuspendUpdating, so the early exit needs no matching resume.
        If ProgramStatus = True Then Exit Sub

        ' Suspends redraw so the many Enabled changes below appear together when updating resumes.
        Ribbon1.SuspendUpdating()
        '........................

        Dim orbMenu As RibbonOrbMenuItem

        Try

            ' With no model open, every panel and item on every tab is disabled first, then the
            ' few entries usable without a model are switched back on.
            If ModelIsOpen = False Then
                For i As Integer = 0 To Me.Ribbon1.Tabs.Count - 1
                    For j As Integer = 0 To Me.Ribbon1.Tabs(i).Panels.Count - 1
                        Me.Ribbon1.Tabs(i).Panels(j).Enabled = False
                        For k As Integer = 0 To Me.Ribbon1.Tabs(i).Panels(j).Items.Count - 1
                            Me.Ribbon1.Tabs(i).Panels(j).Items(k).Enabled = False
                            ' Items named Group hold child items the outer loop does not reach, so
                            ' those are disabled one by one; TryCast yields Nothing for an item of
                            ' that name that is not a RibbonItemGroup, and it is then skipped.
                            If Me.Ribbon1.Tabs(i).Panels(j).Items(k).Name = "Group" Then
                                Dim g As RibbonItemGroup = TryCast(Me.Ribbon1.Tabs(i).Panels(j).Items(k), RibbonItemGroup)

                                If g IsNot Nothing Then
                                    For p As Integer = 0 To g.Items.Count - 1
                                        g.Items(p).Enabled = False
                                    Next p
                                End If

                            End If
                        Next k
                    Next j
                Next i

                'Special cases
                '-----------------------------

                'Orb
                '....
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbNew").Enabled = True
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbOpen").Enabled = True
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSave").Enabled = False
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSaveAs").Enabled = False

                ' Import stays reachable without a model but its LandXML entry is off; Export is
                ' off along with each of its entries.
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbImport").Enabled = True
                orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbImport"), RibbonOrbMenuItem)
                orbMenu.DropDownItems.Item("OrbImportLandXML").Enabled = False
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbExport").Enabled = False
                orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbExport"), RibbonOrbMenuItem)
                orbMenu.DropDownItems.Item("OrbExportText").Enabled = False
                orbMenu.DropDownItems.Item("OrbExportExcel").Enabled = False
                orbMenu.DropDownItems.Item("OrbExportAccess").Enabled = False
                orbMenu.DropDownItems.Item("OrbExportCIS2").Enabled = False
                orbMenu.DropDownItems.Item("OrbExportAutoCad").Enabled = False
                orbMenu.DropDownItems.Item("OrbExportIFC").Enabled = False
                orbMenu.DropDownItems.Item("OrbExportIGES").Enabled = False

                orbMenu.DropDownItems.Item("OrbExportPerform3D").Enabled = False
                orbMenu.DropDownItems.Item("OrbExportPerform3DStructure").Enabled = False

                ' Batch files stay available without a model, while the print, report, picture and
                ' settings menus and all their entries are off.
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbBatchFile").Enabled = True
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPrint").Enabled = False
                orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPrint"), RibbonOrbMenuItem)
                orbMenu.DropDownItems.Item("OrbPrintGraphics").Enabled = False
                orbMenu.DropDownItems.Item("OrbPrintTables").Enabled = False
                orbMenu.DropDownItems.Item("OrbPrintSetup").Enabled = False
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbReport").Enabled = False
                orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbReport"), RibbonOrbMenuItem)
                orbMenu.DropDownItems.Item("OrbReportCreate").Enabled = False
                orbMenu.DropDownItems.Item("OrbReportSetup").Enabled = False
                orbMenu.DropDownItems.Item("OrbReportAdvanced").Enabled = False

                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPictures").Enabled = False
                orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPictures"), RibbonOrbMenuItem)
                orbMenu.DropDownItems.Item("OrbPictureBitmapEntireScreen").Enabled = False
                orbMenu.DropDownItems.Item("OrbPictureBitmapMainWindow").Enabled = False
                orbMenu.DropDownItems.Item("OrbPictureBitmapCurrentWindowWithTitlebar").Enabled = False
                orbMenu.DropDownItems.Item("OrbPictureBitmapCurrentWindowWithoutTitlebar").Enabled = False
                orbMenu.DropDownItems.Item("OrbPictureMetafile").Enabled = False

                orbMenu.DropDownItems.Item("OrbPictureVideoMultstep").Enabled = False
                orbMenu.DropDownItems.Item("OrbPictureVideoCyclic").Enabled = False

                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSettings").Enabled = False
                orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSettings"), RibbonOrbMenuItem)
                orbMenu.DropDownItems.Item("OrbSettingsUnits").Enabled = False
                orbMenu.DropDownItems.Item("OrbSettingsTolerances").Enabled = False
                orbMenu.DropDownItems.Item("OrbSettingsDatabaseSettings").Enabled = False
                orbMenu.DropDownItems.Item("OrbSettingsColorSettings").Enabled = False
                orbMenu.DropDownItems.Item("OrbSettingsOtherSettings").Enabled = False
                orbMenu.DropDownItems.Item("OrbSettingsProjectInformation").Enabled = False
                orbMenu.DropDownItems.Item("OrbSettingsCommentsAndLog").Enabled = False

                ' The language menu follows whether an external resource file exists. With it
                ' available and UseExternalResourceFile True, English is enabled and Chinese
                ' disabled; with UseExternalResourceFile False it is the reverse; with no file
                ' both are off.
                Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbLanguage").Enabled = ExternalResourceFileAvailable
                orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbLanguage"), RibbonOrbMenuItem)
                orbMenu.DropDownItems.Item("OrbLanguageEnglish").Enabled = ExternalResourceFileAvailable And UseExternalResourceFile
                orbMenu.DropDownItems.Item("OrbLanguageChinese").Enabled = ExternalResourceFileAvailable And (Not UseExternalResourceFile)

                '..................
                'Quick Access Toolbar
                '..................
                Ribbon1.QuickAccessToolbar.Enabled = False
                ' Each toolbar button is disabled as well as the toolbar itself.
                For k As Integer = 0 To Me.Ribbon1.QuickAccessToolbar.Items.Count - 1
                    Me.Ribbon1.QuickAccessToolbar.Items(k).Enabled = False
                Next k


                ' This runs after the blanket disable above, so the Advanced tab's Tools items end
                ' up enabled even when no model is open.
                For k As Integer = 0 To Me.Ribbon1.Tabs.Item("Advanced").Panels.Item("Tools").Items.Count - 1
                    Me.Ribbon1.Tabs.Item("Advanced").Panels.Item("Tools").Items(k).Enabled = True
                Next k


                ' Both lock indicators are refreshed: the ribbon button from
                ' SetModelLockImage(True) and the Quick Access copy from SetModelLockImage(False),
                ' the latter only if the cast yields a button.
                Ribbon1.Tabs.Item("Analysis").Panels.Item("Lock").Items.Item("ModelLock").Image = SetModelLockImage(True)
                Dim b As RibbonButton = CType(Ribbon1.QuickAccessToolbar.Items.Item("OrbQuickModelLock"), RibbonButton)
                If b IsNot Nothing Then
                    b.SmallImage = SetModelLockImage(False)
                End If

                ' This branch resumes updating and returns here, so the graphics refresh further
                ' down runs only when a model is open.
                Ribbon1.ResumeUpdating()
                Exit Sub
            End If
            '------------------
            'Special cases
            '-----------------------------

            'Orb
            '....
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbNew").Enabled = True
            ' With a model open, every orb entry is turned on except where state decides: the
            ' Perform3D exports below, plus the video and language entries, which
            ' SetBridgeRibbonOrb sets afterwards.
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbOpen").Enabled = True
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSave").Enabled = True
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSaveAs").Enabled = True


            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbImport").Enabled = True
            orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbImport"), RibbonOrbMenuItem)
            orbMenu.DropDownItems.Item("OrbImportLandXML").Enabled = True
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbExport").Enabled = True
            orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbExport"), RibbonOrbMenuItem)
            orbMenu.DropDownItems.Item("OrbExportText").Enabled = True
            orbMenu.DropDownItems.Item("OrbExportExcel").Enabled = True
            orbMenu.DropDownItems.Item("OrbExportAccess").Enabled = True
            orbMenu.DropDownItems.Item("OrbExportCIS2").Enabled = True
            orbMenu.DropDownItems.Item("OrbExportAutoCad").Enabled = True
            orbMenu.DropDownItems.Item("OrbExportIFC").Enabled = True
            orbMenu.DropDownItems.Item("OrbExportIGES").Enabled = True

            ' Perform3D exports need the analysis model; AnalysisModelReady stays False if its
            ' callback failed, keeping them off.
            orbMenu.DropDownItems.Item("OrbExportPerform3D").Enabled = AnalysisModelReady
            orbMenu.DropDownItems.Item("OrbExportPerform3DStructure").Enabled = AnalysisModelReady

            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbBatchFile").Enabled = True
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPrint").Enabled = True
            orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPrint"), RibbonOrbMenuItem)
            orbMenu.DropDownItems.Item("OrbPrintGraphics").Enabled = True
            orbMenu.DropDownItems.Item("OrbPrintTables").Enabled = True
            orbMenu.DropDownItems.Item("OrbPrintSetup").Enabled = True
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbReport").Enabled = True
            orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbReport"), RibbonOrbMenuItem)
            orbMenu.DropDownItems.Item("OrbReportCreate").Enabled = True
            orbMenu.DropDownItems.Item("OrbReportSetup").Enabled = True
            orbMenu.DropDownItems.Item("OrbReportAdvanced").Enabled = True

            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPictures").Enabled = True
            orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPictures"), RibbonOrbMenuItem)
            orbMenu.DropDownItems.Item("OrbPictureBitmapEntireScreen").Enabled = True
            orbMenu.DropDownItems.Item("OrbPictureBitmapMainWindow").Enabled = True
            orbMenu.DropDownItems.Item("OrbPictureBitmapCurrentWindowWithTitlebar").Enabled = True
            orbMenu.DropDownItems.Item("OrbPictureBitmapCurrentWindowWithoutTitlebar").Enabled = True
            orbMenu.DropDownItems.Item("OrbPictureMetafile").Enabled = True

            ' Both video entries are turned on here, but SetBridgeRibbonOrb overwrites them
            ' further down with the multistep and deformed-shape state.
            orbMenu.DropDownItems.Item("OrbPictureVideoMultstep").Enabled = True
            orbMenu.DropDownItems.Item("OrbPictureVideoCyclic").Enabled = True

            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSettings").Enabled = True
            orbMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbSettings"), RibbonOrbMenuItem)

            'Special settings public to the user
            orbMenu.DropDownItems.Item("OrbSettingsUnits").Enabled = True
            orbMenu.DropDownItems.Item("OrbSettingsTolerances").Enabled = True
            orbMenu.DropDownItems.Item("OrbSettingsDatabaseSettings").Enabled = True
            orbMenu.DropDownItems.Item("OrbSettingsColorSettings").Enabled = True
            orbMenu.DropDownItems.Item("OrbSettingsOtherSettings").Enabled = True

            orbMenu.DropDownItems.Item("OrbSettingsProjectInformation").Enabled = True
            orbMenu.DropDownItems.Item("OrbSettingsCommentsAndLog").Enabled = True


            ' Only the parent menu is set here; its English and Chinese entries are set by
            ' SetBridgeRibbonOrb.
            Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbLanguage").Enabled = ExternalResourceFileAvailable


            '..................
            'Quick Access Toolbar
            '..................
            Ribbon1.QuickAccessToolbar.Enabled = True
            ' Every toolbar button is re-enabled, undoing the closed-model pass.
            For k As Integer = 0 To Me.Ribbon1.QuickAccessToolbar.Items.Count - 1
                Me.Ribbon1.QuickAccessToolbar.Items(k).Enabled = True
            Next k

            'Turn all on.  Particular tabs can turn off certain items below.
            '..............
            For i As Integer = 0 To Me.Ribbon1.Tabs.Count - 1
                ' Only panels are enabled here, not their items, so item states stay as they were
                ' until the calls below run.
                For j As Integer = 0 To Me.Ribbon1.Tabs(i).Panels.Count - 1
                    Ribbon1.Tabs(i).Panels(j).Enabled = True
                Next j
            Next i

            '-----------------------------------
            'Simulate a call back to settings the ribbon
            '...................................
            SetBridgeRibbonOrb(pw)
            ' If any of these calls throws, the rest are skipped and control jumps past the Try
            ' block to the graphics refresh and ResumeUpdating.
            SetBridgeRibbonHome(pw)
            SetBridgeRibbonLayout(pw)
            SetBridgeRibbonComponents(pw)
            SetBridgeRibbonLoads(pw)
            SetBridgeRibbonBridge(pw)
            SetBridgeRibbonAnalysis(pw)
            SetBridgeRibbonDesignRating(pw)
            SetBridgeRibbonAdvanced(pw)

        Catch bge As System.Exception
        End Try

        'Update the active graphics
        For i As Integer = 0 To MDIMe.dockPanel.Contents.Count - 1
            ' Each docked content that is a ChildForm with CurrentGraphics equal to 1 gets one
            ' frame rendered so its view repaints; other contents are skipped.
            Dim mdiChild As ChildForm = TryCast(MDIMe.dockPanel.Contents(i), ChildForm)
            If mdiChild IsNot Nothing Then
                If mdiChild.CurrentGraphics = 1 Then
                    mdiChild.dx.oneFrameRender()
                End If
            End If
        Next
        '------------
        Ribbon1.ResumeUpdating()

    End Sub
    'This specific to the MDIForm call backs
    Private Sub SetBridgeRibbonOrb(ByVal pw As Integer)

        ' Called from SetBridgeRibbonItems after the orb entries are enabled, so the values set
        ' here replace those.
        Dim tabMenu As RibbonOrbMenuItem

        ' All three default to False, so a failed callback leaves both video entries disabled.
        Dim MultistepVideoPossible As Boolean = False
        Dim DeformedShowing As Boolean = False
        Dim ModelIsOpen As Boolean = False
        Try
            CallBackObjectRibbon.RibbonCallBackBoolean("GetMultistepVideoPossible", MultistepVideoPossible)
            ' This is the only query that takes pw, passed through from the caller.
            CallBackObjectRibbon.RibbonCallBackBoolean2("GetDeformedShowing", pw, DeformedShowing)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetModelOpen", ModelIsOpen)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call PgmMsgBox(ex)
        End Try
        '-----------------------------------
        'Orb
        '...................................
        tabMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbPictures"), RibbonOrbMenuItem)
        ' Multistep video follows whether the model allows it; cyclic video follows whether a
        ' deformed shape is currently shown.
        tabMenu.DropDownItems.Item("OrbPictureVideoMultstep").Enabled = MultistepVideoPossible
        tabMenu.DropDownItems.Item("OrbPictureVideoCyclic").Enabled = DeformedShowing

        tabMenu = CType(Me.Ribbon1.OrbDropDown.MenuItems.Item("OrbLanguage"), RibbonOrbMenuItem)
        ' Same rule as the closed-model branch: available and in use enables English only,
        ' available and not in use enables Chinese only, and unavailable disables both.
        tabMenu.DropDownItems.Item("OrbLanguageEnglish").Enabled = ExternalResourceFileAvailable And UseExternalResourceFile
        tabMenu.DropDownItems.Item("OrbLanguageChinese").Enabled = ExternalResourceFileAvailable And (Not UseExternalResourceFile)

    End Sub


End Class
