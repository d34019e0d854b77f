' Builds the contents of two top-level menus on the main MenuStrip, Define and Bridge, filling
' each with translated entries, disabled separators, optional icons and nested submenus. Each
' shared function looks up an item that already exists on the strip by its Name, sets its caption,
' then appends children in display order, so the order of the Add calls is the order the user
' sees. Every entry goes through the same steps: add with the English caption, replace the caption
' with the result of xForm.GetTranslation for the "SAPMenus" set, assign a Name, and sometimes
' attach a bitmap with magenta as its transparent colour. In this file FindEventsByName is called
' only on items inside a submenu, never on direct children of Define or Bridge and never on the
' submenu parents themselves. The two functions touch different top-level items and share no state
' beyond the strip, so neither depends on the other having run.
Imports ZenleLixAppUtilities

Partial Public Class xMdi

    ''' <summary>
    ''' Fills the Define menu. msMain must already hold a ToolStripMenuItem named "mnuDefine": the
    ''' lookup result is used with no Nothing check, so a missing item stops the method at the first
    ''' property set. Items are only appended and nothing is cleared first, so a second call on the
    ''' same strip would list every entry twice. The strip reference itself is never reassigned;
    ''' only the item it already holds is changed.
    ''' </summary>
    Private Shared Function LoadMenuItemDefine(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        Dim ResourceDirectory As String = xApplication.ResourceDirectory

        ' tsmiM holds the Define item and tsmiM2 the submenu currently being filled; tsmiI and
        ' tsmiI2 are reused for every entry at their level, so each one only ever refers to the
        ' item just added.
        Dim tsmiM As ToolStripMenuItem
        Dim tsmiI As ToolStripItem
        Dim tsmiM2 As ToolStripMenuItem
        Dim tsmiI2 As ToolStripItem
        Dim tsSep As ToolStripSeparator

        ' The String indexer of a ToolStripItemCollection finds an item by its Name key; the
        ' result is narrowed to ToolStripMenuItem so that its DropDown can be filled below.
        tsmiM = msMain.Items("mnuDefine")
        ' The top-level caption goes through the same translation call as every child, with the
        ' English caption, & access-key marker included, passed alongside the "SAPMenus" set name.
        tsmiM.Text = xForm.GetTranslation("&Define", "SAPMenus")

        With tsmiM

            ' Add(String) creates the entry with the English caption and returns it typed as
            ' ToolStripItem; the next line overwrites that caption, so the string given here shows
            ' only if the translation step is taken out.
            tsmiI = .DropDown.Items.Add("&Materials...")
            tsmiI.Text = xForm.GetTranslation("&Materials...", "SAPMenus")
            ' Several captions repeat across this file, for example "&Load Cases..." at Define
            ' level and again under Heat Transfer, so only the Name tells such entries apart; code
            ' that looks items up by name depends on these strings staying as they are.
            tsmiI.Name = "miMaterials"
            tsmiI.Image = My.Resources.msMaterials
            ' Pixels of exactly this colour in the resource bitmap are drawn as transparent, so
            ' icons used here need a pure magenta background to blend with the menu.
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            ' Each separator is a new instance and is created disabled; a ToolStripItem belongs to
            ' one owner at a time, so adding the same instance again would move it rather than
            ' draw a second line.
            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            '   Section Properties
            '   ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("Section &Properties")
            ' Submenu parents such as Section Properties get a caption and a Name but no image and
            ' no FindEventsByName call; only their children get those.
            tsmiI.Text = xForm.GetTranslation("Section &Properties", "SAPMenus")
            tsmiI.Name = "miSectionProperties"
            ' Assigning to a ToolStripMenuItem variable narrows the returned item so its DropDown
            ' can take children. This holds because Add(String) on a menu's drop-down creates a
            ' ToolStripMenuItem; a caption of "-" would instead produce a separator and the
            ' narrowing would fail.
            tsmiM2 = tsmiI

            ' Inside this block the leading dot refers to the submenu, not to Define. The With
            ' binds the object tsmiM2 held at entry, so reusing tsmiM2 later for other submenus
            ' does not touch this one.
            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("&Frame Sections...")
                tsmiI2.Text = xForm.GetTranslation("&Frame Sections...", "SAPMenus")
                tsmiI2.Name = "miFrameSections"
                tsmiI2.Image = My.Resources.msFrameSections
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                ' Runs after Name, caption and image are set, so the item is handed over in its
                ' final state. Every child of every submenu in this file gets this same call with
                ' the same arguments, so new submenu entries should follow the same order and call
                ' to behave like their siblings.
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Te&ndon Sections...")
                tsmiI2.Text = xForm.GetTranslation("Te&ndon Sections...", "SAPMenus")
                ' The Name wording here differs from the caption, so search by the Name string,
                ' not the caption, when locating this entry elsewhere.
                tsmiI2.Name = "miPTTendonProperties"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&Cable Sections...")
                tsmiI2.Text = xForm.GetTranslation("&Cable Sections...", "SAPMenus")
                tsmiI2.Name = "miCableProperties"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsSep = New ToolStripSeparator
                tsSep.Enabled = False
                .DropDown.Items.Add(tsSep)

                tsmiI2 = .DropDown.Items.Add("&Area Sections...")
                tsmiI2.Text = xForm.GetTranslation("&Area Sections...", "SAPMenus")
                tsmiI2.Name = "miAreaSections"
                tsmiI2.Image = My.Resources.msAreaSections
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsSep = New ToolStripSeparator
                tsSep.Enabled = False
                .DropDown.Items.Add(tsSep)

                tsmiI2 = .DropDown.Items.Add("Solid &Properties...")
                tsmiI2.Text = xForm.GetTranslation("Solid &Properties...", "SAPMenus")
                tsmiI2.Name = "miSolidProperties"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsSep = New ToolStripSeparator
                tsSep.Enabled = False
                .DropDown.Items.Add(tsSep)

                tsmiI2 = .DropDown.Items.Add("Reinforcement Bar Si&zes...")
                tsmiI2.Text = xForm.GetTranslation("Reinforcement Bar Si&zes...", "SAPMenus")
                tsmiI2.Name = "miReinforcementBarSizes"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsSep = New ToolStripSeparator
                tsSep.Enabled = False
                .DropDown.Items.Add(tsSep)

                tsmiI2 = .DropDown.Items.Add("Lin&k/Support Properties...")
                tsmiI2.Text = xForm.GetTranslation("Lin&k/Support Properties...", "SAPMenus")
                tsmiI2.Name = "miLinkProperties"
                tsmiI2.Image = My.Resources.msLinkProperties
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Fre&quency Dep. Link Props...")
                tsmiI2.Text = xForm.GetTranslation("Fre&quency Dep. Link Props...", "SAPMenus")
                tsmiI2.Name = "miDefineFrequencyDepLinkProps"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsSep = New ToolStripSeparator
                tsSep.Enabled = False
                .DropDown.Items.Add(tsSep)

                tsmiI2 = .DropDown.Items.Add("&Hinge Properties...")
                tsmiI2.Text = xForm.GetTranslation("&Hinge Properties...", "SAPMenus")
                tsmiI2.Name = "miHingeProperties"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' After End With the leading dot refers to Define again, so this separator goes into
            ' the Define list below the Section Properties entry rather than inside its submenu.
            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            '   Mass, Grid & Analysis Cases
            '   ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("Mass S&ource...")
            ' Direct children of Define such as this one get a caption, a Name and sometimes an
            ' image, but no FindEventsByName call.
            tsmiI.Text = xForm.GetTranslation("Mass S&ource...", "SAPMenus")
            tsmiI.Name = "miMassSource"
            tsmiI.Image = My.Resources.msMassSource
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("Coordinate Systems/Gri&ds...")
            tsmiI.Text = xForm.GetTranslation("Coordinate Systems/Gri&ds...", "SAPMenus")
            ' This Name contains a slash, so any lookup by name must use the exact string, slash
            ' included.
            tsmiI.Name = "miCoordinateSystems/Grids"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("Jo&int Constraints...")
            tsmiI.Text = xForm.GetTranslation("Jo&int Constraints...", "SAPMenus")
            tsmiI.Name = "miJointConstraints"
            tsmiI.Image = My.Resources.msJointConstraints
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsmiI = .DropDown.Items.Add("&Joint Patterns...")
            tsmiI.Text = xForm.GetTranslation("&Joint Patterns...", "SAPMenus")
            tsmiI.Name = "miJointPatterns"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Groups...")
            tsmiI.Text = xForm.GetTranslation("&Groups...", "SAPMenus")
            tsmiI.Name = "miGroups"
            tsmiI.Image = My.Resources.msGroups
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsmiI = .DropDown.Items.Add("&Section Cuts...")
            tsmiI.Text = xForm.GetTranslation("&Section Cuts...", "SAPMenus")
            tsmiI.Name = "miSectionCuts"

            tsmiI = .DropDown.Items.Add("Generali&zed Displacements...")
            tsmiI.Text = xForm.GetTranslation("Generali&zed Displacements...", "SAPMenus")
            tsmiI.Name = "miGeneralizedDisplacements"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            '   Functions
            '   ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("F&unctions")
            tsmiI.Text = xForm.GetTranslation("F&unctions", "SAPMenus")
            tsmiI.Name = "miFunctions"
            ' tsmiM2 now points at the Functions submenu; the Section Properties submenu built
            ' earlier stays attached to Define because it is already in Define's item collection.
            tsmiM2 = tsmiI

            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("&Response Spectrum...")
                tsmiI2.Text = xForm.GetTranslation("&Response Spectrum...", "SAPMenus")
                tsmiI2.Name = "miResponseSpectrumFunctions"
                tsmiI2.Image = My.Resources.msResponseSpectrumFunctions
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Time &History...")
                tsmiI2.Text = xForm.GetTranslation("Time &History...", "SAPMenus")
                tsmiI2.Name = "miTimeHistoryFunctions"
                tsmiI2.Image = My.Resources.msTimeHistoryFunctions
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&Power Spectral Density...")
                tsmiI2.Text = xForm.GetTranslation("&Power Spectral Density...", "SAPMenus")
                tsmiI2.Name = "miPowerSpectralDensityFunctions"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&Steady State...")
                tsmiI2.Text = xForm.GetTranslation("&Steady State...", "SAPMenus")
                tsmiI2.Name = "miSteadyStateFunctions"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&Heat Transfer...")
                tsmiI2.Text = xForm.GetTranslation("&Heat Transfer...", "SAPMenus")
                ' The caption "&Heat Transfer..." is close to that of the separate "&Heat
                ' Transfer" submenu added later under Define; the Names miHeatTransferFunctions
                ' and miHeatTransfer keep the two apart.
                tsmiI2.Name = "miHeatTransferFunctions"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            '   Analysis Cases
            '   ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("Load Patt&erns...")
            tsmiI.Text = xForm.GetTranslation("Load Patt&erns...", "SAPMenus")
            tsmiI.Name = "miLoadPattern"
            ' Resource names do not follow captions one to one: Load Patterns takes the
            ' msAnalysisCases bitmap, Load Combinations takes msCombinations.
            tsmiI.Image = My.Resources.msAnalysisCases
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsmiI = .DropDown.Items.Add("&Load Cases...")
            tsmiI.Text = xForm.GetTranslation("&Load Cases...", "SAPMenus")
            tsmiI.Name = "miLoadCase"
            tsmiI.Image = My.Resources.msLoadCases
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsmiI = .DropDown.Items.Add("Load Com&binations...")
            tsmiI.Text = xForm.GetTranslation("Load Com&binations...", "SAPMenus")
            tsmiI.Name = "miLoadCombination"
            tsmiI.Image = My.Resources.msCombinations
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            '   Bridge Loads
            '   ---------------------------------------------------------
            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Moving Loads")
            tsmiI.Text = xForm.GetTranslation("&Moving Loads", "SAPMenus")
            tsmiI.Name = "miBridgeLoads"
            tsmiM2 = tsmiI

            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("&Paths...")
                tsmiI2.Text = xForm.GetTranslation("&Paths...", "SAPMenus")
                ' Children of Moving Loads use Names and bitmaps such as miLanesOld and
                ' msLanesOld, distinct from miLanes and msLanes built in the Bridge menu, so both
                ' sets can exist on the strip at once without a name clash.
                tsmiI2.Name = "miLanesOld"
                tsmiI2.Image = My.Resources.msLanesOld
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&Vehicles...")
                tsmiI2.Text = xForm.GetTranslation("&Vehicles...", "SAPMenus")
                tsmiI2.Name = "miVehiclesOld"
                tsmiI2.Image = My.Resources.msVehiclesOld
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Vehicles &Classes...")
                tsmiI2.Text = xForm.GetTranslation("Vehicles &Classes...", "SAPMenus")
                tsmiI2.Name = "miVehicleClassesOld"
                tsmiI2.Image = My.Resources.msVehicleClassesOld
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Moving Load Case &Results Saved...")
                tsmiI2.Text = xForm.GetTranslation("Moving Load Case &Results Saved...", "SAPMenus")
                tsmiI2.Name = "miBridgeResponsesOld"
                tsmiI2.Image = My.Resources.msBridgeResponsesOld
                tsmiI2.ImageTransparentColor = System.Drawing.Color.Magenta
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            '   Heat
            tsSep = New ToolStripSeparator
            ' After this separator Heat Transfer, Named Property Sets, Pushover Parameter Sets and
            ' Named Sets are appended one after another with no separator between them, so they
            ' appear as one block at the bottom of Define.
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Heat Transfer")
            tsmiI.Text = xForm.GetTranslation("&Heat Transfer", "SAPMenus")
            tsmiI.Name = "miHeatTransfer"
            tsmiM2 = tsmiI
            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("&Load Cases...")
                tsmiI2.Text = xForm.GetTranslation("&Load Cases...", "SAPMenus")
                ' Same caption as the Define-level miLoadCase, so GetTranslation receives
                ' identical arguments for both entries; only the Name miHeatLoadCases separates
                ' them.
                tsmiI2.Name = "miHeatLoadCases"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&Analysis Cases...")
                tsmiI2.Text = xForm.GetTranslation("&Analysis Cases...", "SAPMenus")
                tsmiI2.Name = "miHeatAnalysisCases"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&Combinations...")
                tsmiI2.Text = xForm.GetTranslation("&Combinations...", "SAPMenus")
                tsmiI2.Name = "miHeatCombinations"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' Named Property Sets
            ' ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("Named Propert&y Sets")
            tsmiI.Text = xForm.GetTranslation("Named Propert&y Sets", "SAPMenus")
            tsmiI.Name = "miNamedPropertySets"
            ' Each submenu is built the same way: add, translate, name, narrow into tsmiM2, then
            ' fill inside a With block, with every child passed to FindEventsByName.
            tsmiM2 = tsmiI

            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("Frame &Modifiers...")
                tsmiI2.Text = xForm.GetTranslation("Frame &Modifiers...", "SAPMenus")
                tsmiI2.Name = "miFrameModifiersNamed"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Cable Mo&difiers...")
                tsmiI2.Text = xForm.GetTranslation("Cable Mo&difiers...", "SAPMenus")
                tsmiI2.Name = "miCableModifiersNamed"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Area Modi&fiers...")
                tsmiI2.Text = xForm.GetTranslation("Area Modi&fiers...", "SAPMenus")
                tsmiI2.Name = "miAreaModifiersNamed"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsSep = New ToolStripSeparator
                tsSep.Enabled = False
                .DropDown.Items.Add(tsSep)

                tsmiI2 = .DropDown.Items.Add("Frame &Releases...")
                tsmiI2.Text = xForm.GetTranslation("Frame &Releases...", "SAPMenus")
                tsmiI2.Name = "miFrameReleasesNamed"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' Pushover Parameter Sets
            ' ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("Pusho&ver Parameter Sets")
            tsmiI.Text = xForm.GetTranslation("Pusho&ver Parameter Sets", "SAPMenus")
            tsmiI.Name = "miPushoverParameterSets"
            tsmiM2 = tsmiI

            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("&Force vs Displacement...")
                tsmiI2.Text = xForm.GetTranslation("&Force vs Displacement...", "SAPMenus")
                tsmiI2.Name = "miPOForceDisplacement"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("&ATC 40 Capacity Spectrum...")
                tsmiI2.Text = xForm.GetTranslation("&ATC 40 Capacity Spectrum...", "SAPMenus")
                tsmiI2.Name = "miPOATC40CapacitySpectrum"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("FEMA 356 &Coefficient Method...")
                tsmiI2.Text = xForm.GetTranslation("FEMA 356 &Coefficient Method...", "SAPMenus")
                tsmiI2.Name = "miPOFEMA356CoefficientMethod"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("FEMA 440 &Equivalent Linearization...")
                tsmiI2.Text = xForm.GetTranslation("FEMA 440 &Equivalent Linearization...", "SAPMenus")
                tsmiI2.Name = "miPOFEMA440EquivalentLinearization"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("FEMA 440 &Displacement Modification...")
                tsmiI2.Text = xForm.GetTranslation("FEMA 440 &Displacement Modification...", "SAPMenus")
                tsmiI2.Name = "miPOFEMA440DisplacementModification"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' Named Sets
            ' ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("Named Se&ts")
            tsmiI.Text = xForm.GetTranslation("Named Se&ts", "SAPMenus")
            tsmiI.Name = "miNamedSets"
            ' Last reuse of tsmiM2 in this builder; after this block the leading dot returns to
            ' Define only for the closing End With, and no further entries follow.
            tsmiM2 = tsmiI

            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("&Tables...")
                tsmiI2.Text = xForm.GetTranslation("&Tables...", "SAPMenus")
                ' Names in this submenu do not echo their captions, for example
                ' miModelDefinitionTables for "&Tables..." and miNonlinearStaticCurves for
                ' "Pu&shover Named Sets...", so search by Name when tracing these entries.
                tsmiI2.Name = "miModelDefinitionTables"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsSep = New ToolStripSeparator
                tsSep.Enabled = False
                .DropDown.Items.Add(tsSep)

                tsmiI2 = .DropDown.Items.Add("&Virtual Work...")
                tsmiI2.Text = xForm.GetTranslation("&Virtual Work...", "SAPMenus")
                tsmiI2.Name = "miVirtualWork"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Pu&shover Named Sets...")
                tsmiI2.Text = xForm.GetTranslation("Pu&shover Named Sets...", "SAPMenus")
                tsmiI2.Name = "miNonlinearStaticCurves"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Joint TH &Response Spectra...")
                tsmiI2.Text = xForm.GetTranslation("Joint TH &Response Spectra...", "SAPMenus")
                tsmiI2.Name = "miJointTHResponseSpectra"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsmiI2 = .DropDown.Items.Add("Plot &Function Traces...")
                tsmiI2.Text = xForm.GetTranslation("Plot &Function Traces...", "SAPMenus")
                tsmiI2.Name = "miPlotFunctionTraces"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

        End With

    End Function

    ''' <summary>
    ''' Fills the Bridge menu under the same rules as the Define builder: msMain must already
    ''' contain a ToolStripMenuItem named "mnuBridge", and a second call would append every entry
    ''' again. Unlike Define, nearly every entry here is a direct child of Bridge; the only submenu
    ''' is Load Definitions, holding a single child.
    ''' </summary>
    Private Shared Function LoadMenuItemBridge(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        Dim ResourceDirectory As String = xApplication.ResourceDirectory

        Dim tsmiM As ToolStripMenuItem
        Dim tsmiI As ToolStripItem
        Dim tsmiM2 As ToolStripMenuItem
        Dim tsmiI2 As ToolStripItem
        Dim tsSep As ToolStripSeparator

        '   Bridge Menu
        '   =========================================================
        tsmiM = msMain.Items("mnuBridge")
        ' The access-key letters that follow & among the direct Bridge entries are all distinct,
        ' so a single key press reaches each one; keep them unique when adding entries here.
        tsmiM.Text = xForm.GetTranslation("&Bridge", "SAPMenus")

        With tsmiM

            '   Bridge Wizard & Parametric Modeling
            '   ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("Bridge &Wizard...")
            ' Direct Bridge entries get no FindEventsByName call; in this function only
            ' Temperature Gradients, inside Load Definitions, gets one.
            tsmiI.Text = xForm.GetTranslation("Bridge &Wizard...", "SAPMenus")
            tsmiI.Name = "miBridgeWizard"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            '   Bridge Geometry & Properties
            '   ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("La&yout Lines...")
            tsmiI.Text = xForm.GetTranslation("La&yout Lines...", "SAPMenus")
            tsmiI.Name = "miLayoutLines"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("Deck &Sections...")
            tsmiI.Text = xForm.GetTranslation("Deck &Sections...", "SAPMenus")
            tsmiI.Name = "miBridgeDeckSections"

            tsmiI = .DropDown.Items.Add("&Diaphragms...")
            tsmiI.Text = xForm.GetTranslation("&Diaphragms...", "SAPMenus")
            tsmiI.Name = "miBridgeDiaphragms"

            tsmiI = .DropDown.Items.Add("&Restrainers...")
            tsmiI.Text = xForm.GetTranslation("&Restrainers...", "SAPMenus")
            tsmiI.Name = "miBridgeRestrainers"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("B&earings...")
            tsmiI.Text = xForm.GetTranslation("B&earings...", "SAPMenus")
            tsmiI.Name = "miBridgeBearings"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Foundation Springs...")
            tsmiI.Text = xForm.GetTranslation("&Foundation Springs...", "SAPMenus")
            tsmiI.Name = "miBridgeFoundationSprings"

            tsmiI = .DropDown.Items.Add("&Abutments...")
            tsmiI.Text = xForm.GetTranslation("&Abutments...", "SAPMenus")
            tsmiI.Name = "miAbutments"

            tsmiI = .DropDown.Items.Add("&Bents...")
            tsmiI.Text = xForm.GetTranslation("&Bents...", "SAPMenus")
            tsmiI.Name = "miBents"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Parametric Variations...")
            tsmiI.Text = xForm.GetTranslation("&Parametric Variations...", "SAPMenus")
            tsmiI.Name = "miParametricVariations"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("Bridge &Objects...")
            tsmiI.Text = xForm.GetTranslation("Bridge &Objects...", "SAPMenus")
            tsmiI.Name = "miBridgeObjects"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            '   Bridge Loads
            '   ---------------------------------------------------------
            tsmiI = .DropDown.Items.Add("&Update Linked Bridge Model...")
            tsmiI.Text = xForm.GetTranslation("&Update Linked Bridge Model...", "SAPMenus")
            tsmiI.Name = "miUpdateLinkedBridge"

            tsmiI = .DropDown.Items.Add("Auto Update Lin&ked Bridge Objects")
            tsmiI.Text = xForm.GetTranslation("Auto Update Lin&ked Bridge Objects", "SAPMenus")
            tsmiI.Name = "miBridgeAutoUpdate"

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Lanes...")
            tsmiI.Text = xForm.GetTranslation("&Lanes...", "SAPMenus")
            tsmiI.Name = "miLanes"
            ' Uses msLanes, while the Paths entry under Define's Moving Loads submenu uses
            ' msLanesOld.
            tsmiI.Image = My.Resources.msLanes
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Vehicles...")
            tsmiI.Text = xForm.GetTranslation("&Vehicles...", "SAPMenus")
            tsmiI.Name = "miVehicles"
            tsmiI.Image = My.Resources.msVehicles
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsmiI = .DropDown.Items.Add("Vehicle &Classes...")
            tsmiI.Text = xForm.GetTranslation("Vehicle &Classes...", "SAPMenus")
            tsmiI.Name = "miVehicleClasses"
            ' Reuses the msVehicleClassesOld bitmap that also decorates miVehicleClassesOld under
            ' Define's Moving Loads, while the Vehicles entry above has its own msVehicles.
            tsmiI.Image = My.Resources.msVehicleClassesOld
            tsmiI.ImageTransparentColor = System.Drawing.Color.Magenta

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("Load Defini&tions")
            tsmiI.Text = xForm.GetTranslation("Load Defini&tions", "SAPMenus")
            tsmiI.Name = "miBridgeLoadDefinitions"
            ' Narrowed to ToolStripMenuItem so Temperature Gradients can be nested beneath it;
            ' this is the only submenu this function creates.
            tsmiM2 = tsmiI

            With tsmiM2

                tsmiI2 = .DropDown.Items.Add("&Temperature Gradients...")
                tsmiI2.Text = xForm.GetTranslation("&Temperature Gradients...", "SAPMenus")
                tsmiI2.Name = "miBridgeTempGradient"
                FindEventsByName(tsmiI2, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("&Moving Load Case Results Saved...")
            tsmiI.Text = xForm.GetTranslation("&Moving Load Case Results Saved...", "SAPMenus")
            ' Shares its words with miBridgeResponsesOld under Define's Moving Loads, but the &
            ' sits on a different letter, so GetTranslation receives a different string for each.
            tsmiI.Name = "miMovingLoadCaseResultsSaved"

            '   Construction Sequence Loads
            tsSep = New ToolStripSeparator
            tsSep.Enabled = False
            .DropDown.Items.Add(tsSep)

            tsmiI = .DropDown.Items.Add("Construction Sc&heduler...")
            tsmiI.Text = xForm.GetTranslation("Construction Sc&heduler...", "SAPMenus")
            ' Appended last after its own separator, so Construction Scheduler sits at the bottom
            ' of the Bridge menu.
            tsmiI.Name = "miBridgeScheduler"

        End With

    End Function

End Class
