Option Explicit On

Imports ZenleLixBridge15
Imports System.Windows.Forms
Partial Public Class xMdi

    ''' <summary>
    ''' Appends four split buttons to tsDesign in the order steel, concrete, aluminum, cold-formed,
    ''' with a disabled separator after each of the first three. Nothing is cleared or checked
    ''' first, so a second call on the same strip adds a second full set after the first.
    ''' </summary>
    Public Shared Function LoadToolStripDesign(ByRef tsDesign As ToolStrip) As Boolean

        ' Receives the index returned by Items.Add for the button just added.
        Dim ItemCount As Integer
        ' Only the closing loop uses this index. On a strip that starts empty, the method leaves
        ' seven top-level items (four buttons and three separators), so i runs from 0 to 6.
        Dim i As Integer
        Dim DLL As String

        ' A ToolStripItem has a single owner, so each separator is created anew rather than
        ' reused. Adding the same instance again would move it out of the earlier collection
        ' instead of copying it.
        Dim nSeparator As ToolStripSeparator
        ' This variable is reassigned for each of the four buttons. Each With block is bound to
        ' the button created just before it, so its drop-down entries land on that button only.
        Dim tsSplitButton As ToolStripSplitButton
        ' Holds each drop-down entry that DropDown.Items.Add returns for a caption. It is typed as
        ' ToolStripItem, so only base members such as Name, Text, Image and ImageTransparentColor
        ' are set through it.
        Dim tsItem As ToolStripItem

        DLL = xApplication.ResourceDirectory

        '*********** Design ******************************
        '
        ' Split Button
        '
        tsSplitButton = New ToolStripSplitButton
        ' Alpha 0 makes this colour fully transparent, so the button shows the strip's own
        ' background. The same value is used for every image transparency setting in this method
        ' and again in the closing loop.
        tsSplitButton.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        ' The back colour gets the same alpha-0 value as the image transparency. Each of the other
        ' three split buttons gets this same pair of settings before it is added to tsDesign.
        tsSplitButton.BackColor = Color.FromArgb(0, 255, 255, 255)
        ' Items.Add returns the zero-based index of the new item, so ItemCount is a position, not
        ' a count. On an empty strip the steel button lands at 0, its trailing separator at 1, and
        ' the concrete button at 2. The next four lines reach this same button through that index.
        ItemCount = tsDesign.Items.Add(tsSplitButton)
        ' The Name set here is the key that string lookups on tsDesign.Items use. For example,
        ' tsDesign.Items("miSteelFrameDesign") scans the items, compares Names without regard to
        ' case, and returns the first match. A lookup by key therefore finds this button only
        ' while its Name stays as written.
        tsDesign.Items.Item(ItemCount).Name = "miSteelFrameDesign"
        ' Every caption and tooltip in this method is looked up in the same "SAPMenus" group,
        ' keyed by its English text.
        tsDesign.Items.Item(ItemCount).ToolTipText = xForm.GetTranslation("Start Steel Design/Check of Structure", "SAPMenus")
        ' The toolbar image comes from the project resources. The transparent colour on the next
        ' line is applied once the image is in place, on the object the index points to, which is
        ' tsSplitButton itself.
        tsDesign.Items.Item(ItemCount).Image = My.Resources.tsSteelFrameDesign
        tsDesign.Items.Item(ItemCount).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        ' Split buttons are wired with the "_GeneralDesign" suffix, while every drop-down entry
        ' below uses "_General". Each block assigns Name before this call, and new items should
        ' keep that order.
        FindEventsByName(tsSplitButton, xApplication.MDIMe, True, "MenuItemOn", "_GeneralDesign")

        ' Entries show in the drop-down in the order they are added. This block builds 30 items,
        ' 21 entries and 9 separators, which makes steel the longest list of the four. Concrete
        ' has 18 items, and aluminum and cold-formed have 22 each.
        With tsSplitButton
            ' The caption passed to Add is replaced a few lines down by the translated caption, so
            ' only the GetTranslation result is ever shown. The English string given to
            ' GetTranslation acts as the lookup key, and its ampersand marks the access-key
            ' letter.
            tsItem = .DropDown.Items.Add("Vie&w/Revise Preferences...")
            ' The same captions recur in all four drop-downs. The Name, which carries the
            ' material, is what tells these otherwise identical entries apart, so every new entry
            ' needs a Name of its own.
            tsItem.Name = "miSteelFrameDesignPrefs"
            tsItem.Text = xForm.GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("View/Revise &Overwrites...")
            ' The slash is part of this Name as written, as it is in the start-entry Names further
            ' down. A Name is a plain string, so a key lookup must include the slash.
            tsItem.Name = "miView/ReviseSteelOverwrites"
            tsItem.Text = xForm.GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            ' Each separator in this method is disabled before it is added, whether it goes into a
            ' drop-down or onto tsDesign itself.
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            ' The Name is set after the separator is already in the collection. A key lookup still
            ' finds it, because the lookup reads Name at the moment it runs. In this list
            ' sepSteel1 sits at index 2, after the two View/Revise entries.
            nSeparator.Name = "sepSteel1"
            '
            tsItem = .DropDown.Items.Add("Select Design &Groups...")
            ' The design-groups entry is offered for steel, aluminum and cold-formed, but not for
            ' concrete. Its three Names use Steel, Alum and Cold as the material word.
            tsItem.Name = "miSelectSteelDesignGroup"
            tsItem.Text = xForm.GetTranslation("Select Design &Groups...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Select Design &Combos...")
            ' The combos entry is the one that all four drop-downs share after the View/Revise
            ' pair. In every list its caption key is the same and only the material word in the
            ' Name differs.
            tsItem.Name = "miSelectSteelDesignCombo"
            tsItem.Text = xForm.GetTranslation("Select Design &Combos...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            ' sepSteel2 lands at index 5, after the groups entry at 3 and the combos entry at 4.
            nSeparator.Name = "sepSteel2"
            '
            tsItem = .DropDown.Items.Add("Set Disp&lacement Targets...")
            ' The displacement-target and time-period-target entries exist only for steel,
            ' aluminum and cold-formed, at indexes 6 and 7 in each of those lists.
            tsItem.Name = "miSetSteelLateralDisplacementTargets"
            tsItem.Text = xForm.GetTranslation("Set Disp&lacement Targets...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Set &Time Period Targets...")
            tsItem.Name = "miSetSteelTimePeriodTargets"
            tsItem.Text = xForm.GetTranslation("Set &Time Period Targets...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            ' sepSteel3 is at index 8, directly above the start entry at index 9.
            nSeparator.Name = "sepSteel3"
            '
            tsItem = .DropDown.Items.Add("Start &Design/Check of Structure")
            ' The start entry of each drop-down carries an image. Steel and concrete use a menu
            ' resource of their own for it, while aluminum and cold-formed reuse their toolbar
            ' button's image.
            tsItem.Name = "miStartSteelDesign/CheckofStructure"
            tsItem.Text = xForm.GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ' Within the drop-downs, only the start entries carry an image.
            tsItem.Image = My.Resources.msStartSteelDesignCheckofStructure
            ' The closing loop stops at the top-level items, so this line is the only place where
            ' the start entry's transparent colour is set.
            tsItem.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("I&nteractive Steel Frame Design")
            ' The interactive caption names the material. Each drop-down therefore passes a
            ' different key to GetTranslation here, unlike the shared captions above.
            tsItem.Name = "miInteractiveSteelFrameDesign"
            tsItem.Text = xForm.GetTranslation("I&nteractive Steel Frame Design", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            ' sepSteel4, at index 11, opens the fatigue group. The fatigue entries follow at
            ' indexes 12 and 13.
            nSeparator.Name = "sepSteel4"
            '
            tsItem = .DropDown.Items.Add("&Fatigue Design Parameters...")
            ' The fatigue and punching-load entries exist only in the steel drop-down.
            tsItem.Name = "miAPIFatigueDesignParameters"
            tsItem.Text = xForm.GetTranslation("&Fatigue Design Parameters...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Start Fatigue Chec&k")
            tsItem.Name = "miStartAPIFatigueCheck"
            tsItem.Text = xForm.GetTranslation("Start Fatigue Chec&k", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            ' sepSteel5, at index 14, is the last named separator in the steel list. The three
            ' punching-load entries after it take indexes 15 to 17.
            nSeparator.Name = "sepSteel5"
            '
            tsItem = .DropDown.Items.Add("Punching Load &Joint Assigns...")
            tsItem.Name = "miAPISteelPunchingLoadJointAssigns"
            tsItem.Text = xForm.GetTranslation("Punching Load &Joint Assigns...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Sta&rt Punching Load Check")
            tsItem.Name = "miStartAPISteelPunchingLoadCheck"
            tsItem.Text = xForm.GetTranslation("Sta&rt Punching Load Check", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Int&eractive Punching Load Check...")
            tsItem.Name = "miInteractiveAPISteelPunchingLoadCheck"
            tsItem.Text = xForm.GetTranslation("Int&eractive Punching Load Check...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            ' From here down the steel separators get no Name, so code can reach them only by
            ' position. This one is at index 18.
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Display Design &Info...")
            ' The display-info entry appears in all four drop-downs with the same caption key.
            ' Only the material word in its Name tells the copies apart.
            tsItem.Name = "miDisplaySteelDesignInfo"
            tsItem.Text = xForm.GetTranslation("Display Design &Info...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Make &Auto Select Section Null...")
            ' The auto-select-null entry is present for steel, aluminum and cold-formed only. In
            ' each of those lists it comes right after a separator, at index 21 for steel.
            tsItem.Name = "miMakeAutoSelectSteelSectionNull"
            tsItem.Text = xForm.GetTranslation("Make &Auto Select Section Null...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("C&hange Design Section...")
            ' Steel and concrete pass the singular key "C&hange Design Section..." here, while
            ' aluminum and cold-formed pass the plural "C&hange Design Sections...". The two
            ' groups therefore look up different strings.
            tsItem.Name = "miChangeSteelDesignSection"
            tsItem.Text = xForm.GetTranslation("C&hange Design Section...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Re&set Design Section to Last Analysis...")
            ' The same singular-versus-plural split holds for the reset-to-last-analysis and
            ' verify-analysis captions. Steel and concrete use Section, and the other two use
            ' Sections.
            tsItem.Name = "miResetSteelDesignSectiontoLastAnalysis"
            tsItem.Text = xForm.GetTranslation("Re&set Design Section to Last Analysis...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("&Verify Analysis vs Design Section...")
            tsItem.Name = "miVerifyAnalysisvsSteelDesignSection"
            tsItem.Text = xForm.GetTranslation("&Verify Analysis vs Design Section...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Verify All Members &Passed...")
            ' The verify pair sits at indexes 25 and 26, below the unnamed separator at 24.
            tsItem.Name = "miVerifyallSteelMembersPassed"
            tsItem.Text = xForm.GetTranslation("Verify All Members &Passed...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Reset All Steel Over&writes...")
            ' The reset-overwrites and delete-results captions spell out the material. Unlike the
            ' shared captions above, they are separate lookup keys in each drop-down.
            tsItem.Name = "miResetAllSteelOverwrites"
            tsItem.Text = xForm.GetTranslation("Reset All Steel Over&writes...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Delete Steel Design Res&ults...")
            ' This entry closes the steel list at index 29.
            tsItem.Name = "miDeleteSteelDesignResults"
            tsItem.Text = xForm.GetTranslation("Delete Steel Design Res&ults...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With
        '
        nSeparator = New ToolStripSeparator
        ' This separator goes on tsDesign itself, outside the With block, and sits between the
        ' steel and concrete buttons. It gets no Name, so its index, 1 on an empty strip, is the
        ' only way to reach it.
        nSeparator.Enabled = False
        tsDesign.Items.Add(nSeparator)
        '
        ' Split Button
        '
        tsSplitButton = New ToolStripSplitButton
        tsSplitButton.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        tsSplitButton.BackColor = Color.FromArgb(0, 255, 255, 255)
        ' On an empty strip the concrete button's index is 2.
        ItemCount = tsDesign.Items.Add(tsSplitButton)
        tsDesign.Items.Item(ItemCount).Name = "miConcreteFrameDesign"
        ' Each button passes its own English tooltip text as the key, so a reworded tooltip
        ' changes which translation is found.
        tsDesign.Items.Item(ItemCount).ToolTipText = xForm.GetTranslation("Start Concrete Design/Check of Structure", "SAPMenus")
        tsDesign.Items.Item(ItemCount).Image = My.Resources.tsConcreteFrameDesign
        tsDesign.Items.Item(ItemCount).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        FindEventsByName(tsSplitButton, xApplication.MDIMe, True, "MenuItemOn", "_GeneralDesign")

        ' The concrete drop-down is the shortest, with 12 entries and 6 separators, 18 items in
        ' all. None of its separators has a Name.
        With tsSplitButton
            tsItem = .DropDown.Items.Add("Vie&w/Revise Preferences...")
            tsItem.Name = "miConcreteFrameDesignPrefs"
            tsItem.Text = xForm.GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("View/Revise &Overwrites...")
            ' Wherever a concrete Name carries the material word, it spells it in full. The
            ' aluminum and cold-formed Names mix full and short forms.
            tsItem.Name = "miView/ReviseConcreteOverwrites"
            tsItem.Text = xForm.GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            ' This separator is at index 2. With no groups entry in this list, the combos entry
            ' follows directly at index 3.
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Select Design &Combos...")
            ' The concrete drop-down has no design-group, displacement-target, time-period-target
            ' or auto-select-null entries. Code that enables or hides entries by name must not
            ' expect them here. Text is set before Name in this block; the two properties are
            ' independent, so the order makes no difference.
            tsItem.Text = xForm.GetTranslation("Select Design &Combos...", "SAPMenus")
            tsItem.Name = "miSelectConcreteDesignCombo"
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Start &Design/Check of Structure")
            tsItem.Name = "miStartConcreteDesign/CheckofStructure"
            tsItem.Text = xForm.GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ' Like steel, concrete takes a separate menu image resource for its start entry
            ' instead of reusing the toolbar image.
            tsItem.Image = My.Resources.msStartConcreteDesignCheckofStructure
            tsItem.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("I&nteractive Concrete Frame Design")
            tsItem.Name = "miInteractiveConcreteFrameDesign"
            tsItem.Text = xForm.GetTranslation("I&nteractive Concrete Frame Design", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            ' Below this separator, at index 7, the display-info entry is at index 8, and the next
            ' separator is at 9.
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Display Design &Info...")
            tsItem.Name = "miDisplayConcreteDesignInfo"
            tsItem.Text = xForm.GetTranslation("Display Design &Info...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("C&hange Design Section...")
            tsItem.Text = xForm.GetTranslation("C&hange Design Section...", "SAPMenus")
            ' The change-section entry lands at index 10 and the reset entry at 11.
            tsItem.Name = "miChangeConcreteDesignSection"
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Re&set Design Section to Last Analysis...")
            tsItem.Name = "miResetConcreteDesignSectiontoLastAnalysis"
            tsItem.Text = xForm.GetTranslation("Re&set Design Section to Last Analysis...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("&Verify Analysis vs Design Section...")
            tsItem.Name = "miVerifyAnalysisvsConcreteDesignSection"
            tsItem.Text = xForm.GetTranslation("&Verify Analysis vs Design Section...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Verify All Members &Passed...")
            ' This Name carries no material word, unlike the matching entries in the other three
            ' drop-downs. Anything referring to it must use the name exactly.
            tsItem.Name = "miVerifyallMembersPassed"
            tsItem.Text = xForm.GetTranslation("Verify All Members &Passed...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Reset All Concrete Over&writes...")
            tsItem.Name = "miResetAllConcreteOverwrites"
            tsItem.Text = xForm.GetTranslation("Reset All Concrete Over&writes...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Delete Concrete Design Res&ults...")
            ' The delete-results entry closes the concrete list at index 17.
            tsItem.Name = "miDeleteConcreteDesignResults"
            tsItem.Text = xForm.GetTranslation("Delete Concrete Design Res&ults...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With
        '
        nSeparator = New ToolStripSeparator
        nSeparator.Enabled = False
        ' This second top-level separator sits between the concrete and aluminum buttons, at index
        ' 3 on an empty strip.
        tsDesign.Items.Add(nSeparator)
        '
        ' Split Button
        '
        tsSplitButton = New ToolStripSplitButton
        tsSplitButton.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        tsSplitButton.BackColor = Color.FromArgb(0, 255, 255, 255)
        ' On an empty strip the aluminum button's index is 4.
        ItemCount = tsDesign.Items.Add(tsSplitButton)
        ' The aluminum and cold-formed buttons carry a "ti" prefix, while the steel and concrete
        ' buttons use "mi". Code that looks a button up by Name has to use the prefix as written.
        tsDesign.Items.Item(ItemCount).Name = "tiAluminumFrameDesign"
        ' The aluminum tooltip key contains the word Frame, which the steel and concrete tooltip
        ' keys do not. The keys follow no single pattern and have to be copied exactly.
        tsDesign.Items.Item(ItemCount).ToolTipText = xForm.GetTranslation("Start Aluminum Frame Design/Check of Structure", "SAPMenus")
        tsDesign.Items.Item(ItemCount).Image = My.Resources.tsAluminumFrameDesign
        tsDesign.Items.Item(ItemCount).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        FindEventsByName(tsSplitButton, xApplication.MDIMe, True, "MenuItemOn", "_GeneralDesign")
        '
        With tsSplitButton
            tsItem = .DropDown.Items.Add("Vie&w/Revise Preferences...")
            ' This Name spells the material in full. The groups, target and auto-select Names
            ' below shorten it to Alum, so a search by material word has to try both spellings.
            tsItem.Name = "miAluminumFrameDesignPrefs"
            tsItem.Text = xForm.GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("View/Revise &Overwrites...")
            tsItem.Name = "miView/ReviseAluminumOverwrites"
            tsItem.Text = xForm.GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Select Design &Groups...")
            tsItem.Name = "miSelectAlumDesignGroup"
            tsItem.Text = xForm.GetTranslation("Select Design &Groups...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Select Design &Combos...")
            tsItem.Name = "miSelectAluminumDesignCombo"
            tsItem.Text = xForm.GetTranslation("Select Design &Combos...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Set Disp&lacement Targets...")
            tsItem.Name = "miSetAlumLateralDisplacementTargets"
            tsItem.Text = xForm.GetTranslation("Set Disp&lacement Targets...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Set &Time Period Targets...")
            tsItem.Name = "miSetAlumTimePeriodTargets"
            tsItem.Text = xForm.GetTranslation("Set &Time Period Targets...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            ' sep3 is the only named separator in the aluminum list, at index 8 above the start
            ' entry. The cold-formed list gives the same name to the separator at the same index.
            nSeparator.Name = "sep3"
            '
            tsItem = .DropDown.Items.Add("Start &Design/Check of Structure")
            ' The start entry is at index 9 in both the aluminum and cold-formed lists, just below
            ' sep3.
            tsItem.Name = "miStartAluminumDesign/CheckofStructure"
            tsItem.Text = xForm.GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ' Reuses the aluminum toolbar button's image rather than a separate menu image.
            tsItem.Image = My.Resources.tsAluminumFrameDesign
            tsItem.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("I&nteractive Aluminum Frame Design...")
            ' The aluminum and cold-formed interactive captions end in an ellipsis, while the
            ' steel and concrete ones do not. These are distinct lookup keys.
            tsItem.Name = "miInteractiveAluminumFrameDesign"
            tsItem.Text = xForm.GetTranslation("I&nteractive Aluminum Frame Design...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Display Design &Info...")
            tsItem.Name = "miDisplayAluminumDesignInfo"
            tsItem.Text = xForm.GetTranslation("Display Design &Info...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Make &Auto Select Section Null...")
            tsItem.Name = "miMakeAutoSelectAlumSectionNull"
            tsItem.Text = xForm.GetTranslation("Make &Auto Select Section Null...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("C&hange Design Sections...")
            ' The caption key is plural, but this Name keeps the singular DesignSection, as the
            ' steel and concrete Names do.
            tsItem.Name = "miChangeAluminumDesignSection"
            tsItem.Text = xForm.GetTranslation("C&hange Design Sections...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Re&set Design Sections to Last Analysis...")
            tsItem.Name = "miResetAluminumDesignSectiontoLastAnalysis"
            tsItem.Text = xForm.GetTranslation("Re&set Design Sections to Last Analysis...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("&Verify Analysis vs Design Sections...")
            ' The verify-analysis key is plural here, like the cold-formed key, so it differs from
            ' the string steel and concrete pass.
            tsItem.Name = "miVerifyAnalysisvsAluminumDesignSection"
            tsItem.Text = xForm.GetTranslation("&Verify Analysis vs Design Sections...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("&Verify All Members &Passed...")
            tsItem.Name = "miVerifyallAluminumMembersPassed"
            tsItem.Text = xForm.GetTranslation("Verify All Members &Passed...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Reset All Aluminum Over&writes...")
            ' The reset and delete captions name Aluminum, so these keys belong to this drop-down
            ' alone. The two entries take indexes 21 and 22 of the 22-item list.
            tsItem.Name = "miResetAllAluminumOverwrites"
            tsItem.Text = xForm.GetTranslation("Reset All Aluminum Over&writes...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Delete Aluminum Design Res&ults...")
            tsItem.Name = "miDeleteAluminumDesignResults"
            tsItem.Text = xForm.GetTranslation("Delete Aluminum Design Res&ults...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With
        '
        nSeparator = New ToolStripSeparator
        nSeparator.Enabled = False
        ' This is the third and last top-level separator, at index 5 on an empty strip. No
        ' separator follows the cold-formed button.
        tsDesign.Items.Add(nSeparator)
        '
        ' Split Button
        '
        tsSplitButton = New ToolStripSplitButton
        tsSplitButton.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        tsSplitButton.BackColor = Color.FromArgb(0, 255, 255, 255)
        ' On an empty strip this index is 6, because three buttons and three separators come
        ' before it.
        ItemCount = tsDesign.Items.Add(tsSplitButton)
        ' The hyphen is part of this Name as written. The matching resource property uses an
        ' underscore, since a Visual Basic identifier cannot contain a hyphen.
        tsDesign.Items.Item(ItemCount).Name = "tiCold-FormedSteelFrameDesign"
        ' The tooltip key writes Cold-Formed with a hyphen, the same form used in the button's
        ' Name.
        tsDesign.Items.Item(ItemCount).ToolTipText = xForm.GetTranslation("Start Cold-Formed Steel Frame Design/Check of Structure", "SAPMenus")
        tsDesign.Items.Item(ItemCount).Image = My.Resources.tsCold_FormedSteelFrameDesign
        tsDesign.Items.Item(ItemCount).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
        FindEventsByName(tsSplitButton, xApplication.MDIMe, True, "MenuItemOn", "_GeneralDesign")

        ' The cold-formed list mirrors aluminum's 22 items in the same order. It differs only in
        ' Names, image resources and the captions that name the material.
        With tsSplitButton
            tsItem = .DropDown.Items.Add("Vie&w/Revise Preferences...")
            ' This Name keeps the hyphenated Cold-Formed from the button's Name. The Names of the
            ' entries below shorten the material to Cold.
            tsItem.Name = "miCold-FormedSteelFrameDesignPrefs"
            tsItem.Text = xForm.GetTranslation("Vie&w/Revise Preferences...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("View/Revise &Overwrites...")
            tsItem.Name = "miView/ReviseColdOverwrites"
            tsItem.Text = xForm.GetTranslation("View/Revise &Overwrites...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Select Design &Groups...")
            tsItem.Name = "miSelectColdDesignGroup"
            tsItem.Text = xForm.GetTranslation("Select Design &Groups...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Select Design &Combos...")
            tsItem.Name = "miSelectColdDesignCombo"
            tsItem.Text = xForm.GetTranslation("Select Design &Combos...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Set Disp&lacement Targets...")
            tsItem.Name = "miSetColdLateralDisplacementTargets"
            tsItem.Text = xForm.GetTranslation("Set Disp&lacement Targets...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Set &Time Period Targets...")
            tsItem.Name = "miSetColdTimePeriodTargets"
            tsItem.Text = xForm.GetTranslation("Set &Time Period Targets...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            ' As in the aluminum list, the separator added here is at index 8 and is the only one
            ' this drop-down names.
            .DropDown.Items.Add(nSeparator)
            ' The same name is given to a separator in the aluminum drop-down. A search by key
            ' across all drop-downs therefore returns two items.
            nSeparator.Name = "sep3"
            '
            tsItem = .DropDown.Items.Add("Start &Design/Check of Structure")
            tsItem.Name = "miStartColdDesign/CheckofStructure"
            tsItem.Text = xForm.GetTranslation("Start &Design/Check of Structure", "SAPMenus")
            ' Reuses the cold-formed toolbar button's image, matching the aluminum drop-down's
            ' start entry.
            tsItem.Image = My.Resources.tsCold_FormedSteelFrameDesign
            tsItem.ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("I&nteractive Cold Formed Steel Frame Design...")
            ' This Name has no Frame word, unlike the interactive entries of the other three
            ' drop-downs, which all carry FrameDesign.
            tsItem.Name = "miInteractiveColdDesign"
            tsItem.Text = xForm.GetTranslation("I&nteractive Cold Formed Steel Frame Design...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Display Design &Info...")
            tsItem.Name = "miDisplayColdDesignInfo"
            tsItem.Text = xForm.GetTranslation("Display Design &Info...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Make &Auto Select Section Null...")
            tsItem.Name = "miMakeAutoSelectColdSectionNull"
            tsItem.Text = xForm.GetTranslation("Make &Auto Select Section Null...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("C&hange Design Sections...")
            ' Unlike the aluminum entry at the same position, this Name ends in the plural
            ' Sections. The reset and verify-analysis Names that follow are plural too.
            tsItem.Name = "miChangeColdDesignSections"
            tsItem.Text = xForm.GetTranslation("C&hange Design Sections...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Re&set Design Sections to Last Analysis...")
            tsItem.Name = "miResetColdDesignSectionstoLastAnalysis"
            tsItem.Text = xForm.GetTranslation("Re&set Design Sections to Last Analysis...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("&Verify Analysis vs Design Sections...")
            tsItem.Name = "miVerifyAnalysisvsColdDesignSections"
            tsItem.Text = xForm.GetTranslation("&Verify Analysis vs Design Sections...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Verify All Members &Passed...")
            ' This Name has a capital A in VerifyAll, while the steel and aluminum Names use
            ' Verifyall. Key lookups on a ToolStripItemCollection ignore case, but an ordinal
            ' string comparison does not.
            tsItem.Name = "miVerifyAllColdMembersPassed"
            tsItem.Text = xForm.GetTranslation("Verify All Members &Passed...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            nSeparator = New ToolStripSeparator
            nSeparator.Enabled = False
            .DropDown.Items.Add(nSeparator)
            '
            tsItem = .DropDown.Items.Add("Reset All Cold Formed Steel Over&writes...")
            ' The reset and delete captions write Cold Formed Steel without a hyphen, while the
            ' button Name and tooltip key use Cold-Formed with one. The two spellings lead to
            ' different lookup keys.
            tsItem.Name = "miResetAllColdOverwrites"
            tsItem.Text = xForm.GetTranslation("Reset All Cold Formed Steel Over&writes...", "SAPMenus")
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
            '
            tsItem = .DropDown.Items.Add("Delete Cold Formed Steel Design Res&ults...")
            tsItem.Name = "miDeleteColdDesignResults"
            tsItem.Text = xForm.GetTranslation("Delete Cold Formed Steel Design Res&ults...", "SAPMenus")
            ' The delete-results entry closes the cold-formed list at index 21.
            FindEventsByName(tsItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

        End With
        '
        ' Reconciliate the transparency of all the image for the toolbar buttons
        ' This is a workaround for the crude graphic behavior of Windows
        '
        For i = 0 To tsDesign.Items.Count - 1
            ' The loop covers every top-level item of tsDesign, including the separators and
            ' anything the strip already held before this call. It does not reach the entries
            ' inside the drop-downs. An item that throws while taking the colour is skipped
            ' silently, so the remaining items still get it.
            Try
                ' ImageTransparentColor belongs to ToolStripItem, so the separators take it as
                ' well. If the strip held two items before the call, Count is 9 and i runs from 0
                ' to 8, touching the older items at 0 and 1 first. The function returns True only
                ' after this loop. An exception thrown earlier is not caught in this method, so
                ' the method is left without that result.
                tsDesign.Items(i).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            Catch ex As Exception
            End Try
        Next
        '

        LoadToolStripDesign = True
    End Function

End Class
