' Builds the contents of the main window's Design menu at run time by filling the existing
' "mnuDesign" entry of the supplied MenuStrip. One shared function appends entries in a fixed
' order: a submenu each for steel, concrete, aluminum and cold-formed steel frame design, then two
' plain entries, then submenus for concrete shell and bridge design. Every entry is created from
' an English caption, retitled through GetTranslation with the "SAPMenus" section and given a
' Name. Most leaf entries are then passed, with the application's main form, to FindEventsByName.
' The only state it reads is the ZenleLix.xApplication globals and the menu strip passed in;
' Option Strict Off allows implicit narrowing and late binding here, while Option Explicit On
' still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports ZenleLixAPIv1
Imports ZenleLixAPIv1.cSapModel
Imports ZenleLixAPIv1.cDatabaseTables
Imports ZenleLixAPIv1.cLoadPatterns
Imports ZenleLixAPIv1.cLoadCases
Imports ZenleLixAPIv1.cCombos
Imports ZenleLixAPIv1.cPoint
Imports ZenleLixAPIv1.cGroup
Imports ZenleLixAPIv1.cFrame
Imports ZenleLixAPIv1.cArea
Imports ZENLELIXForm.xForm
Imports ZENLELIXForm.xFileFolder
Imports ZENLELIXForm.xModel
Imports ZENLELIXForm.xTable
Imports Scripting
Imports System.Math
Imports DorveVo.xMdi

Partial Public Class xMdi

#Region "Update Menu Item Design"

    '===============================================================================================
    'Adds the design menu items under the Design menu
    '===============================================================================================
    Private Shared Function LoadMenuItemDesign(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        ' Boolean handed back to the caller by the Return at the end of the function.
        Dim Back      As Boolean          'Return value/flag
        ' Points at the Design menu's drop-down collection once it is fetched. Entries added
        ' through it appear at the top level of Design, in the order of the Add calls, while
        ' entries added inside the With blocks go one level deeper.
        Dim Items     As ToolStripItemCollection
        ' Holds the top-level Design entry found by its name; only its text and drop-down are
        ' changed, and its position in the strip stays as it was.
        Dim Item      As ToolStripMenuItem             'Menus, as tool strip items, to be added/replaced
        ' Reused for every entry created below. Each Add call replaces the reference, but the
        ' earlier entry stays in the collection it was added to, so reassigning this variable
        ' never removes anything from the menu.
        Dim ItemChild As ToolStripItem    'As a submenu item under an menu item
        ' A fresh separator is built for each gap because a ToolStripItem has a single owner;
        ' adding the same instance to a second collection would move it out of the first instead
        ' of showing it twice.
        Dim Separator As ToolStripSeparator            'we need these specifically for the separator

        Dim ResourceDirectory As String
        ResourceDirectory = ZenleLix.xApplication.ResourceDirectory

        ' Looks the item up by its Name key within the strip's own Items. If no item is named
        ' "mnuDesign" the lookup yields Nothing and the next line throws a NullReferenceException.
        ' If the item is not a ToolStripMenuItem, the CType throws an InvalidCastException, so the
        ' form must keep both that name and that type.
        Item = CType(msMain.Items("mnuDesign"), ToolStripMenuItem)
        ' The ampersand marks the following letter as the access key, here G for Alt+G. The same
        ' literal serves as the English caption and as the lookup text passed to GetTranslation
        ' with the "SAPMenus" section, and every caption in this function follows that rule.
        Item.Text = GetTranslation("Desi&gn", "SAPMenus")

        ' Reading DropDown creates the drop-down if the item has none yet. Add appends after
        ' whatever the collection already holds, and nothing in this function removes entries, so
        ' running it a second time on the same strip would list every Design entry twice.
        Items = Item.DropDown.Items       'this is the menu to add/change

        'Expanded Menus
        ItemChild = Items.Add("&Steel Frame Design")
        ' Add has already shown the English literal, and the Text is then replaced by its
        ' translated form. Both calls use the identical string, so a caption edit must be made in
        ' both places to keep the default text and the translation key equal.
        ItemChild.Text = GetTranslation("&Steel Frame Design", "SAPMenus")
        ' The Name is the key for lookups such as the one used for mnuDesign above. It only needs
        ' to be unique within the collection that holds the item, not across the whole menu.
        ItemChild.Name = "miSteelFrameDesignX"
        ' Only the four frame-design submenu heads and their Start Design entries get images.
        ' Pixels of the magenta colour set on the next line are drawn transparent instead of
        ' painted.
        ItemChild.Image = My.Resources.Resources.msSteelFrameDesign
        ItemChild.ImageTransparentColor = Color.Magenta
        ' Add returns the ToolStripItem base type, which has no DropDown, and the cast exposes it.
        ' It succeeds because a drop-down menu's Add(text) creates a ToolStripMenuItem for
        ' ordinary caption text.
        Dim itemSteel As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)

        ' The With target is evaluated once, so each .Add below goes into the steel submenu.
        ' Touching DropDown here is also what turns the steel entry into a submenu head; the head
        ' itself gets no FindEventsByName call.
        With itemSteel.DropDown.Items

            ' Each leaf follows the same four steps: Add with the English caption, replace Text
            ' with its translation, set a Name, then call FindEventsByName.
            ItemChild = .Add("Vie&w/Revise Preferences...")
            ItemChild.Text = GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            ItemChild.Name = "miSteelFrameDesignPrefs"
            ' The call receives the finished item, so its Text and Name are already final. It also
            ' receives the main form taken from ZenleLix.xApplication.MDIMe, the flag True and the
            ' strings "MenuItemOn" and "_General". Every leaf inside the submenus of this function
            ' gets the same arguments.
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("View/Revise &Overwrites...")
            ItemChild.Text = GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            ' Name is a plain string, so a slash like this one is accepted. Code that looks the
            ' item up must spell the key exactly, including the slash.
            ItemChild.Name = "miView/ReviseSteelOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ' Every separator in this function is disabled and named sepN, with N restarting at 1
            ' in each submenu. Key lookups on an Items collection search only that collection, so
            ' the repeated names in different submenus do not collide.
            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            ' The Name is set after the separator is already in the collection. Add does not
            ' depend on it, so the order of these two lines does not matter.
            Separator.Name = "sep1"

            ' Group selection and the displacement and time period target entries appear in the
            ' steel, aluminum and cold-formed steel submenus, but not in the concrete one.
            ItemChild = .Add("Select Design &Groups...")
            ItemChild.Text = GetTranslation("Select Design &Groups...", "SAPMenus")
            ItemChild.Name = "miSelectSteelDesignGroup"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Select Design &Combos...")
            ItemChild.Text = GetTranslation("Select Design &Combos...", "SAPMenus")
            ItemChild.Name = "miSelectSteelDesignCombo"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep2"

            ItemChild = .Add("Set Disp&lacement Targets...")
            ItemChild.Text = GetTranslation("Set Disp&lacement Targets...", "SAPMenus")
            ItemChild.Name = "miSetSteelLateralDisplacementTargets"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Set &Time Period Targets...")
            ItemChild.Text = GetTranslation("Set &Time Period Targets...", "SAPMenus")
            ItemChild.Name = "miSetSteelTimePeriodTargets"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep3"

            ' Apart from the submenu heads, the Start Design entry of each frame submenu is the
            ' only entry to carry an image, and it also gets a keyboard shortcut.
            ItemChild = .Add("Start &Design/Check of Structure")
            ItemChild.Text = GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ItemChild.Name = "miStartSteelDesign/CheckofStructure"
            ItemChild.Image = My.Resources.Resources.msStartSteelDesignCheckofStructure
            ItemChild.ImageTransparentColor = Color.Magenta
            ' Declared inside the With block, whose body is its own scope, so each of the other
            ' frame submenus can declare its own ShortCutItem without a naming clash. The cast
            ' reaches ShortcutKeys, which the base ToolStripItem lacks.
            Dim ShortCutItem As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)
            ' Keys values are flags combined with Or. F5 is 116 and Shift is 65536, giving 65652,
            ' which the item handles as Shift+F5. The setter throws an
            ' InvalidEnumArgumentException for a value that is not a valid shortcut.
            ShortCutItem.ShortcutKeys = Keys.F5 Or Keys.Shift
            ' The display string is drawn in place of the text derived from ShortcutKeys, so it
            ' has to be edited by hand whenever the key combination changes.
            ShortCutItem.ShortcutKeyDisplayString = "Shift+F5"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("I&nteractive Steel Frame Design")
            ItemChild.Text = GetTranslation("I&nteractive Steel Frame Design", "SAPMenus")
            ItemChild.Name = "miInteractiveSteelFrameDesign"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep4"

            ' The fatigue and punching load entries below appear only in the steel submenu.
            ItemChild = .Add("&Fatigue Design Parameters...")
            ItemChild.Text = GetTranslation("&Fatigue Design Parameters...", "SAPMenus")
            ItemChild.Name = "miAPIFatigueDesignParameters"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Start Fatigue Chec&k")
            ItemChild.Text = GetTranslation("Start Fatigue Chec&k", "SAPMenus")
            ItemChild.Name = "miStartAPIFatigueCheck"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep5"

            ItemChild = .Add("Punching Load &Joint Assigns...")
            ItemChild.Text = GetTranslation("Punching Load &Joint Assigns...", "SAPMenus")
            ItemChild.Name = "miAPISteelPunchingLoadJointAssigns"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Sta&rt Punching Load Check")
            ItemChild.Text = GetTranslation("Sta&rt Punching Load Check", "SAPMenus")
            ItemChild.Name = "miStartAPISteelPunchingLoadCheck"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Int&eractive Punching Load Check...")
            ItemChild.Text = GetTranslation("Int&eractive Punching Load Check...", "SAPMenus")
            ItemChild.Name = "miInteractiveAPISteelPunchingLoadCheck"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep6"

            ItemChild = .Add("Display Design &Info...")
            ItemChild.Text = GetTranslation("Display Design &Info...", "SAPMenus")
            ItemChild.Name = "miDisplaySteelDesignInfo"
            ' The variable declared for the Start Design entry is reused here, cast from the newly
            ' added entry.
            ShortCutItem = CType(ItemChild, ToolStripMenuItem)
            ' Adding Control gives 116 + 65536 + 131072 = 196724. Across the function, the
            ' function key picks the material (F5 steel, F6 concrete, F7 aluminum, F8 cold-formed
            ' steel), Shift alone marks the Start Design entry and Ctrl+Shift the Display Design
            ' Info entry. Each combination is assigned to exactly one entry.
            ShortCutItem.ShortcutKeys = Keys.F5 Or Keys.Shift Or Keys.Control
            ShortCutItem.ShortcutKeyDisplayString = "Ctrl+Shift+F5"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep7"

            ' Make Auto Select Section Null appears in the steel, aluminum and cold-formed
            ' submenus, but not in the concrete one.
            ItemChild = .Add("Make &Auto Select Section Null...")
            ItemChild.Text = GetTranslation("Make &Auto Select Section Null...", "SAPMenus")
            ItemChild.Name = "miMakeAutoSelectSteelSectionNull"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("C&hange Design Section...")
            ItemChild.Text = GetTranslation("C&hange Design Section...", "SAPMenus")
            ItemChild.Name = "miChangeSteelDesignSection"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Re&set Design Section to Last Analysis...")
            ItemChild.Text = GetTranslation("Re&set Design Section to Last Analysis...", "SAPMenus")
            ItemChild.Name = "miResetSteelDesignSectiontoLastAnalysis"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep8"

            ' In every frame submenu, the two verify entries form their own group after the
            ' section-change entries.
            ItemChild = .Add("&Verify Analysis vs Design Section...")
            ItemChild.Text = GetTranslation("&Verify Analysis vs Design Section...", "SAPMenus")
            ItemChild.Name = "miVerifyAnalysisvsSteelDesignSection"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Verify All Members &Passed...")
            ItemChild.Text = GetTranslation("Verify All Members &Passed...", "SAPMenus")
            ItemChild.Name = "miVerifyallSteelMembersPassed"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep9"

            ' A reset-overwrites and delete-results pair closes each frame submenu, after its last
            ' separator.
            ItemChild = .Add("Reset All Steel Over&writes...")
            ItemChild.Text = GetTranslation("Reset All Steel Over&writes...", "SAPMenus")
            ItemChild.Name = "miResetAllSteelOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Delete Steel Design Res&ults...")
            ItemChild.Text = GetTranslation("Delete Steel Design Res&ults...", "SAPMenus")
            ItemChild.Name = "miDeleteSteelDesignResults"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With

        'make other menu items expand under Design menu item
        ItemChild = Items.Add("&Concrete Frame Design")
        ' The concrete submenu repeats the steel pattern with fewer entries. It has no group
        ' selection, displacement or time period target, fatigue, punching or auto-select entries.
        ItemChild.Text = GetTranslation("&Concrete Frame Design", "SAPMenus")
        ItemChild.Name = "miConcreteFrameDesignX"
        ItemChild.Image = My.Resources.Resources.msConcreteFrameDesign
        ItemChild.ImageTransparentColor = Color.Magenta
        ' Cast as for the steel head, so the concrete entry's DropDown can be filled.
        Dim itemConcrete As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)

        With itemConcrete.DropDown.Items

            ' This caption literal is the same as the steel one, so both share one translation
            ' key, while their Names keep them apart as lookup keys.
            ItemChild = .Add("Vie&w/Revise Preferences...")
            ItemChild.Text = GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            ItemChild.Name = "miConcreteFrameDesignPrefs"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("View/Revise &Overwrites...")
            ItemChild.Text = GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            ItemChild.Name = "miView/ReviseConcreteOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            ' The separator names restart at sep1 here; they only need to be unique inside this
            ' submenu.
            Separator.Name = "sep1"

            ItemChild = .Add("Select Design &Combos...")
            ItemChild.Text = GetTranslation("Select Design &Combos...", "SAPMenus")
            ItemChild.Name = "miSelectConcreteDesignCombo"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep2"

            ItemChild = .Add("Start &Design/Check of Structure")
            ItemChild.Text = GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ItemChild.Name = "miStartConcreteDesign/CheckofStructure"
            ItemChild.Image = My.Resources.Resources.msStartConcreteDesignCheckofStructure
            ItemChild.ImageTransparentColor = Color.Magenta
            ' Declaring a new ShortCutItem is legal here because the steel block's variable went
            ' out of scope at its End With.
            Dim ShortCutItem As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)
            ' F6 is 117, so Shift+F6 is 117 + 65536 = 65653, and the Ctrl+Shift form below adds
            ' 131072 to give 196725.
            ShortCutItem.ShortcutKeys = Keys.F6 Or Keys.Shift
            ShortCutItem.ShortcutKeyDisplayString = "Shift+F6"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("I&nteractive Concrete Frame Design")
            ItemChild.Text = GetTranslation("I&nteractive Concrete Frame Design", "SAPMenus")
            ItemChild.Name = "miInteractiveConcreteFrameDesign"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep3"

            ItemChild = .Add("Display Design &Info...")
            ItemChild.Text = GetTranslation("Display Design &Info...", "SAPMenus")
            ItemChild.Name = "miDisplayConcreteDesignInfo"
            ShortCutItem = CType(ItemChild, ToolStripMenuItem)
            ShortCutItem.ShortcutKeys = Keys.F6 Or Keys.Shift Or Keys.Control
            ShortCutItem.ShortcutKeyDisplayString = "Ctrl+Shift+F6"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep4"

            ' With no auto-select entry in this submenu, Change Design Section directly follows
            ' the separator after Display Design Info.
            ItemChild = .Add("C&hange Design Section...")
            ItemChild.Text = GetTranslation("C&hange Design Section...", "SAPMenus")
            ItemChild.Name = "miChangeConcreteDesignSection"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Re&set Design Section to Last Analysis...")
            ItemChild.Text = GetTranslation("Re&set Design Section to Last Analysis...", "SAPMenus")
            ItemChild.Name = "miResetConcreteDesignSectiontoLastAnalysis"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep5"

            ItemChild = .Add("&Verify Analysis vs Design Section...")
            ItemChild.Text = GetTranslation("&Verify Analysis vs Design Section...", "SAPMenus")
            ItemChild.Name = "miVerifyAnalysisvsConcreteDesignSection"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Verify All Members &Passed...")
            ItemChild.Text = GetTranslation("Verify All Members &Passed...", "SAPMenus")
            ' This Name omits the material that the matching steel, aluminum and cold-formed names
            ' include, so code locating it by key must use this exact string.
            ItemChild.Name = "miVerifyallMembersPassed"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep6"

            ItemChild = .Add("Reset All Concrete Over&writes...")
            ItemChild.Text = GetTranslation("Reset All Concrete Over&writes...", "SAPMenus")
            ItemChild.Name = "miResetAllConcreteOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Delete Concrete Design Res&ults...")
            ItemChild.Text = GetTranslation("Delete Concrete Design Res&ults...", "SAPMenus")
            ItemChild.Name = "miDeleteConcreteDesignResults"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With
        'make other menu items expand under Design menu item
        ItemChild = Items.Add("&Aluminum Frame Design")
        ' The aluminum submenu follows the steel layout without the fatigue and punching entries.
        ' Several captions here use the plural Sections, so their translation keys differ from the
        ' singular steel and concrete ones.
        ItemChild.Text = GetTranslation("&Aluminum Frame Design", "SAPMenus")
        ItemChild.Name = "miAluminumFrameDesignX"
        ItemChild.Image = My.Resources.Resources.msAluminumFrameDesign
        ItemChild.ImageTransparentColor = Color.Magenta
        Dim itemAluminum As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)

        With itemAluminum.DropDown.Items

            ItemChild = .Add("Vie&w/Revise Preferences...")
            ItemChild.Text = GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            ItemChild.Name = "miAluminumFrameDesignPrefs"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("View/Revise &Overwrites...")
            ItemChild.Text = GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            ItemChild.Name = "miView/ReviseAluminumOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep1"

            ItemChild = .Add("Select Design &Groups...")
            ItemChild.Text = GetTranslation("Select Design &Groups...", "SAPMenus")
            ' Some aluminum names use the shorter Alum spelling while others use Aluminum; keys
            ' must be matched exactly as written.
            ItemChild.Name = "miSelectAlumDesignGroup"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Select Design &Combos...")
            ItemChild.Text = GetTranslation("Select Design &Combos...", "SAPMenus")
            ItemChild.Name = "miSelectAluminumDesignCombo"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep2"

            ItemChild = .Add("Set Disp&lacement Targets...")
            ItemChild.Text = GetTranslation("Set Disp&lacement Targets...", "SAPMenus")
            ItemChild.Name = "miSetAlumLateralDisplacementTargets"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Set &Time Period Targets...")
            ItemChild.Text = GetTranslation("Set &Time Period Targets...", "SAPMenus")
            ItemChild.Name = "miSetAlumTimePeriodTargets"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep3"

            ItemChild = .Add("Start &Design/Check of Structure")
            ItemChild.Text = GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ItemChild.Name = "miStartAluminumDesign/CheckofStructure"
            ItemChild.Image = My.Resources.Resources.msStartAluminumDesignCheckofStructure
            ItemChild.ImageTransparentColor = Color.Magenta
            Dim ShortCutItem As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)
            ' F7 is 118, so Shift+F7 is 65654, and adding Control for Display Design Info gives
            ' 196726.
            ShortCutItem.ShortcutKeys = Keys.F7 Or Keys.Shift
            ShortCutItem.ShortcutKeyDisplayString = "Shift+F7"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("I&nteractive Aluminum Frame Design...")
            ItemChild.Text = GetTranslation("I&nteractive Aluminum Frame Design...", "SAPMenus")
            ItemChild.Name = "miInteractiveAluminumFrameDesign"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep4"

            ItemChild = .Add("Display Design &Info...")
            ItemChild.Text = GetTranslation("Display Design &Info...", "SAPMenus")
            ItemChild.Name = "miDisplayAluminumDesignInfo"
            ShortCutItem = CType(ItemChild, ToolStripMenuItem)
            ShortCutItem.ShortcutKeys = Keys.F7 Or Keys.Shift Or Keys.Control
            ShortCutItem.ShortcutKeyDisplayString = "Ctrl+Shift+F7"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep5"

            ' As in steel, Make Auto Select Section Null leads the section group here, followed by
            ' the plural Change and Reset captions.
            ItemChild = .Add("Make &Auto Select Section Null...")
            ItemChild.Text = GetTranslation("Make &Auto Select Section Null...", "SAPMenus")
            ItemChild.Name = "miMakeAutoSelectAlumSectionNull"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("C&hange Design Sections...")
            ItemChild.Text = GetTranslation("C&hange Design Sections...", "SAPMenus")
            ItemChild.Name = "miChangeAluminumDesignSection"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Re&set Design Sections to Last Analysis...")
            ItemChild.Text = GetTranslation("Re&set Design Sections to Last Analysis...", "SAPMenus")
            ItemChild.Name = "miResetAluminumDesignSectiontoLastAnalysis"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep6"

            ' The plural caption here gives this verify entry a different translation key from the
            ' steel and concrete entries with the same purpose.
            ItemChild = .Add("&Verify Analysis vs Design Sections...")
            ItemChild.Text = GetTranslation("&Verify Analysis vs Design Sections...", "SAPMenus")
            ItemChild.Name = "miVerifyAnalysisvsAluminumDesignSection"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Verify All Members &Passed...")
            ItemChild.Text = GetTranslation("Verify All Members &Passed...", "SAPMenus")
            ItemChild.Name = "miVerifyallAluminumMembersPassed"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep7"

            ItemChild = .Add("Reset All Aluminum Over&writes...")
            ItemChild.Text = GetTranslation("Reset All Aluminum Over&writes...", "SAPMenus")
            ItemChild.Name = "miResetAllAluminumOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Delete Aluminum Design Res&ults...")
            ItemChild.Text = GetTranslation("Delete Aluminum Design Res&ults...", "SAPMenus")
            ItemChild.Name = "miDeleteAluminumDesignResults"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With

        'make other menu items expand under Design menu item
        ItemChild = Items.Add("Cold-&Formed Steel Frame Design")
        ' The image resource property uses an underscore where the caption and Name have a hyphen,
        ' because a resource property name must be a valid identifier while Name accepts any
        ' string.
        ItemChild.Text = GetTranslation("Cold-&Formed Steel Frame Design", "SAPMenus")
        ItemChild.Name = "miCold-FormedSteelFrameDesignX"
        ItemChild.Image = My.Resources.Resources.msCold_FormedSteelFrameDesign
        ItemChild.ImageTransparentColor = Color.Magenta
        Dim itemLight As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)

        ' Same layout as the aluminum submenu, entry for entry and separator for separator, with
        ' captions and names specific to cold-formed steel.
        With itemLight.DropDown.Items

            ItemChild = .Add("Vie&w/Revise Preferences...")
            ItemChild.Text = GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            ItemChild.Name = "miCold-FormedSteelFrameDesignPrefs"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("View/Revise &Overwrites...")
            ItemChild.Text = GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            ItemChild.Name = "miView/ReviseColdOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep1"

            ItemChild = .Add("Select Design &Groups...")
            ItemChild.Text = GetTranslation("Select Design &Groups...", "SAPMenus")
            ItemChild.Name = "miSelectColdDesignGroup"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Select Design &Combos...")
            ItemChild.Text = GetTranslation("Select Design &Combos...", "SAPMenus")
            ItemChild.Name = "miSelectColdDesignCombo"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep2"

            ItemChild = .Add("Set Disp&lacement Targets...")
            ItemChild.Text = GetTranslation("Set Disp&lacement Targets...", "SAPMenus")
            ItemChild.Name = "miSetColdLateralDisplacementTargets"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Set &Time Period Targets...")
            ItemChild.Text = GetTranslation("Set &Time Period Targets...", "SAPMenus")
            ItemChild.Name = "miSetColdTimePeriodTargets"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep3"

            ItemChild = .Add("Start &Design/Check of Structure")
            ItemChild.Text = GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ItemChild.Name = "miStartColdDesign/CheckofStructure"
            ItemChild.Image = My.Resources.Resources.msStartColdDesignCheckofStructure
            ItemChild.ImageTransparentColor = Color.Magenta
            Dim ShortCutItem As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)
            ' F8 is 119, so Shift+F8 is 65655; with Control added at the Display Design Info entry
            ' it becomes 196727.
            ShortCutItem.ShortcutKeys = Keys.F8 Or Keys.Shift
            ShortCutItem.ShortcutKeyDisplayString = "Shift+F8"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("I&nteractive Cold Formed Steel Frame Design...")
            ItemChild.Text = GetTranslation("I&nteractive Cold Formed Steel Frame Design...", "SAPMenus")
            ItemChild.Name = "miInteractiveColdDesign"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep4"

            ItemChild = .Add("Display Design &Info...")
            ItemChild.Text = GetTranslation("Display Design &Info...", "SAPMenus")
            ItemChild.Name = "miDisplayColdDesignInfo"
            ShortCutItem = CType(ItemChild, ToolStripMenuItem)
            ShortCutItem.ShortcutKeys = Keys.F8 Or Keys.Shift Or Keys.Control
            ShortCutItem.ShortcutKeyDisplayString = "Ctrl+Shift+F8"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep5"

            ItemChild = .Add("Make &Auto Select Section Null...")
            ItemChild.Text = GetTranslation("Make &Auto Select Section Null...", "SAPMenus")
            ItemChild.Name = "miMakeAutoSelectColdSectionNull"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("C&hange Design Sections...")
            ItemChild.Text = GetTranslation("C&hange Design Sections...", "SAPMenus")
            ItemChild.Name = "miChangeColdDesignSections"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Re&set Design Sections to Last Analysis...")
            ItemChild.Text = GetTranslation("Re&set Design Sections to Last Analysis...", "SAPMenus")
            ItemChild.Name = "miResetColdDesignSectionstoLastAnalysis"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep6"

            ItemChild = .Add("&Verify Analysis vs Design Sections...")
            ItemChild.Text = GetTranslation("&Verify Analysis vs Design Sections...", "SAPMenus")
            ItemChild.Name = "miVerifyAnalysisvsColdDesignSections"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Verify All Members &Passed...")
            ItemChild.Text = GetTranslation("Verify All Members &Passed...", "SAPMenus")
            ItemChild.Name = "miVerifyAllColdMembersPassed"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep7"

            ItemChild = .Add("Reset All Cold Formed Steel Over&writes...")
            ItemChild.Text = GetTranslation("Reset All Cold Formed Steel Over&writes...", "SAPMenus")
            ItemChild.Name = "miResetAllColdOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Delete Cold Formed Steel Design Res&ults...")
            ItemChild.Text = GetTranslation("Delete Cold Formed Steel Design Res&ults...", "SAPMenus")
            ItemChild.Name = "miDeleteColdDesignResults"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With

        ' Back at the top level, this separator goes into the Design collection itself, after the
        ' four frame submenus. Its names sep1 and sep2 only need to differ within that collection.
        Separator = New ToolStripSeparator
        Separator.Enabled = False
        Items.Add(Separator)
        Separator.Name = "sep1"

        ' Lateral Bracing and the Overwrite Frame Design Procedure entry below are plain entries
        ' with no submenu, image or shortcut. Unlike the leaves inside the submenus, they get no
        ' FindEventsByName call here.
        ItemChild = Items.Add("Lateral &Bracing")
        ItemChild.Text = GetTranslation("Lateral &Bracing", "SAPMenus")
        ItemChild.Name = "miLateralBracing"

        Separator = New ToolStripSeparator
        Separator.Enabled = False
        Items.Add(Separator)
        Separator.Name = "sep2"

        ItemChild = Items.Add("Overwrite Frame Design &Procedure...")
        ItemChild.Text = GetTranslation("Overwrite Frame Design &Procedure...", "SAPMenus")
        ItemChild.Name = "miOverwriteFrameDesignProcedure"

        'General names
        ItemChild = Items.Add("Concrete S&hell Design")
        ' The concrete shell head has no image, and none of its entries gets a shortcut or image,
        ' so the function-key scheme covers only the four frame submenus.
        ItemChild.Text = GetTranslation("Concrete S&hell Design", "SAPMenus")
        ItemChild.Name = "miConcreteShellDesign"
        ' Cast as for the frame heads, so the shell entry's DropDown can be filled.
        Dim itemConcreteShell As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)

        With itemConcreteShell.DropDown.Items

            ItemChild = .Add("Select Design &Combos...")
            ItemChild.Text = GetTranslation("Select Design &Combos...", "SAPMenus")
            ItemChild.Name = "miSelectConcreteSDesignCombo"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep1"

            ' The entry order differs from the frame submenus: design combos come first, then
            ' shell design sections, then overwrites. There are no preference, group or target
            ' entries.
            ItemChild = .Add("Define Shell Design &Sections...")
            ItemChild.Text = GetTranslation("Define Shell Design &Sections...", "SAPMenus")
            ItemChild.Name = "miDefineConcreteSDesignSection"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep2"

            ItemChild = .Add("View/Revise &Overwrites...")
            ItemChild.Text = GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            ItemChild.Name = "miView/ReviseConcreteSOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep3"

            ' Unlike the frame submenus, this Start Design entry sets no ShortcutKeys and no
            ' image, so it is reached only through the menu and its access key.
            ItemChild = .Add("Start &Design/Check of Structure")
            ItemChild.Text = GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ItemChild.Name = "miStartConcreteSDesign/CheckofStructure"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("I&nteractive Concrete Shell Design...")
            ItemChild.Text = GetTranslation("I&nteractive Concrete Shell Design...", "SAPMenus")
            ItemChild.Name = "miInteractiveConcreteShellDesign"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep4"

            ItemChild = .Add("Display Design &Info...")
            ItemChild.Text = GetTranslation("Display Design &Info...", "SAPMenus")
            ItemChild.Name = "miDisplayConcreteSDesignInfo"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep5"

            ItemChild = .Add("Reset All Concrete Shell Over&writes...")
            ItemChild.Text = GetTranslation("Reset All Concrete Shell Over&writes...", "SAPMenus")
            ItemChild.Name = "miResetAllConcreteSOverwrites"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ' The caption reads Delete All … Results, unlike the frame submenus' Delete … Design
            ' Results wording, so its translation key is its own.
            ItemChild = .Add("Delete All Concrete Shell Res&ults...")
            ItemChild.Text = GetTranslation("Delete All Concrete Shell Res&ults...", "SAPMenus")
            ItemChild.Name = "miDeleteAllConcreteShellResults"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With

        ' The bridge submenu is the last entry added to the Design menu, and its head has no
        ' image.
        ItemChild = Items.Add("&Bridge Design")
        ItemChild.Text = GetTranslation("&Bridge Design", "SAPMenus")
        ItemChild.Name = "miBridgeDesign"

        Dim itemBridge As ToolStripMenuItem = CType(ItemChild, ToolStripMenuItem)
        ' Separators split its entries into three groups: preferences; the seismic requests, run
        ' and report trio; and the general design requests with their run.
        With itemBridge.DropDown.Items

            ItemChild = .Add("View/Revise &Preferences...")
            ItemChild.Text = GetTranslation("View/Revise &Preferences...", "SAPMenus")
            ItemChild.Name = "miBridgeDesignPreferences"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep1"

            ' The three seismic entries sit between the first and second separators, so they form
            ' a group of their own.
            ItemChild = .Add("Define Seismic Design R&equests...")
            ItemChild.Text = GetTranslation("Define Seismic Design R&equests...", "SAPMenus")
            ItemChild.Name = "miBridgeSeismicDesignRequests"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Start &Seismic Design of Bridge")
            ItemChild.Text = GetTranslation("Start &Seismic Design of Bridge", "SAPMenus")
            ItemChild.Name = "miBridgeDesignSeismic"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Create Seismic Design Rep&ort")
            ItemChild.Text = GetTranslation("Create Seismic Design Rep&ort", "SAPMenus")
            ItemChild.Name = "miBridgeSeismicDesignReport"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            Separator = New ToolStripSeparator
            Separator.Enabled = False
            .Add(Separator)
            Separator.Name = "sep2"

            ' Define Design Requests and Start Design/Check of Bridge close the submenu, after the
            ' seismic group.
            ItemChild = .Add("Define Design &Requests...")
            ItemChild.Text = GetTranslation("Define Design &Requests...", "SAPMenus")
            ItemChild.Name = "miBridgeDesignDefineRequests"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

            ItemChild = .Add("Start &Design/Check of Bridge")
            ItemChild.Text = GetTranslation("Start &Design/Check of Bridge", "SAPMenus")
            ItemChild.Name = "miBridgeDesignSuper"
            FindEventsByName(ItemChild, ZenleLix.xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With

        ' Everything the function builds is left in the menu strip's item collections; only the
        ' flag goes back to the caller.
        Return Back

    End Function

#End Region

End Class
