' Builds the drop-down contents of three top-level menus (options, tools and help) that must
' already exist on the passed MenuStrip. Each shared function looks its top-level item up by name,
' replaces that item's caption with the result of xForm.GetTranslation, and then appends entries
' in display order, nesting submenus under entries that are cast to ToolStripMenuItem. Every new
' entry takes its visible text from GetTranslation, called with the English caption and one shared
' group string, and gets a Name that other code can use as a lookup key. Many leaf entries in the
' options menu are also passed to FindEventsByName, but no tools or help entry is. None of the
' functions clears existing entries first, so running one twice on the same strip appends a second
' copy of its entries.
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports ZenleLixAPIv1
Imports System.Reflection.Emit
Imports System.Drawing
Imports System.IO
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Threading
Imports ZenlelixMDIChildForm
Imports ZENLELIXForm
Imports System
Imports InteropFormTools

Partial Public Class xMdi

#Region "Form Configuriaion Functions"

#Region "Load Menus"

    ''' <summary>
    ''' Fills the options menu, working down from the top: flat entries and separators go straight
    ''' into mnuOptions.DropDown, and each submenu is built inside a nested With block on its parent
    ''' entry.
    ''' </summary>
    Private Shared Function LoadMenuItemOptions(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean
        Dim mnuOptions As ToolStripMenuItem

        Dim tmp As ToolStripItem
        Dim tmpmnu As ToolStripMenuItem
        Dim tmpsep As ToolStripSeparator
        Dim ResourcePath As String

        ResourcePath = xApplication.ResourceDirectory

        ' The strip must already contain an item whose Name is "mnuOptions". The string indexer
        ' returns Nothing for a missing key, so the CType gives Nothing and setting Text on the
        ' next line throws a NullReferenceException.
        mnuOptions = CType(msMain.Items("mnuOptions"), ToolStripMenuItem)
        mnuOptions.Text = xForm.GetTranslation("&Options", "SAPMenus")

        ' With evaluates mnuOptions only once. Inside each nested With the leading dot means the
        ' submenu entry, and after its End With the dot again means mnuOptions.
        With mnuOptions
            'miDimensionsTolerances
            tmp = .DropDown.Items.Add("&Dimensions/Tolerances...")
            ' The English caption passed to Add is only a placeholder. Text is overwritten
            ' straight away with whatever GetTranslation returns for that same caption, and the
            ' "&" in it marks the Alt mnemonic letter.
            tmp.Text = xForm.GetTranslation("&Dimensions/Tolerances...", "SAPMenus")
            ' Name is the key for Items("...") lookups. A key lookup searches only the collection
            ' it is called on, so this entry is found through mnuOptions.DropDown.Items and not
            ' through msMain.Items.
            tmp.Name = "miDimensions/Tolerances"
            'miColors
            tmp = .DropDown.Items.Add("&Colors")
            tmp.Text = xForm.GetTranslation("&Colors", "SAPMenus")
            tmp.Name = "miColors"
            ' Adding a plain string to a menu item's drop-down creates a ToolStripMenuItem, which
            ' is why this cast succeeds. The cast is needed to reach the new entry's own DropDown,
            ' where the submenu goes.
            tmpmnu = CType(tmp, ToolStripMenuItem)
            ' Reassigning tmp inside this block does not move the With target, because With
            ' captured tmpmnu when the block began. Every Add in the block therefore lands in the
            ' colors submenu.
            With tmpmnu
                tmp = .DropDown.Items.Add("&Display...")
                tmp.Text = xForm.GetTranslation("&Display...", "SAPMenus")
                tmp.Name = "miDisplayColors"
                ' Every FindEventsByName call in this file passes the new entry,
                ' xApplication.MDIMe, True and the same two strings. Entries that skip the call,
                ' such as the colors parent itself, get no further setup in this function.
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Output...")
                tmp.Text = xForm.GetTranslation("&Output...", "SAPMenus")
                tmp.Name = "miOutputColors"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With
            'seperator
            tmpsep = New ToolStripSeparator
            ' Each separator is a new instance because a ToolStripItem can belong to only one
            ' collection; adding the same instance a second time would move it rather than copy
            ' it. Its position is fixed only by the order of the Add calls.
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miNumberFormat
            tmp = .DropDown.Items.Add("Set &Program Default Display Units...")
            tmp.Text = xForm.GetTranslation("Set &Program Default Display Units...", "SAPMenus")
            tmp.Name = "miNumberFormat"
            tmpmnu = CType(tmp, ToolStripMenuItem)
            ' Keys.U Or Keys.Control merges the key code with the modifier flag into one Keys
            ' value. ShortcutKeys then lets Ctrl+U trigger the entry without the menu being
            ' opened.
            tmpmnu.ShortcutKeys = CType(Keys.U Or Keys.Control, Keys)
            ' The display string replaces the text WinForms would otherwise build from
            ' ShortcutKeys, so it has to be changed by hand whenever the keys change.
            tmpmnu.ShortcutKeyDisplayString = "Ctrl+U"
            'miDatabasee
            tmp = .DropDown.Items.Add("Da&tabase")
            tmp.Text = xForm.GetTranslation("Da&tabase", "SAPMenus")
            tmp.Name = "miDatabase"
            tmpmnu = CType(tmp, ToolStripMenuItem)
            With tmpmnu
                ' The database submenu holds three groups split by separators, followed by two
                ' entries with no separator between them. Every entry in it gets the
                ' FindEventsByName call.
                tmp = .DropDown.Items.Add("Set Current Format &File Source...")
                tmp.Text = xForm.GetTranslation("Set Current Format &File Source...", "SAPMenus")
                tmp.Name = "miSetStylesheet"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Edit Format File...")
                tmp.Text = xForm.GetTranslation("&Edit Format File...", "SAPMenus")
                tmp.Name = "miEditStyleSheet"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmpsep = New ToolStripSeparator
                tmpsep.Enabled = False
                .DropDown.Items.Add(tmpsep)
                tmp = .DropDown.Items.Add("&Set Current Table Name Source...")
                tmp.Text = xForm.GetTranslation("&Set Current Table Name Source...", "SAPMenus")
                tmp.Name = "miSetTableNames"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Write Default Table Names to XML...")
                tmp.Text = xForm.GetTranslation("&Write Default Table Names to XML...", "SAPMenus")
                tmp.Name = "miWriteTableNames"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmpsep = New ToolStripSeparator
                tmpsep.Enabled = False
                .DropDown.Items.Add(tmpsep)
                'Doc to word
                tmp = .DropDown.Items.Add("&Documentation to Word...")
                tmp.Text = xForm.GetTranslation("&Documentation to Word...", "SAPMenus")
                tmp.Name = "miDocumentationToWord"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmpsep = New ToolStripSeparator
                tmpsep.Enabled = False
                .DropDown.Items.Add(tmpsep)

                'Auto Regenerate Hinge File
                tmp = .DropDown.Items.Add("Auto &Regenerate Hinges After Import")
                tmp.Text = xForm.GetTranslation("Auto &Regenerate Hinges After Import", "SAPMenus")
                tmp.Name = "miDBRegenerateHinge"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' This entry is appended last, so it sits directly under the hinge entry inside
                ' the same final group of the database submenu.
                tmp = .DropDown.Items.Add("Create External Control DB")
                tmp.Text = xForm.GetTranslation("Create External Control DB", "SAPMenus")
                tmp.Name = "miCreateExternalControlDB"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With

            'Seperator
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)

            'miGraphicsMode
            tmp = .DropDown.Items.Add("&Graphics Mode")
            tmp.Text = xForm.GetTranslation("&Graphics Mode", "SAPMenus")
            tmp.Name = "miGraphicsMode"
            ' Five graphics entries are added here, and no Checked state is set on any of them.
            ' Marking which one is current is therefore left to code outside this function.
            tmpmnu = CType(tmp, ToolStripMenuItem)
            With tmpmnu
                tmp = .DropDown.Items.Add("&Classical")
                tmp.Text = xForm.GetTranslation("&Classical", "SAPMenus")
                tmp.Name = "miGDI"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("Classical &Plus")
                tmp.Text = xForm.GetTranslation("Classical &Plus", "SAPMenus")
                tmp.Name = "miGDIPlus"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&OpenGL")
                tmp.Text = xForm.GetTranslation("&OpenGL", "SAPMenus")
                tmp.Name = "miOpenGL"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("Direct&X")
                tmp.Text = xForm.GetTranslation("Direct&X", "SAPMenus")
                tmp.Name = "miDirectX"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Advanced Parameters...")
                tmp.Text = xForm.GetTranslation("&Advanced Parameters...", "SAPMenus")
                tmp.Name = "miGraphicsParameters"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With

            'miWindows
            tmp = .DropDown.Items.Add("&Windows")
            tmp.Text = xForm.GetTranslation("&Windows", "SAPMenus")
            tmp.Name = "miWindows"
            ' The window layout submenu lists its choices in a fixed order (one, two vertical, two
            ' horizontal, three, four), and each choice gets the FindEventsByName call.
            tmpmnu = CType(tmp, ToolStripMenuItem)
            With tmpmnu
                tmp = .DropDown.Items.Add("&One")
                tmp.Text = xForm.GetTranslation("&One", "SAPMenus")
                tmp.Name = "miOne"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("Two Tiled &Vertically")
                tmp.Text = xForm.GetTranslation("Two Tiled &Vertically", "SAPMenus")
                tmp.Name = "miTwoTiledVertically"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("Two Tiled &Horizontally")
                tmp.Text = xForm.GetTranslation("Two Tiled &Horizontally", "SAPMenus")
                tmp.Name = "miTwoTiledHorizontally"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Three")
                tmp.Text = xForm.GetTranslation("&Three", "SAPMenus")
                tmp.Name = "miThree"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Four")
                tmp.Text = xForm.GetTranslation("&Four", "SAPMenus")
                tmp.Name = "miFour"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With
            'seperator 
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miSetCalculatorMemory
            tmp = .DropDown.Items.Add("&Set Calculator Memory...")
            tmp.Text = xForm.GetTranslation("&Set Calculator Memory...", "SAPMenus")
            ' From this entry onward, several top-level entries are added with no submenu and no
            ' FindEventsByName call, and each is followed by its own separator, so each one stands
            ' in a group of one.
            tmp.Name = "miSetCalculatorMemory"
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miAutoRefresh
            tmp = .DropDown.Items.Add("&Auto Refresh")
            tmp.Text = xForm.GetTranslation("&Auto Refresh", "SAPMenus")
            tmp.Name = "miAutoRefresh"
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miShowTipsatStartup
            tmp = .DropDown.Items.Add("S&how Tips at Startup")
            tmp.Text = xForm.GetTranslation("S&how Tips at Startup", "SAPMenus")
            tmp.Name = "miShowTipsatStartup"
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miShowBoundingPlane
            tmp = .DropDown.Items.Add("Show &Bounding Plane")
            tmp.Text = xForm.GetTranslation("Show &Bounding Plane", "SAPMenus")
            tmp.Name = "miShowBoundingPlane"
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miMomentDiagramsonTensionSide
            tmp = .DropDown.Items.Add("&Moment Diagrams on Tension Side")
            tmp.Text = xForm.GetTranslation("&Moment Diagrams on Tension Side", "SAPMenus")
            tmp.Name = "miMomentDiagramsonTensionSide"
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miSound
            tmp = .DropDown.Items.Add("Sou&nd")
            tmp.Text = xForm.GetTranslation("Sou&nd", "SAPMenus")
            ' The sound entry has no separator after it here. The one that follows comes before
            ' the 3D direction submenu.
            tmp.Name = "miSound"
            'seperator
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'mi3DViewUpDirection
            tmp = .DropDown.Items.Add("3D View Up &Direction")
            tmp.Text = xForm.GetTranslation("3D View Up &Direction", "SAPMenus")
            tmp.Name = "mi3DViewUpDirection"
            ' The three axis choices are separate entries rather than one toggled entry, and
            ' nothing here marks which axis is current.
            tmpmnu = CType(tmp, ToolStripMenuItem)
            With tmpmnu
                tmp = .DropDown.Items.Add("&X")
                tmp.Text = xForm.GetTranslation("&X", "SAPMenus")
                tmp.Name = "miXUp"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Y")
                tmp.Text = xForm.GetTranslation("&Y", "SAPMenus")
                tmp.Name = "miYUp"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Z")
                tmp.Text = xForm.GetTranslation("&Z", "SAPMenus")
                tmp.Name = "miZUp"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With
            'seperator
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miLockModel
            tmp = .DropDown.Items.Add("&Lock Model")
            tmp.Text = xForm.GetTranslation("&Lock Model", "SAPMenus")
            tmp.Name = "miLockModel"
            ' The image comes from the project's compiled resources. Setting ImageTransparentColor
            ' to Magenta makes magenta pixels draw as transparent, so any replacement icon must
            ' use exactly that color for its background.
            tmp.Image = My.Resources.msLockModel
            tmp.ImageTransparentColor = Color.Magenta
            'miUnLockModel
            tmp = .DropDown.Items.Add("Un&lock Model")
            tmp.Text = xForm.GetTranslation("Un&lock Model", "SAPMenus")
            ' The lock and unlock entries are both added visible and enabled. Nothing in this
            ' function makes them exclusive.
            tmp.Name = "miUnLockModel"
            tmp.Image = My.Resources.msUnLockModel
            tmp.ImageTransparentColor = Color.Magenta
            'miAutoSaveModel
            tmp = .DropDown.Items.Add("Auto Save Model...")
            tmp.Text = xForm.GetTranslation("Auto Save Model...", "SAPMenus")
            tmp.Name = "miAutoSaveModel"
            'seperator
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miShowAerialViewWindow
            tmp = .DropDown.Items.Add("Show Aerial &View")
            tmp.Text = xForm.GetTranslation("Show Aerial &View", "SAPMenus")
            tmp.Name = "miShowAerialViewWindow"
            'miShowFloatingPropertyWindow
            tmp = .DropDown.Items.Add("Show &Floating Property Window")
            tmp.Text = xForm.GetTranslation("Show &Floating Property Window", "SAPMenus")
            tmp.Name = "miShowFloatingPropertyWindow"
            'miShowResultValuesWhileScrolling
            tmp = .DropDown.Items.Add("Sh&ow Result Values While Scrolling")
            tmp.Text = xForm.GetTranslation("Sh&ow Result Values While Scrolling", "SAPMenus")
            tmp.Name = "miShowResultValuesWhileScrolling"
            'miShowToolTipsInForms
            tmp = .DropDown.Items.Add("Show Tool Tips In &Forms")
            tmp.Text = xForm.GetTranslation("Show Tool Tips In &Forms", "SAPMenus")
            tmp.Name = "miShowToolTipsInForms"
            'seperator
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)
            'miResetToolbars
            tmp = .DropDown.Items.Add("&Reset Toolbars")
            tmp.Text = xForm.GetTranslation("&Reset Toolbars", "SAPMenus")
            tmp.Name = "miResetToolbars"
            'miSetMenuLevel
            tmp = .DropDown.Items.Add("Set M&enu Level")
            tmp.Text = xForm.GetTranslation("Set M&enu Level", "SAPMenus")
            tmp.Name = "miSetMenuLevel"
            ' The menu level submenu is the last thing added. After its End With, the outer With
            ' on mnuOptions closes and the function returns.
            tmpmnu = CType(tmp, ToolStripMenuItem)
            With tmpmnu
                tmp = .DropDown.Items.Add("&Basic")
                tmp.Text = xForm.GetTranslation("&Basic", "SAPMenus")
                tmp.Name = "miBasic"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
                tmp = .DropDown.Items.Add("&Advanced")
                tmp.Text = xForm.GetTranslation("&Advanced", "SAPMenus")
                tmp.Name = "miAdvanced"
                FindEventsByName(tmp, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With
        End With

    End Function

    ''' <summary>
    ''' Fills the tools menu. As with the options menu, the strip must already hold an item named
    ''' "mnuTools", or setting Text on the Nothing result throws. Three plain entries are added,
    ''' then a trailing separator.
    ''' </summary>
    Private Shared Function LoadMenuItemTools(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean
        Dim mnuTools As ToolStripMenuItem
        Dim tmp As ToolStripItem
        Dim tmpSep As ToolStripSeparator
        Dim ResourcePath As String

        ResourcePath = xApplication.ResourceDirectory
        ' The cast assumes the found item is a ToolStripMenuItem; any other item type stored under
        ' this key would make CType throw an InvalidCastException.
        mnuTools = CType(msMain.Items("mnuTools"), ToolStripMenuItem)
        mnuTools.Text = xForm.GetTranslation("&Tools", "SAPMenus")
        With mnuTools
            'miMacro
            tmp = .DropDown.Items.Add("&Macro...")
            tmp.Text = xForm.GetTranslation("&Macro...", "SAPMenus")
            tmp.Name = "miMacro"
            'miVBEditor
            tmp = .DropDown.Items.Add("&Visual Basic Editor...")
            tmp.Text = xForm.GetTranslation("&Visual Basic Editor...", "SAPMenus")
            tmp.Name = "miVBEditor"
            'miAddShowPlugIns
            tmp = .DropDown.Items.Add("&Add/Show Plug Ins...")
            tmp.Text = xForm.GetTranslation("&Add/Show Plug Ins...", "SAPMenus")
            tmp.Name = "miAddShowPlugIns"
            'Seperator 1
            tmpSep = New ToolStripSeparator
            tmpSep.Enabled = False
            .DropDown.Items.Add(tmpSep)
            ' Setting Name after Add still works, because a key lookup compares each item's
            ' current Name. The named separator is the last item added here, so entries other code
            ' appends later appear below it and can be located relative to Items("sep1").
            tmpSep.Name = "sep1"
        End With
    End Function

    ''' <summary>
    ''' Fills the help menu, which requires an item named "mnuHelp" on the strip. It adds help, web
    ''' and about entries in groups split by separators, and ends with a language entry that has its
    ''' own shortcut.
    ''' </summary>
    Private Shared Function LoadMenuItemHelp(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean
        Dim mnuHelp As ToolStripMenuItem
        Dim tmp As ToolStripItem
        Dim tmpmnu As ToolStripMenuItem
        Dim tmpsep As ToolStripSeparator
        Dim ResourcePath As String

        ResourcePath = xApplication.ResourceDirectory

        ' Same lookup rule as the other menus: a missing key gives Nothing, and the next line then
        ' throws.
        mnuHelp = CType(msMain.Items("mnuHelp"), ToolStripMenuItem)
        mnuHelp.Text = xForm.GetTranslation("&Help", "SAPMenus")

        'miHelp's subitems
        With mnuHelp
            'Search for help on...
            tmp = .DropDown.Items.Add("&Contents and Index...")
            tmp.Text = xForm.GetTranslation("&Contents and Index...", "SAPMenus")
            tmp.Name = "miSearchforHelpon"
            tmpmnu = CType(tmp, ToolStripMenuItem)
            ' F1 is accepted as a shortcut without a modifier, whereas a plain letter key would be
            ' rejected by the ShortcutKeys setter. The CType leaves the value unchanged.
            tmpmnu.ShortcutKeys = CType(Keys.F1, Keys)
            ' The display string is set by hand to match the key, as with the other shortcuts in
            ' this file.
            tmpmnu.ShortcutKeyDisplayString = "F1"

            'Documentation...
            tmp = .DropDown.Items.Add("&Documentation...")
            tmp.Text = xForm.GetTranslation("&Documentation...", "SAPMenus")
            tmp.Name = "miDocumentation"

            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)

            'ZENLELIX on the Web...
            tmp = .DropDown.Items.Add("C&SI on the Web...")
            tmp.Text = xForm.GetTranslation("C&SI on the Web...", "SAPMenus")
            tmp.Name = "miCSIontheWeb"

            'Version News...
            tmp = .DropDown.Items.Add("SA&P2000 Version 15 News...")
            tmp.Text = xForm.GetTranslation("SA&P2000 Version 15 News...", "SAPMenus")
            tmp.Name = "miSAP2000V15News"

            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False

            ' This separator, once added, divides the web and news group from the about entry.
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)

            'About...
            tmp = .DropDown.Items.Add("&About SAP2000...")
            tmp.Text = xForm.GetTranslation("&About SAP2000...", "SAPMenus")
            tmp.Name = "miAboutSAP2000"

            ' A separator follows the about entry so that the language entry stands alone at the
            ' bottom of the help menu.
            tmpsep = New ToolStripSeparator
            tmpsep.Enabled = False
            .DropDown.Items.Add(tmpsep)

            'Change Language
            tmp = .DropDown.Items.Add("Change &Language")
            tmp.Text = xForm.GetTranslation("Change &Language", "SAPMenus")
            tmp.Name = "miChangeLanguage"
            tmpmnu = CType(tmp, ToolStripMenuItem)
            ' Ctrl+L is built the same way as Ctrl+U in the options menu. Any future shortcut
            ' added to these menus must not reuse either combination, or the two entries would
            ' clash.
            tmpmnu.ShortcutKeys = CType(Keys.L Or Keys.Control, Keys)
            tmpmnu.ShortcutKeyDisplayString = "Ctrl+L"

        End With

    End Function

#End Region

#End Region

End Class
