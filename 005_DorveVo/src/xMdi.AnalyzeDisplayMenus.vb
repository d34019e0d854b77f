' Fills the Analyze and Display drop-down menus of the main form's menu strip, each from its own
' shared function. Each function finds an existing top-level item by name, translates its caption,
' then appends entries in the order they appear on screen. Every entry is added with an English
' caption, then given its translated caption, a Name, and sometimes an image, transparency colour
' and shortcut key. The Display function builds nested submenus by casting an added entry and
' adding children to its own drop-down, and it passes each of those submenu entries to
' FindEventsByName. The two functions touch different top-level items, and each call only appends,
' so each should run once per menu strip.
Imports Microsoft.Win32

Imports ZenleLixForm
Imports ZenleLixRibbon

Partial Public Class xMdi

#Region " MainForm Menu Stuff "

#Region " LoadMenuItem... "

#Region " LoadMenuItemAnalyze "
    ''' <summary>
    ''' Needs msMain to already hold an item named "mnuAnalyze" that is a ToolStripMenuItem: if the
    ''' lookup finds nothing, TopMenu is Nothing and setting Text throws, and any other item type
    ''' makes DirectCast throw.
    ''' </summary>
    Private Shared Function LoadMenuItemAnalyze(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        Dim ResourceDirectory As String = xApplication.ResourceDirectory

        'Analyze
        Dim TopMenu As ToolStripMenuItem = DirectCast(msMain.Items.Item("mnuAnalyze"), ToolStripMenuItem)
        ' The English literal is passed as the lookup key together with the "SAPMenus" category.
        ' The ampersand before "n" makes N the mnemonic, so Alt+N opens this menu.
        TopMenu.Text = xForm.GetTranslation("A&nalyze", "SAPMenus")

        ' The With expression is evaluated once, so every ".DropDown" inside refers to this top
        ' menu's drop-down.
        With TopMenu
            Dim X As ToolStripItem, Seperator1 As ToolStripSeparator
            ' Add(String) on a menu drop-down creates a ToolStripMenuItem showing the English
            ' text. The same literal is repeated as the translation key on the next line, so the
            ' two must match if the wording changes.
            X = .DropDown.Items.Add("&Set Analysis Options...")
            X.Text = xForm.GetTranslation("&Set Analysis Options...", "SAPMenus")
            ' Other code identifies items by Name, the way mnuAnalyze was found above, so Names
            ' stay fixed while the visible captions change with translation.
            X.Name = "miSetAnalysisOptions"

            ' A fresh separator is created each time because a ToolStripItem belongs to one
            ' collection at a time; adding the same instance again would move it rather than add a
            ' second line. Disabling it keeps it from being selected.
            Seperator1 = New ToolStripSeparator()
            Seperator1.Enabled = False
            .DropDown.Items.Add(Seperator1)

            X = .DropDown.Items.Add("&Create Analysis Model")
            X.Text = xForm.GetTranslation("&Create Analysis Model", "SAPMenus")
            X.Name = "miCreateAnalysisModel"


            Seperator1 = New ToolStripSeparator()
            Seperator1.Enabled = False
            .DropDown.Items.Add(Seperator1)

            X = .DropDown.Items.Add("Set Load Cases to &Run...")
            X.Text = xForm.GetTranslation("Set Load Cases to &Run...", "SAPMenus")
            X.Name = "miSetAnalysisCasesToRun"

            X = .DropDown.Items.Add("&Run Analysis")
            X.Text = xForm.GetTranslation("&Run Analysis", "SAPMenus")
            X.Name = "miRunAnalysis"
            ' ImageTransparentColor makes every magenta pixel of the image draw as transparent.
            X.Image = My.Resources.Resources.msRunAnalysis
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            ' The cast works because Add created a ToolStripMenuItem. ShortcutKeys exists only on
            ' ToolStripMenuItem, not on the ToolStripItem that Add returns.
            Dim tmpMenuItem As ToolStripMenuItem = DirectCast(X, ToolStripMenuItem)
            tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
            ' ShortcutKeyDisplayString only sets the text shown beside the caption and is
            ' independent of ShortcutKeys, so changing one key means changing both lines.
            tmpMenuItem.ShortcutKeyDisplayString = "F5"

            X = .DropDown.Items.Add("Model &Alive")
            X.Text = xForm.GetTranslation("Model &Alive", "SAPMenus")
            ' No transparency colour is set for this image, so it draws with all of its own
            ' colours.
            X.Image = My.Resources.Resources.msAutoRunAnalysis
            X.Name = "miAutoRunAnalysis"

            Seperator1 = New ToolStripSeparator()
            Seperator1.Enabled = False
            .DropDown.Items.Add(Seperator1)

            X = .DropDown.Items.Add("Modify Undeformed &Geometry...")
            X.Text = xForm.GetTranslation("Modify Undeformed &Geometry...", "SAPMenus")
            X.Name = "miModifyUndeformedGeometry"

            Seperator1 = New ToolStripSeparator()
            Seperator1.Enabled = False
            .DropDown.Items.Add(Seperator1)

            X = .DropDown.Items.Add("Show &Last Run Details...")
            X.Text = xForm.GetTranslation("Show &Last Run Details...", "SAPMenus")
            X.Name = "miShowLastRunDetails"
        End With

    End Function
#End Region

#Region " LoadMenuItemDisplay "
    ''' <summary>
    ''' Has the same precondition for an existing "mnuDisplay" ToolStripMenuItem. Builds up to three
    ''' levels: the Display menu, its entries, and submenus under some entries.
    ''' </summary>
    Private Shared Function LoadMenuItemDisplay(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        Dim ResourceDirectory As String = xApplication.ResourceDirectory

        'Display
        Dim TopMenu As ToolStripMenuItem = DirectCast(msMain.Items.Item("mnuDisplay"), ToolStripMenuItem)
        TopMenu.Text = xForm.GetTranslation("Dis&play", "SAPMenus")

        With TopMenu
            Dim tmpMenuItem As ToolStripMenuItem, X As ToolStripItem
            X = .DropDown.Items.Add("Show &Undeformed Shape")
            X.Text = xForm.GetTranslation("Show &Undeformed Shape", "SAPMenus")
            X.Name = "miShowUndeformedShape"
            X.Image = My.Resources.Resources.msShowUndeformedShape
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            ' The cast is reused; the shortcut is set on the entry just added, before X moves on
            ' to the next one.
            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
            tmpMenuItem.ShortcutKeyDisplayString = "F4"

            X = .DropDown.Items.Add("Show &Load Assigns")
            X.Text = xForm.GetTranslation("Show &Load Assigns", "SAPMenus")
            X.Name = "miShowLoadAssigns"

            ' The cast exposes this entry's own DropDown, so the children added below hang under
            ' "Show Load Assigns" instead of the Display menu.
            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            ' This inner With binds to this entry, so inside it ".DropDown" is the submenu's
            ' drop-down; after End With the outer TopMenu binding applies again.
            With tmpMenuItem
                Dim Seperator1 As ToolStripSeparator

                ' Captions such as "&Joint..." repeat across several submenus, and only the
                ' distinct Names (miShowJointLoads, miShowJointAssigns, miShowJointHTLoads, …)
                ' tell them apart.
                X = .DropDown.Items.Add("&Joint...")
                X.Name = "miShowJointLoads"
                X.Text = xForm.GetTranslation("&Joint...", "SAPMenus")
                X.Image = My.Resources.Resources.msForces
                ' The call comes after Name, Text and Image are set, so it sees the finished
                ' entry. It is given xApplication.MDIMe, not the MdiMe parameter. In this file
                ' only submenu entries are passed to FindEventsByName.
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Frame/Cable/Tendon...")
                X.Text = xForm.GetTranslation("&Frame/Cable/Tendon...", "SAPMenus")
                X.Name = "miShowFrameLoads"
                X.Image = My.Resources.Resources.tsShowFrameLoads
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Area...")
                X.Text = xForm.GetTranslation("&Area...", "SAPMenus")
                X.Name = "miShowAreaLoads"
                X.Image = My.Resources.Resources.tsShowAreaLoads
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Solid...")
                X.Text = xForm.GetTranslation("&Solid...", "SAPMenus")
                X.Name = "miShowSolidLoads"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Link...")
                X.Text = xForm.GetTranslation("&Link...", "SAPMenus")
                X.Name = "miShowLinkLoads"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' This separator sits inside the Load Assigns submenu and splits the per-object
                ' entries from the group entry. Its Name "sep1" is set after it is added.
                Seperator1 = New ToolStripSeparator()
                Seperator1.Enabled = False
                .DropDown.Items.Add(Seperator1)
                Seperator1.Name = "sep1"

                X = .DropDown.Items.Add("Show &Group Loads...")
                X.Text = xForm.GetTranslation("Show &Group Loads...", "SAPMenus")
                X.Name = "miShowGroupLoads"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With

            ' Execution is back at the outer With level, so this entry goes on the Display menu
            ' itself, after Show Load Assigns.
            X = .DropDown.Items.Add("Show Mi&sc Assigns")
            X.Text = xForm.GetTranslation("Show Mi&sc Assigns", "SAPMenus")
            X.Name = "miShowMiscAssigns"

            ' Same pattern as the load submenu: cast the new entry, then add its children to its
            ' drop-down.
            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            With tmpMenuItem
                X = .DropDown.Items.Add("&Joint...")
                X.Text = xForm.GetTranslation("&Joint...", "SAPMenus")
                X.Name = "miShowJointAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Frame/Cable/Tendon...")
                X.Text = xForm.GetTranslation("&Frame/Cable/Tendon...", "SAPMenus")
                X.Name = "miShowFrameAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Area...")
                X.Text = xForm.GetTranslation("&Area...", "SAPMenus")
                X.Name = "miShowAreaAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Solid...")
                X.Text = xForm.GetTranslation("&Solid...", "SAPMenus")
                X.Name = "miShowSolidAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Link")
                X.Text = xForm.GetTranslation("&Link", "SAPMenus")
                X.Name = "miShowLinkAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With

            X = .DropDown.Items.Add("Show P&aths...")
            X.Text = xForm.GetTranslation("Show P&aths...", "SAPMenus")
            X.Name = "miShowLanes"

            ' A separate variable holds this separator; it divides the assignment displays from
            ' the result displays.
            Dim Seperator As New ToolStripSeparator()
            Seperator.Enabled = False
            .DropDown.Items.Add(Seperator)

            X = .DropDown.Items.Add("Show &Deformed Shape...")
            X.Text = xForm.GetTranslation("Show &Deformed Shape...", "SAPMenus")
            X.Name = "miShowDeformedShape"
            X.Image = My.Resources.Resources.msShowDeformedShape
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
            tmpMenuItem.ShortcutKeyDisplayString = "F6"

            X = .DropDown.Items.Add("Show Forces/Str&esses")
            X.Text = xForm.GetTranslation("Show Forces/Str&esses", "SAPMenus")
            ' This Name contains "/", so any lookup must use the exact string, slash included.
            X.Name = "miShowElementForces/Stresses"
            X.Image = My.Resources.Resources.msShowElementForcesStresses
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            ' The With captures the Forces/Stresses entry once. Inside it, tmpMenuItem is
            ' reassigned to each child so that child's shortcut can be set, yet ".DropDown" still
            ' means the captured parent. Replacing ".DropDown" with tmpMenuItem.DropDown would
            ' nest each child under the previous one.
            With tmpMenuItem
                X = .DropDown.Items.Add("&Joints...")
                X.Text = xForm.GetTranslation("&Joints...", "SAPMenus")
                X.Name = "miShowJointForces"
                ' The child is cast so its own shortcut can be set; the function keys run F7
                ' through F11 across Joints, Frames, Shells, Solids and Links.
                tmpMenuItem = DirectCast(X, ToolStripMenuItem)
                tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
                tmpMenuItem.ShortcutKeyDisplayString = "F7"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Frames/Cables/Tendons...")
                X.Text = xForm.GetTranslation("&Frames/Cables/Tendons...", "SAPMenus")
                X.Name = "miShowFrameForces"
                tmpMenuItem = DirectCast(X, ToolStripMenuItem)
                tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
                tmpMenuItem.ShortcutKeyDisplayString = "F8"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("S&hells...")
                X.Text = xForm.GetTranslation("S&hells...", "SAPMenus")
                X.Name = "miShowAreasForces/Stresses"
                tmpMenuItem = DirectCast(X, ToolStripMenuItem)
                tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
                tmpMenuItem.ShortcutKeyDisplayString = "F9"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Planes and Asolids get no shortcut key, which is why the F-key sequence skips
                ' them.
                X = .DropDown.Items.Add("&Planes...")
                X.Text = xForm.GetTranslation("&Planes...", "SAPMenus")
                X.Name = "miShowPlaneStresses"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("Asoli&ds...")
                X.Text = xForm.GetTranslation("Asoli&ds...", "SAPMenus")
                X.Name = "miShowAsolidStresses"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Solids...")
                X.Text = xForm.GetTranslation("&Solids...", "SAPMenus")
                X.Name = "miShowSolidStresses"
                tmpMenuItem = DirectCast(X, ToolStripMenuItem)
                tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10
                tmpMenuItem.ShortcutKeyDisplayString = "F10"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Links...")
                X.Text = xForm.GetTranslation("&Links...", "SAPMenus")
                X.Name = "miShowLinkForces"
                tmpMenuItem = DirectCast(X, ToolStripMenuItem)
                tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
                tmpMenuItem.ShortcutKeyDisplayString = "F11"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With

            ' After the inner End With, ".DropDown" again refers to the Display menu, so this
            ' entry is a sibling of Show Forces/Stresses.
            X = .DropDown.Items.Add("Show Brid&ge Forces/Stresses...")
            X.Text = xForm.GetTranslation("Show Brid&ge Forces/Stresses...", "SAPMenus")
            X.Name = "miShowBridgeForces/Stresses"

            X = .DropDown.Items.Add("Show &Virtual Work Diagram...")
            X.Text = xForm.GetTranslation("Show &Virtual Work Diagram...", "SAPMenus")
            X.Name = "miShowVirtualWorkDiagram"
            X.Image = My.Resources.Resources.msShowVirtualWorkDiagram
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            X = .DropDown.Items.Add("Show In&fluence Lines...")
            X.Text = xForm.GetTranslation("Show In&fluence Lines...", "SAPMenus")
            X.Name = "miShowInfluenceLines"

            ' Seperator2 is reused as a variable, but each separator is a new instance, for the
            ' one-owner reason given above.
            Dim Seperator2 As New ToolStripSeparator()
            Seperator2.Enabled = False
            .DropDown.Items.Add(Seperator2)

            X = .DropDown.Items.Add("Show &Response Spectrum Curves...")
            X.Text = xForm.GetTranslation("Show &Response Spectrum Curves...", "SAPMenus")
            X.Name = "miShowResponseSpectrumCurves"
            X.Image = My.Resources.Resources.msShowResponseSpectrumCurves
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            X = .DropDown.Items.Add("Show &Plot Functions...")
            X.Text = xForm.GetTranslation("Show &Plot Functions...", "SAPMenus")
            X.Name = "miShowPlotFunctions"
            X.Image = My.Resources.Resources.msShowPlotFunctions
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            ' F12 completes the function-key set on this menu, after F4 and F6 on the top level
            ' and F7 to F11 in the Forces/Stresses submenu.
            tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
            tmpMenuItem.ShortcutKeyDisplayString = "F12"

            Seperator2 = New ToolStripSeparator()
            Seperator2.Enabled = False
            .DropDown.Items.Add(Seperator2)

            X = .DropDown.Items.Add("Show Static Pushover &Curve...")
            X.Text = xForm.GetTranslation("Show Static Pushover &Curve...", "SAPMenus")
            X.Name = "miShowStaticPushoverCurve"
            X.Image = My.Resources.Resources.msShowStaticPushoverCurve
            X.ImageTransparentColor = System.Drawing.Color.Magenta

            X = .DropDown.Items.Add("Sho&w Hinge Results...")
            X.Text = xForm.GetTranslation("Sho&w Hinge Results...", "SAPMenus")
            X.Name = "miShowHingeResults"

            Seperator2 = New ToolStripSeparator()
            Seperator2.Enabled = False
            .DropDown.Items.Add(Seperator2)

            X = .DropDown.Items.Add("Show Ta&bles...")
            X.Text = xForm.GetTranslation("Show Ta&bles...", "SAPMenus")
            X.Name = "miShowTables"

            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            ' The modifier and key are combined with a bitwise Or: Keys.T (84) Or Keys.Control
            ' (131072) gives 131156, which the menu reads as Ctrl+T.
            tmpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.T Or System.Windows.Forms.Keys.Control
            tmpMenuItem.ShortcutKeyDisplayString = "Ctrl+T"

            Seperator2 = New ToolStripSeparator()
            Seperator2.Enabled = False
            .DropDown.Items.Add(Seperator2)

            X = .DropDown.Items.Add("Save Na&med Display...")
            X.Text = xForm.GetTranslation("Save Na&med Display...", "SAPMenus")
            X.Name = "miSaveNamedDisplay"

            X = .DropDown.Items.Add("S&how Named Display...")
            X.Text = xForm.GetTranslation("S&how Named Display...", "SAPMenus")
            X.Name = "miShowNamedDisplay"
            X.Image = My.Resources.Resources.tsNamedDisplay

            X = .DropDown.Items.Add("Sh&ow Named View...")
            X.Text = xForm.GetTranslation("Sh&ow Named View...", "SAPMenus")
            X.Name = "miShowNamedView"
            X.Image = My.Resources.Resources.tsSetNamedView

            ' The Name "sepLast" is set after the Add; this separator divides the named display
            ' and view entries from the heat transfer group below.
            Seperator2 = New ToolStripSeparator()
            Seperator2.Enabled = False
            .DropDown.Items.Add(Seperator2)
            Seperator2.Name = "sepLast"

            'Heat Transfer
            X = .DropDown.Items.Add("&Heat Transfer Load Assigns")
            X.Text = xForm.GetTranslation("&Heat Transfer Load Assigns", "SAPMenus")
            X.Name = "miShowHTLoads"

            ' The Heat Transfer Load Assigns entry gets the same nested-submenu treatment as Show
            ' Load Assigns, with its own set of Names.
            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            With tmpMenuItem
                X = .DropDown.Items.Add("&Joint...")
                X.Text = xForm.GetTranslation("&Joint...", "SAPMenus")
                X.Name = "miShowJointHTLoads"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' The caption here is "&Frame/Cable..." rather than the "&Frame/Cable/Tendon..."
                ' used for loads, so it is a separate translation key.
                X = .DropDown.Items.Add("&Frame/Cable...")
                X.Text = xForm.GetTranslation("&Frame/Cable...", "SAPMenus")
                X.Name = "miShowFrameHTLoads"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Area...")
                X.Text = xForm.GetTranslation("&Area...", "SAPMenus")
                X.Name = "miShowAreaHTLoads"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Solid...")
                X.Text = xForm.GetTranslation("&Solid...", "SAPMenus")
                X.Name = "miShowSolidHTLoads"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With

            X = .DropDown.Items.Add("Heat &Transfer Misc Assigns")
            X.Text = xForm.GetTranslation("Heat &Transfer Misc Assigns", "SAPMenus")
            X.Name = "miShowHTAssigns"

            ' The heat transfer misc submenu follows the same pattern; its Names end in HTAssigns,
            ' which keeps them apart from the HTLoads entries above.
            tmpMenuItem = DirectCast(X, ToolStripMenuItem)
            With tmpMenuItem
                X = .DropDown.Items.Add("&Joint...")
                X.Text = xForm.GetTranslation("&Joint...", "SAPMenus")
                X.Name = "miShowJointHTAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Frame/Cable...")
                X.Text = xForm.GetTranslation("&Frame/Cable...", "SAPMenus")
                X.Name = "miShowFrameHTAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Area...")
                X.Text = xForm.GetTranslation("&Area...", "SAPMenus")
                X.Name = "miShowAreaHTAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")

                X = .DropDown.Items.Add("&Solid...")
                X.Text = xForm.GetTranslation("&Solid...", "SAPMenus")
                X.Name = "miShowSolidHTAssigns"
                FindEventsByName(X, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With

            ' The remaining heat transfer entries are top-level Display items, so, like the other
            ' top-level entries, they are not passed to FindEventsByName.
            X = .DropDown.Items.Add("H&eat Transfer Temperature...")
            X.Text = xForm.GetTranslation("H&eat Transfer Temperature...", "SAPMenus")
            X.Name = "miShowHTTemp"

            X = .DropDown.Items.Add("Heat Transfer Flu&x")
            X.Text = xForm.GetTranslation("Heat Transfer Flu&x", "SAPMenus")
            X.Name = "miShowHTFlux"

            X = .DropDown.Items.Add("Heat Plot Funct&ions...")
            X.Text = xForm.GetTranslation("Heat Plot Funct&ions...", "SAPMenus")
            X.Name = "miShowHTPlotFunctions"

            X = .DropDown.Items.Add("Show Multi-Step Animation...")
            X.Text = xForm.GetTranslation("Show Multi-Step Animation...", "SAPMenus")
            ' This Name contains a hyphen and must be matched exactly by anything that looks the
            ' entry up.
            X.Name = "miShowMulti-StepAnimation"

            ' These two entries are appended after all the others, so they appear at the bottom of
            ' the Display menu under the Names miDummy1 and miDummy2.
            X = .DropDown.Items.Add("Dummy 1")
            X.Text = xForm.GetTranslation("Dummy 1", "SAPMenus")
            X.Name = "miDummy1"
            X = .DropDown.Items.Add("Dummy 2")
            X.Text = xForm.GetTranslation("Dummy 2", "SAPMenus")
            X.Name = "miDummy2"
        End With

    End Function
#End Region

#End Region

#End Region

End Class
