' Fills the existing Assign drop-down of the main MenuStrip with its whole tree of submenus,
' commands and separators, giving each caption through GetTranslation as it goes.
' LoadMenuItemAssign finds the top-level item named mnuAssign and then appends entries in display
' order: seven object submenus (Joint through Link/Support), a divider, seven load submenus, and a
' tail of single commands ending with the Paste Assigns submenu. Each leaf inside a submenu gets a
' translated Text, a Name and sometimes an icon, and is then passed to FindEventsByName together
' with xApplication.MDIMe. Submenu headers and top-level commands are never passed to that call.
' The strip must already hold the mnuAssign item, and because every step appends, running the
' method twice on the same strip would add a second copy of every entry.
Partial Public Class xMdi

    '*************************************************************************
    '*************************************************************************
    '**************************[LoadMenus]************************************
    '*************************************************************************
    '*************************************************************************
    Private Shared Function LoadMenuItemAssign(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        '***************************************************
        'Purpose: LoadMenuItemAssign
        '***************************************************

        Dim miAssign As ToolStripMenuItem
        ' Receives what Add returns at the Assign level. The declared type is ToolStripItem, so a
        ' header that needs DropDownItems or ShortcutKeys is first copied into sni.
        Dim ni As ToolStripItem
        ' Menu-item view of the current header. DropDownItems and ShortcutKeys exist only on
        ' ToolStripMenuItem, so every submenu is filled through this variable rather than through
        ' ni.
        Dim sni As ToolStripMenuItem
        ' Reused for every leaf command. Each Add returns a fresh item, so overwriting the
        ' variable never changes the entry added before it.
        Dim si As ToolStripItem
        ' Reused for every separator. A new instance is built before each Add because a
        ' ToolStripItem belongs to one collection at a time; adding the same instance again would
        ' move it rather than draw a second divider.
        Dim si2 As ToolStripSeparator

        Const cThisProcedure As String = "LoadMenuItemAssign"

        ' Sets the default return value. Nothing below exits early or catches an error, so a
        ' normal return always passes through the True assignment at the end, and any failure
        ' reaches the caller as an exception instead.
        LoadMenuItemAssign = False

        Dim sResourceDirectory As String = xApplication.ResourceDirectory

        '************************************
        'Assign Menu
        '************************************
        miAssign = msMain.Items("mnuAssign")
        ' Items(String) matches on Name and returns Nothing when no item has that name, so the
        ' strip must already hold an item named mnuAssign. If the item is absent, this line fails
        ' with a null reference; if it is not a menu item, the line above fails at the implicit
        ' run-time cast.
        miAssign.Text = GetTranslation("&Assign", "SAPMenus")
        ' Every .Add at this level appends to the Assign drop-down in the order written, and that
        ' order is the order the user sees. The inner With blocks redirect the leading dot to a
        ' submenu until their End With.
        With miAssign.DropDownItems

            '************************************
            'Joint
            '************************************
            ni = .Add("&Joint")
            ' The literal given to Add is only the first caption. This line replaces it with
            ' GetTranslation's result for the same literal, with SAPMenus as the second argument.
            ' Change both copies of a literal together, because the Add text is visible only until
            ' this line runs.
            ni.Text = GetTranslation("&Joint", "SAPMenus")
            ' Header Names such as miJoint are what Items(String) or Find match against. Because
            ' of that, the caption can be translated freely without affecting name-based lookups.
            ni.Name = "miJoint"
            ' A menu item's DropDownItems belong to a ToolStripDropDownMenu, whose Add(String)
            ' creates a ToolStripMenuItem, so this implicit cast succeeds at run time. An item of
            ' any other type would throw here.
            sni = ni
            ' Inside this block the leading dot refers to the Joint submenu's collection. The
            ' outer Assign collection is reached again only after the matching End With.
            With sni.DropDownItems

                '************************************
                'Restraints
                '************************************
                si = .Add("&Restraints...")
                ' The ampersand marks the access key. '&Restraints...' shows as 'Restraints...'
                ' with R underlined, so pressing R picks this entry while the Joint submenu is
                ' open. A literal ampersand in a caption would have to be written '&&'.
                si.Text = GetTranslation("&Restraints...", "SAPMenus")
                si.Name = "miRestraints"
                ' Icons come from the project's resources. Only some leaves carry one; items
                ' without an Image show just their text, aligned in the same column.
                si.Image = My.Resources.msRestraints
                ' Pixels of exactly this colour in the bitmap are drawn transparent, so the icon's
                ' magenta background does not show against the menu.
                si.ImageTransparentColor = Color.Magenta
                ' This is the last step of each leaf block, so the item passed in already has its
                ' final Text, Name and Image. Every leaf under every submenu in this method gets
                ' this call with the same four trailing arguments.
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Constraints
                '************************************
                si = .Add("&Constraints...")
                ' No Image is set here. In the Joint submenu only Restraints, Springs, Masses and
                ' Panel Zones get icons.
                si.Text = GetTranslation("&Constraints...", "SAPMenus")
                si.Name = "miConstraints"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Springs
                '************************************
                si = .Add("&Springs...")
                ' The Joint Springs entry carries an icon, while the spring entries under Frame,
                ' Area and Solid are added without one.
                si.Text = GetTranslation("&Springs...", "SAPMenus")
                si.Name = "miSprings"
                si.Image = My.Resources.msSprings
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Masses
                '************************************
                si = .Add("&Masses...")
                si.Text = GetTranslation("&Masses...", "SAPMenus")
                si.Name = "miMasses"
                si.Image = My.Resources.msMasses
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Local Axes
                '************************************
                si = .Add("&Local Axes...")
                si.Text = GetTranslation("&Local Axes...", "SAPMenus")
                ' The caption 'Local Axes' recurs under Frame, Tendon, Area, Solid and
                ' Link/Support, each time with its own Name such as miFrameLocalAxes or
                ' miAssignLinkLocalAxes. The Name, not the caption, tells these entries apart.
                si.Name = "miJointLocalAxes"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Panel Zones
                '************************************
                si = .Add("&Panel Zones...")
                si.Text = GetTranslation("&Panel Zones...", "SAPMenus")
                si.Name = "miPanelZones"
                si.Image = My.Resources.msPanelZones
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Merge Number
                '************************************
                si = .Add("Merge &Number...")
                ' The access key sits on the second word: 'Merge &Number...' underlines N. The
                ' Joint submenu has seven entries and no separators, which makes it the only
                ' object submenu drawn as one unbroken block.
                si.Text = GetTranslation("Merge &Number...", "SAPMenus")
                si.Name = "miMergeNumber"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Frame
            '************************************
            ni = .Add("&Frame")
            ' Frame is the longest submenu built here, and disabled separators split it into
            ' groups. To insert a new command, pick its group and place the new block between the
            ' right separators.
            ni.Text = GetTranslation("&Frame", "SAPMenus")
            ni.Name = "miFrame"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Frame Sections
                '************************************
                si = .Add("Frame &Sections...")
                si.Text = GetTranslation("Frame &Sections...", "SAPMenus")
                ' Caption and Name differ here. 'Frame Sections...' is stored as miFrameProperty,
                ' so code that locates this entry by name must use that string.
                si.Name = "miFrameProperty"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Property Modifiers
                '************************************
                si = .Add("&Property Modifiers...")
                si.Text = GetTranslation("&Property Modifiers...", "SAPMenus")
                si.Name = "miFrameModifiers"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Material Property Overwrites
                '************************************
                si = .Add("Material Property Over&writes...")
                si.Text = GetTranslation("Material Property Over&writes...", "SAPMenus")
                si.Name = "miFrameMaterialOverwrites"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Separators are constructed directly because Add(String) would create a menu
                ' item. The instance is then appended with the Add(ToolStripItem) overload two
                ' lines below.
                si2 = New ToolStripSeparator
                ' Every separator in this method follows the same three steps: construct it, set
                ' Enabled to False, then add it. None of them is given text or an image.
                si2.Enabled = False
                ' The divider's meaning comes from where it is added. This one closes the group of
                ' section, modifier and overwrite commands and opens the group that runs from
                ' releases to fireproofing.
                .Add(si2)

                '************************************
                'Releases/Partial Fixity
                '************************************
                si = .Add("Rele&ases/Partial Fixity...")
                si.Text = GetTranslation("Rele&ases/Partial Fixity...", "SAPMenus")
                ' The slash is kept verbatim in the Name. It is an ordinary character in a
                ' ToolStripItem name, but any name-based lookup must spell it exactly, slash
                ' included.
                si.Name = "miFrameReleases/PartialFixity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Local Axes
                '************************************
                si = .Add("Local A&xes...")
                si.Text = GetTranslation("Local A&xes...", "SAPMenus")
                si.Name = "miFrameLocalAxes"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Reverse Connectivity
                '************************************
                si = .Add("Reverse &Connectivity...")
                si.Text = GetTranslation("Reverse &Connectivity...", "SAPMenus")
                si.Name = "miFrameReverseConnectivity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'End Offsets
                '************************************
                si = .Add("End (Length) O&ffsets...")
                si.Text = GetTranslation("End (Length) O&ffsets...", "SAPMenus")
                ' 'O&ffsets' underlines the first f of Offsets, so F is this entry's access key in
                ' the Frame submenu.
                si.Name = "miFrameEndOffsets"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Insertion Point
                '************************************
                si = .Add("&Insertion Point...")
                si.Text = GetTranslation("&Insertion Point...", "SAPMenus")
                ' Frame and Cable both pass the literal '&Insertion Point...'. The entries are
                ' kept apart only by their Names, miFrameInsertionPoint and miCableInsertionPoint.
                si.Name = "miFrameInsertionPoint"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'End Skews
                '************************************
                si = .Add("End S&kews...")
                si.Text = GetTranslation("End S&kews...", "SAPMenus")
                si.Name = "miFrameEndSkews"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Fireproofing
                '************************************
                si = .Add("Fi&reproofing...")
                si.Text = GetTranslation("Fi&reproofing...", "SAPMenus")
                si.Name = "miFrameFireproofing"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Fireproofing closes the long middle group. Output Stations then follows as a
                ' one-entry group, bounded by this divider and the next.
                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Output Stations
                '************************************
                si = .Add("&Output Stations...")
                si.Text = GetTranslation("&Output Stations...", "SAPMenus")
                si.Name = "miFrameOutputStations"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'P-Delta Force
                '************************************
                si = .Add("P-D&elta Force...")
                si.Text = GetTranslation("P-D&elta Force...", "SAPMenus")
                si.Name = "miFramePDeltaForce"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Path
                '************************************
                si = .Add("Pa&th...")
                si.Text = GetTranslation("Pa&th...", "SAPMenus")
                ' Label and Name disagree again here: the 'Path...' entry is registered as
                ' miFrameLane.
                si.Name = "miFrameLane"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Tension/Compression Limits
                '************************************
                si = .Add("Te&nsion/Compression Limits...")
                si.Text = GetTranslation("Te&nsion/Compression Limits...", "SAPMenus")
                ' This Name contains a slash like the releases entry above. The Tendon counterpart
                ' is miTendonTension/CompressionLimits, a distinct name with the same shape.
                si.Name = "miFrameTension/CompressionLimits"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Hinges
                '************************************
                si = .Add("&Hinges...")
                si.Text = GetTranslation("&Hinges...", "SAPMenus")
                si.Name = "miFrameHinges"
                ' Hinges and Hinge Overwrites share a group with Tension/Compression Limits; there
                ' is no divider between the three.
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Hinge Overwrites
                '************************************
                si = .Add("Hinge O&verwrites...")
                si.Text = GetTranslation("Hinge O&verwrites...", "SAPMenus")
                si.Name = "miFrameHingeOverwrites"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Line Springs
                '************************************
                si = .Add("Line Sprin&gs...")
                si.Text = GetTranslation("Line Sprin&gs...", "SAPMenus")
                si.Name = "miFrameLineSprings"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Line Mass
                '************************************
                si = .Add("Line &Mass...")
                si.Text = GetTranslation("Line &Mass...", "SAPMenus")
                si.Name = "miFrameLineMass"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Material Temperatures
                '************************************
                si = .Add("Material &Temperatures...")
                si.Text = GetTranslation("Material &Temperatures...", "SAPMenus")
                si.Name = "miFrameMatTemps"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Automatic Frame Mesh
                '************************************
                si = .Add("A&utomatic Frame Mesh...")
                si.Text = GetTranslation("A&utomatic Frame Mesh...", "SAPMenus")
                ' This is the last Frame leaf. The End With that follows hands the dot back to the
                ' Assign drop-down, so the next .Add creates the Cable header at the top level.
                si.Name = "miFrameAutoMesh"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")


            End With 'miAssign.DropDownItems

            '************************************
            'Cable
            '************************************
            ni = .Add("&Cable")
            ' The Cable header follows the same steps as every header: add, translate, name, cast
            ' to ToolStripMenuItem, then fill its DropDownItems.
            ni.Text = GetTranslation("&Cable", "SAPMenus")
            ni.Name = "miCable"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Cable Properties
                '************************************
                si = .Add("Cable &Properties...")
                si.Text = GetTranslation("Cable &Properties...", "SAPMenus")
                ' This entry is stored as miCableProp, although its caption reads 'Cable
                ' Properties...'.
                si.Name = "miCableProp"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Property Modifiers
                '************************************
                si = .Add("Property &Modifiers...")
                si.Text = GetTranslation("Property &Modifiers...", "SAPMenus")
                si.Name = "miCableModifiers"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Material Property Overwrites
                '************************************
                si = .Add("Material Property Over&writes...")
                si.Text = GetTranslation("Material Property Over&writes...", "SAPMenus")
                ' This passes the same literal as the Frame entry, so both send one identical
                ' input to GetTranslation. Only the Names, miCableMaterialOverwrites and
                ' miFrameMaterialOverwrites, separate the two.
                si.Name = "miCableMaterialOverwrites"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Reverse Connectivity
                '************************************
                si = .Add("Reverse &Connectivity...")
                si.Text = GetTranslation("Reverse &Connectivity...", "SAPMenus")
                si.Name = "miCableReverseConnectivity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Insertion Point
                '************************************
                si = .Add("&Insertion Point...")
                si.Text = GetTranslation("&Insertion Point...", "SAPMenus")
                si.Name = "miCableInsertionPoint"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Output Stations
                '************************************
                si = .Add("&Output Stations...")
                si.Text = GetTranslation("&Output Stations...", "SAPMenus")
                si.Name = "miCableOutputStations"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Line Mass
                '************************************
                si = .Add("&Line Mass...")
                ' The literal here is '&Line Mass...', while Frame uses 'Line &Mass...'. The
                ' strings differ only in the ampersand, so GetTranslation receives two different
                ' inputs for what reads as the same caption.
                si.Text = GetTranslation("&Line Mass...", "SAPMenus")
                si.Name = "miCableLineMass"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Material Temperatures
                '************************************
                si = .Add("Material &Temperatures...")
                si.Text = GetTranslation("Material &Temperatures...", "SAPMenus")
                si.Name = "miCableMatTemps"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Tendon
            '************************************
            ni = .Add("&Tendon")
            ' The Tendon submenu has four commands, each in its own group, so a divider sits
            ' between every pair.
            ni.Text = GetTranslation("&Tendon", "SAPMenus")
            ni.Name = "miTendon"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Tendon Properties
                '************************************
                si = .Add("Tendon &Properties...")
                si.Text = GetTranslation("Tendon &Properties...", "SAPMenus")
                si.Name = "miTendonProperties"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Local Axes
                '************************************
                si = .Add("Local &Axes...")
                si.Text = GetTranslation("Local &Axes...", "SAPMenus")
                si.Name = "miTendonLocalAxes"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Tension/Compression Limits
                '************************************
                si = .Add("Tension/&Compression Limits...")
                si.Text = GetTranslation("Tension/&Compression Limits...", "SAPMenus")
                ' '&Compression' puts the access key on C, whereas the Frame version
                ' 'Te&nsion/Compression Limits...' uses N. The two literals are therefore separate
                ' GetTranslation inputs.
                si.Name = "miTendonTension/CompressionLimits"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Material Temperatures
                '************************************
                si = .Add("Material &Temperatures...")
                si.Text = GetTranslation("Material &Temperatures...", "SAPMenus")
                si.Name = "miTendonMatTemps"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Area
            '************************************
            ni = .Add("&Area")
            ' In the Area submenu, the Sections, Stiffness Modifiers, Local Axes and Mass entries
            ' are the only ones with icons.
            ni.Text = GetTranslation("&Area", "SAPMenus")
            ni.Name = "miArea"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Sections
                '************************************
                si = .Add("&Sections...")
                si.Text = GetTranslation("&Sections...", "SAPMenus")
                si.Name = "miAssignAreaSections"
                si.Image = My.Resources.msAssignAreaSections
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Area Stiffness Modifiers (Shell)
                '************************************
                si = .Add("Area Stiffness Mo&difiers (Shell)...")
                si.Text = GetTranslation("Area Stiffness Mo&difiers (Shell)...", "SAPMenus")
                si.Name = "miAreaStiffnessModifiers"
                si.Image = My.Resources.msAreaStiffnessModifiers
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Material Property Overwrites
                '************************************
                si = .Add("Area Material Property Over&writes...")
                ' Unlike the Frame and Cable overwrite entries, this caption starts with 'Area',
                ' so it is its own GetTranslation input.
                si.Text = GetTranslation("Area Material Property Over&writes...", "SAPMenus")
                si.Name = "miAreaMaterialPropOverwrites"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Thickness Overwrites (Shells)
                '************************************
                si = .Add("Area Thic&kness Overwrites (Shells)...")
                si.Text = GetTranslation("Area Thic&kness Overwrites (Shells)...", "SAPMenus")
                si.Name = "miAreaThicknessOverwrites"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Local Axes
                '************************************
                si = .Add("Local &Axes...")
                si.Text = GetTranslation("Local &Axes...", "SAPMenus")
                si.Name = "miAreaLocalAxes"
                si.Image = My.Resources.msAreaLocalAxes
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Reverse Local 3 is added straight after Local Axes with no divider, so it shares
                ' that group. It has no icon and no banner comment of its own.
                si = .Add("&Reverse Local 3...")
                si.Text = GetTranslation("&Reverse Local 3...", "SAPMenus")
                si.Name = "miReverseLocal3"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Area Springs
                '************************************
                si = .Add("Area S&prings...")
                si.Text = GetTranslation("Area S&prings...", "SAPMenus")
                si.Name = "miAreaSprings"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Area Mass
                '************************************
                si = .Add("Area &Mass...")
                si.Text = GetTranslation("Area &Mass...", "SAPMenus")
                si.Name = "miAreaMass"
                si.Image = My.Resources.msAreaMass
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Material Temperatures
                '************************************
                si = .Add("Material &Temperatures...")
                si.Text = GetTranslation("Material &Temperatures...", "SAPMenus")
                si.Name = "miAreaMatTemps"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Automatic Area Mesh
                '************************************
                si = .Add("A&utomatic Area Mesh...")
                si.Text = GetTranslation("A&utomatic Area Mesh...", "SAPMenus")
                si.Name = "miAutomaticAreaMesh"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Automatic Area Mesh stands alone between this divider and the one above it.
                ' Generate Edge Constraints follows as the last group.
                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Generate Edge Constraints
                '************************************
                si = .Add("&Generate Edge Constraints...")
                si.Text = GetTranslation("&Generate Edge Constraints...", "SAPMenus")
                ' The Name carries 'Area', so it differs from the Solid submenu's
                ' miGenerateSolidEdgeConstraints, even though both captions use the same literal.
                si.Name = "miGenerateAreaEdgeConstraints"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems


            '************************************
            'Solid
            '************************************
            ni = .Add("&Solid")
            ' In the Solid submenu, Properties and Local Axes each get their own group. The
            ' remaining five commands follow with no dividers between them.
            ni.Text = GetTranslation("&Solid", "SAPMenus")
            ni.Name = "miSolid"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Solid Material
                '************************************
                si = .Add("&Properties...")
                si.Text = GetTranslation("&Properties...", "SAPMenus")
                ' The caption '&Properties...' is stored under the Name miSolidMaterial.
                si.Name = "miSolidMaterial"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Local Axes
                '************************************
                si = .Add("Local &Axes...")
                si.Text = GetTranslation("Local &Axes...", "SAPMenus")
                si.Name = "miSolidLocalAxes"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Surface Springs
                '************************************
                si = .Add("&Surface Springs...")
                si.Text = GetTranslation("&Surface Springs...", "SAPMenus")
                si.Name = "miSurfaceSprings"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Material Temperatures
                '************************************
                si = .Add("Material &Temperatures...")
                si.Text = GetTranslation("Material &Temperatures...", "SAPMenus")
                si.Name = "miSolidMatTemps"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Modify Faces
                '************************************
                si = .Add("Switch &Faces...")
                si.Text = GetTranslation("Switch &Faces...", "SAPMenus")
                ' The caption says 'Switch &Faces...', while the Name and the banner say Modify.
                ' Lookups must use miModifyFaces.
                si.Name = "miModifyFaces"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Automatic Solid Mesh
                '************************************
                si = .Add("A&utomatic Solid Mesh...")
                si.Text = GetTranslation("A&utomatic Solid Mesh...", "SAPMenus")
                si.Name = "miAutomaticSolidMesh"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Generate Edge Constraints
                '************************************
                si = .Add("&Generate Edge Constraints...")
                si.Text = GetTranslation("&Generate Edge Constraints...", "SAPMenus")
                si.Name = "miGenerateSolidEdgeConstraints"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Link/Support
            '************************************
            ni = .Add("Lin&k/Support")
            ' 'Lin&k' puts the access key on k.
            ni.Text = GetTranslation("Lin&k/Support", "SAPMenus")
            ni.Name = "miLink"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Link/Support Properties
                '************************************
                si = .Add("&Link/Support Properties...")
                si.Text = GetTranslation("&Link/Support Properties...", "SAPMenus")
                si.Name = "miAssignLinkProps"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Frequency Dependent Link/Support Properties
                '************************************
                si = .Add("Fre&quency Dep. Link Props...")
                si.Text = GetTranslation("Fre&quency Dep. Link Props...", "SAPMenus")
                ' The caption is abbreviated ('Dep.', 'Props'), while the Name spells out
                ' miAssignFrequencyDepLinkProps. The access key is q.
                si.Name = "miAssignFrequencyDepLinkProps"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Local Axes
                '************************************
                si = .Add("Local &Axes...")
                si.Text = GetTranslation("Local &Axes...", "SAPMenus")
                si.Name = "miAssignLinkLocalAxes"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Reverse Connectivity
                '************************************
                si = .Add("Reverse &Connectivity")
                ' This literal has no trailing ellipsis, unlike the other Reverse Connectivity
                ' captions, so it is a separate GetTranslation input from them.
                si.Text = GetTranslation("Reverse &Connectivity", "SAPMenus")
                si.Name = "miAssignLinkReverseConnectivity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            ' After the Link/Support block the dot again means the Assign drop-down. This divider
            ' therefore sits at the top level, between the seven object submenus and the seven
            ' load submenus.
            si2 = New ToolStripSeparator
            si2.Enabled = False
            .Add(si2)

            '************************************
            'Joint Loads
            '************************************
            ni = .Add("J&oint Loads")
            ' 'J&oint Loads' takes O as its access key, leaving J to the Joint header above.
            ni.Text = GetTranslation("J&oint Loads", "SAPMenus")
            ni.Name = "miJointLoads"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Forces
                '************************************
                si = .Add("&Forces...")
                si.Text = GetTranslation("&Forces...", "SAPMenus")
                si.Name = "miForces"
                si.Image = My.Resources.msForces
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Displacements
                '************************************
                si = .Add("&Displacements...")
                si.Text = GetTranslation("&Displacements...", "SAPMenus")
                si.Name = "miDisplacements"
                si.Image = My.Resources.msDisplacements
                si.ImageTransparentColor = Color.Magenta
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                ' This is one of the few separators given a Name, and it is set after the Add. The
                ' same name, sepResponse, appears in all seven load submenus, each time directly
                ' before the Load Response Components entry. A lookup finds the right one only
                ' when run on that submenu's own collection; a search through all children would
                ' return several.
                si2.Name = "sepResponse"

                '************************************
                'Load Response Components
                '************************************
                si = .Add("&Load Response Components...")
                si.Text = GetTranslation("&Load Response Components...", "SAPMenus")
                ' The caption says Load Response Components while the Name says
                ' miJointVehicleResponse. Every load submenu uses this caption and Name pairing
                ' with its own prefix.
                si.Name = "miJointVehicleResponse"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Frame Loads
            '************************************
            ni = .Add("Fra&me Loads")
            ' 'Fra&me Loads' takes M as its access key; the Frame header above already uses F.
            ni.Text = GetTranslation("Fra&me Loads", "SAPMenus")
            ni.Name = "miFrameLoads"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Gravity
                '************************************
                si = .Add("&Gravity...")
                si.Text = GetTranslation("&Gravity...", "SAPMenus")
                si.Name = "miFrameGravity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Point
                '************************************
                si = .Add("&Point...")
                si.Text = GetTranslation("&Point...", "SAPMenus")
                si.Name = "miFramePoint"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Distributed
                '************************************
                si = .Add("&Distributed...")
                si.Text = GetTranslation("&Distributed...", "SAPMenus")
                si.Name = "miFrameDistributed"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Temperature
                '************************************
                si = .Add("&Temperature...")
                si.Text = GetTranslation("&Temperature...", "SAPMenus")
                si.Name = "miFrameTemperature"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Strain
                '************************************
                si = .Add("&Strain...")
                si.Text = GetTranslation("&Strain...", "SAPMenus")
                si.Name = "miFrameStrain"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Deformation
                '************************************
                si = .Add("Defor&mation...")
                si.Text = GetTranslation("Defor&mation...", "SAPMenus")
                si.Name = "miFrameDeformation"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Target Force
                '************************************
                si = .Add("Target &Force...")
                si.Text = GetTranslation("Target &Force...", "SAPMenus")
                si.Name = "miFrameTargetForce"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Auto Wave Loading Parameters
                '************************************
                si = .Add("Auto &Wave Loading Parameters...")
                ' The wave and wind parameter entries form one group after Target Force, with no
                ' divider between them.
                si.Text = GetTranslation("Auto &Wave Loading Parameters...", "SAPMenus")
                si.Name = "miFrameAutoWaveParameters"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Open Structure Wind Parameters
                '************************************
                si = .Add("&Open Structure Wind Parameters...")
                si.Text = GetTranslation("&Open Structure Wind Parameters...", "SAPMenus")
                si.Name = "miFrameOpenStructureWindParameters"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                si2.Name = "sepResponse"

                '************************************
                'Load Response Components
                '************************************
                si = .Add("&Load Response Components...")
                si.Text = GetTranslation("&Load Response Components...", "SAPMenus")
                si.Name = "miFrameVehicleResponse"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Cable Loads
            '************************************
            ni = .Add("Ca&ble Loads")
            ' Cable Loads follows Frame Loads but leaves out Point and the wave and wind group.
            ' Its Names use the Cable prefix in place of Frame.
            ni.Text = GetTranslation("Ca&ble Loads", "SAPMenus")
            ni.Name = "miCableLoads"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Gravity
                '************************************
                si = .Add("&Gravity...")
                si.Text = GetTranslation("&Gravity...", "SAPMenus")
                si.Name = "miCableGravity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Distributed
                '************************************
                si = .Add("&Distributed...")
                si.Text = GetTranslation("&Distributed...", "SAPMenus")
                si.Name = "miCableDistributed"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Temperature
                '************************************
                si = .Add("&Temperature...")
                si.Text = GetTranslation("&Temperature...", "SAPMenus")
                si.Name = "miCableTemperature"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Strain
                '************************************
                si = .Add("&Strain...")
                si.Text = GetTranslation("&Strain...", "SAPMenus")
                si.Name = "miCableStrain"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Deformation
                '************************************
                si = .Add("Defor&mation...")
                si.Text = GetTranslation("Defor&mation...", "SAPMenus")
                si.Name = "miCableDeformation"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Target Force
                '************************************
                si = .Add("Target &Force...")
                si.Text = GetTranslation("Target &Force...", "SAPMenus")
                si.Name = "miCableTargetForce"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                si2.Name = "sepResponse"

                '************************************
                'Load Response Components
                '************************************
                si = .Add("&Load Response Components...")
                si.Text = GetTranslation("&Load Response Components...", "SAPMenus")
                si.Name = "miCableVehicleResponse"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Tendon Loads
            '************************************
            ni = .Add("Tendon &Loads")
            ' Tendon Loads puts Tendon Force/Stress where Cable Loads has Distributed. Otherwise
            ' its order and dividers match Cable Loads.
            ni.Text = GetTranslation("Tendon &Loads", "SAPMenus")
            ni.Name = "miTendonLoads"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Gravity
                '************************************
                si = .Add("&Gravity...")
                si.Text = GetTranslation("&Gravity...", "SAPMenus")
                si.Name = "miTendonGravity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Tendon Force/Stress
                '************************************
                si = .Add("Tendon Fo&rce/Stress...")
                si.Text = GetTranslation("Tendon Fo&rce/Stress...", "SAPMenus")
                ' This is another Name with a slash in it: miTendonForce/Stress.
                si.Name = "miTendonForce/Stress"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Temperature
                '************************************
                si = .Add("&Temperature...")
                si.Text = GetTranslation("&Temperature...", "SAPMenus")
                si.Name = "miTendonTemperature"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Strain
                '************************************
                si = .Add("&Strain...")
                si.Text = GetTranslation("&Strain...", "SAPMenus")
                si.Name = "miTendonStrain"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Deformation
                '************************************
                si = .Add("Defor&mation...")
                si.Text = GetTranslation("Defor&mation...", "SAPMenus")
                si.Name = "miTendonDeformation"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Target Force
                '************************************
                si = .Add("Target &Force...")
                si.Text = GetTranslation("Target &Force...", "SAPMenus")
                si.Name = "miTendonTargetForce"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                si2.Name = "sepResponse"

                '************************************
                'Load Response Components
                '************************************
                si = .Add("&Load Response Components...")
                si.Text = GetTranslation("&Load Response Components...", "SAPMenus")
                si.Name = "miTendonVehicleResponse"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Area Loads
            '************************************
            ni = .Add("Ar&ea Loads")
            ' Area Loads captions name the area types an entry applies to in parentheses, such as
            ' (All), (Shell), (Plane, Asolid) and (Asolid). Those markers are part of the literal
            ' and so of the GetTranslation input.
            ni.Text = GetTranslation("Ar&ea Loads", "SAPMenus")
            ni.Name = "miAreaLoads"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Gravity Loads (All)
                '************************************
                si = .Add("&Gravity (All)...")
                si.Text = GetTranslation("&Gravity (All)...", "SAPMenus")
                si.Name = "miAreaGravity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Uniform (Shell)
                '************************************
                si = .Add("&Uniform (Shell)...")
                si.Text = GetTranslation("&Uniform (Shell)...", "SAPMenus")
                si.Name = "miAreaUniform"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Uniform to Frame has no banner and no divider of its own, so it shares the
                ' Uniform (Shell) group.
                si = .Add("Uniform to &Frame (Shell)...")
                si.Text = GetTranslation("Uniform to &Frame (Shell)...", "SAPMenus")
                si.Name = "miUniformToFrame"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Pressure (All)
                '************************************
                si = .Add("&Surface Pressure (All)...")
                si.Text = GetTranslation("&Surface Pressure (All)...", "SAPMenus")
                ' This Name has no Area prefix; the Solid submenu uses miSolidSurfacePressure for
                ' its own entry.
                si.Name = "miSurfacePressure"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Pore Pressure (Plane, Asolid)
                '************************************
                si = .Add("&Pore Pressure (Plane, Asolid)...")
                si.Text = GetTranslation("&Pore Pressure (Plane, Asolid)...", "SAPMenus")
                ' Like the surface pressure entry, this Name has no Area prefix, unlike the Solid
                ' version miSolidPorePressure.
                si.Name = "miPorePressure"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Temperature (All)
                '************************************
                si = .Add("&Temperature (All)...")
                si.Text = GetTranslation("&Temperature (All)...", "SAPMenus")
                si.Name = "miAreaTemperature"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Strain (All)
                '************************************
                si = .Add("St&rain (All)...")
                si.Text = GetTranslation("St&rain (All)...", "SAPMenus")
                si.Name = "miAreaStrain"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Rotate
                '************************************
                si = .Add("R&otate (Asolid)...")
                si.Text = GetTranslation("R&otate (Asolid)...", "SAPMenus")
                ' 'R&otate (Asolid)...' stands alone between two dividers, with o as its access
                ' key.
                si.Name = "miAreaRotate"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Wind Pressure Coefficients (Shell)
                '************************************
                si = .Add("&Wind Pressure Coefficients (Shell)...")
                si.Text = GetTranslation("&Wind Pressure Coefficients (Shell)...", "SAPMenus")
                ' Wind Pressure Coefficients is the last Area Loads group before the named
                ' sepResponse divider and the load response entry.
                si.Name = "miWindPressureCoefficients"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                si2.Name = "sepResponse"

                '************************************
                'Load Response Components (All)
                '************************************
                si = .Add("&Load Response Components (All)...")
                si.Text = GetTranslation("&Load Response Components (All)...", "SAPMenus")
                si.Name = "miAreaVehicleResponse"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Solid Loads
            '************************************
            ni = .Add("Soli&d Loads")
            ' Solid Loads follows the Area Loads order without the area-type markers: gravity, a
            ' pair of pressure entries, temperature, strain, then load response, with each group
            ' divided.
            ni.Text = GetTranslation("Soli&d Loads", "SAPMenus")
            ni.Name = "miSolidLoads"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Gravity
                '************************************
                si = .Add("&Gravity...")
                si.Text = GetTranslation("&Gravity...", "SAPMenus")
                si.Name = "miSolidGravity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Surface Pressure
                '************************************
                si = .Add("&Surface Pressure...")
                si.Text = GetTranslation("&Surface Pressure...", "SAPMenus")
                si.Name = "miSolidSurfacePressure"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Pore Pressure
                '************************************
                si = .Add("&Pore Pressure...")
                si.Text = GetTranslation("&Pore Pressure...", "SAPMenus")
                si.Name = "miSolidPorePressure"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Temperature
                '************************************
                si = .Add("&Temperature...")
                si.Text = GetTranslation("&Temperature...", "SAPMenus")
                si.Name = "miSolidTemperature"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)

                '************************************
                'Strain
                '************************************
                si = .Add("St&rain...")
                si.Text = GetTranslation("St&rain...", "SAPMenus")
                si.Name = "miSolidStrain"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                si2.Name = "sepResponse"

                '************************************
                'Load Response Components
                '************************************
                si = .Add("&Load Response Components...")
                si.Text = GetTranslation("&Load Response Components...", "SAPMenus")
                si.Name = "miSolidVehicleResponse"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            '************************************
            'Link/Support Loads
            '************************************
            ni = .Add("Link/S&upport Loads")
            ' Link/Support Loads holds Gravity alone, then Deformation Load and Target Force
            ' together, then Load Response Components.
            ni.Text = GetTranslation("Link/S&upport Loads", "SAPMenus")
            ni.Name = "miLinkLoads"
            sni = ni
            With sni.DropDownItems

                '************************************
                'Gravity
                '************************************
                si = .Add("&Gravity...")
                si.Text = GetTranslation("&Gravity...", "SAPMenus")
                si.Name = "miLinkGravity"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                ' This is the only separator in the method named something other than sepResponse.
                ' The name sepLinkLoad1 is unique among the names set here.
                si2.Name = "sepLinkLoad1"

                '************************************
                'Deformation Load
                '************************************
                si = .Add("Defor&mation Load...")
                si.Text = GetTranslation("Defor&mation Load...", "SAPMenus")
                si.Name = "miLinkDefLoad"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Target Force
                '************************************
                si = .Add("Target &Force...")
                si.Text = GetTranslation("Target &Force...", "SAPMenus")
                si.Name = "miLinkTargetForce"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                si2 = New ToolStripSeparator
                si2.Enabled = False
                .Add(si2)
                si2.Name = "sepResponse"

                '************************************
                'Load Response Components
                '************************************
                si = .Add("&Load Response Components...")
                si.Text = GetTranslation("&Load Response Components...", "SAPMenus")
                si.Name = "miLinkVehicleResponse"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

            ' This top-level divider closes the load submenus. Everything added from here on is a
            ' direct command of the Assign drop-down, except the Paste Assigns submenu at the end.
            si2 = New ToolStripSeparator
            si2.Enabled = False
            .Add(si2)

            '************************************
            'Group Loads
            '************************************
            ni = .Add("&Group Loads...")
            ' Top-level items get only Text and Name. Unlike the leaves inside submenus, none of
            ' them is passed to FindEventsByName in this method.
            ni.Text = GetTranslation("&Group Loads...", "SAPMenus")
            ni.Name = "miGroupLoads"

            '************************************
            'Joint Heat Transfer Properties
            '************************************
            ni = .Add("Joint Heat &Transfer Properties...")
            ni.Text = GetTranslation("Joint Heat &Transfer Properties...", "SAPMenus")
            ni.Name = "miAssignJointHeatProps"

            '************************************
            'Joint Heat Transfer Loads
            '************************************
            ni = .Add("Joi&nt Heat Transfer Loads")
            ni.Text = GetTranslation("Joi&nt Heat Transfer Loads", "SAPMenus")
            ' The Properties entry above ends in '...', but the heat transfer load entries do not.
            ' No children are added to any of them here, so each stays a plain item after this
            ' method.
            ni.Name = "miAssignJointHeatLoads"

            '************************************
            'Frame/Cable Heat Transfer Loads
            '************************************
            ni = .Add("Fra&me/Cable Heat Transfer Loads")
            ni.Text = GetTranslation("Fra&me/Cable Heat Transfer Loads", "SAPMenus")
            ni.Name = "miAssignFrameHeatLoads"

            '************************************
            'Area Heat Transfer Loads
            '************************************
            ni = .Add("Area &Heat Transfer Loads")
            ni.Text = GetTranslation("Area &Heat Transfer Loads", "SAPMenus")
            ni.Name = "miAssignAreaHeatLoads"

            '************************************
            'Solid Heat Transfer Loads
            '************************************
            ni = .Add("Soli&d Heat Transfer Loads")
            ni.Text = GetTranslation("Soli&d Heat Transfer Loads", "SAPMenus")
            ni.Name = "miAssignSolidHeatLoads"

            '************************************
            'Joint Patterns
            '************************************
            ni = .Add("Joint &Patterns...")
            ni.Text = GetTranslation("Joint &Patterns...", "SAPMenus")
            ' Joint Patterns ends the block that began after the load submenus. The divider after
            ' it sets Assign to Group apart.
            ni.Name = "miAssignJointPatterns"

            si2 = New ToolStripSeparator
            si2.Enabled = False
            .Add(si2)

            '************************************
            'Assign to Group
            '************************************
            ni = .Add("Assign to &Group...")
            ni.Text = GetTranslation("Assign to &Group...", "SAPMenus")
            ni.Name = "miAssigntoGroup"
            ' This Image, with its transparent colour, makes Assign to Group the only top-level
            ' Assign command with an icon.
            ni.Image = My.Resources.msAssigntoGroup
            ni.ImageTransparentColor = Color.Magenta

            ' ShortcutKeys is declared on ToolStripMenuItem, not on ToolStripItem, so the item is
            ' reached through sni. The run-time cast relies on Add(String) having created a menu
            ' item, as it does for the submenu headers.
            sni = ni
            ' The value combines flag bits: Control (131072) Or Shift (65536) Or G (71) gives
            ' 196679. ShortcutKeys rejects a plain letter with no modifier, so the modifiers here
            ' are required.
            sni.ShortcutKeys = Keys.Control Or Keys.Shift Or Keys.G
            ' This overrides the automatically generated shortcut text. It is a fixed literal not
            ' passed through GetTranslation, so it stays the same in every language while the
            ' caption changes.
            sni.ShortcutKeyDisplayString = "Ctrl+Shift+G"

            si2 = New ToolStripSeparator
            si2.Enabled = False
            .Add(si2)

            '************************************
            'Update All Generated Hinge Properties
            '************************************
            ni = .Add("Update All Generated &Hinge Properties")
            ni.Text = GetTranslation("Update All Generated &Hinge Properties", "SAPMenus")
            ' Update All Generated Hinge Properties stands between two dividers as a group of one.
            ni.Name = "miUpdateAllGeneratedHingeProperties"

            si2 = New ToolStripSeparator
            si2.Enabled = False
            .Add(si2)

            '************************************
            'Clear Display of Assigns
            '************************************
            ni = .Add("Clear Displa&y of Assigns")
            ni.Text = GetTranslation("Clear Displa&y of Assigns", "SAPMenus")
            ' 'Displa&y' puts the access key on y. This command is another one-entry group,
            ' bounded by dividers on both sides.
            ni.Name = "miClearDisplayofAssigns"

            si2 = New ToolStripSeparator
            si2.Enabled = False
            .Add(si2)

            '************************************
            'Copy Assigns
            '************************************
            ni = .Add("Copy Ass&igns")
            ni.Text = GetTranslation("Copy Ass&igns", "SAPMenus")
            ' Copy Assigns gets no children here. Paste Assigns, right below it, is the only
            ' top-level entry after the load submenus to get a submenu.
            ni.Name = "miCopyAssigns"

            '************************************
            'Paste Assigns
            '************************************
            ni = .Add("Paste Assig&ns")
            ni.Text = GetTranslation("Paste Assig&ns", "SAPMenus")
            ni.Name = "miPasteAssigns"
            ' This is the same cast as for the object headers, needed to reach DropDownItems for
            ' the five paste targets.
            sni = ni
            ' Inside this block the dot refers to the Paste Assigns submenu. Its five leaves are
            ' the only items after the load submenus that receive the FindEventsByName call.
            With sni.DropDownItems

                '************************************
                'Joint
                '************************************
                si = .Add("&Joint...")
                si.Text = GetTranslation("&Joint...", "SAPMenus")
                si.Name = "miPasteJoint"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Frame/Cable/Tendon
                '************************************
                si = .Add("&Frame/Cable/Tendon...")
                si.Text = GetTranslation("&Frame/Cable/Tendon...", "SAPMenus")
                ' This Name also contains slashes, and it lists the caption's three object types
                ' in the same order.
                si.Name = "miPasteFrame/Cable/Tendon"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Area
                '************************************
                si = .Add("&Area...")
                si.Text = GetTranslation("&Area...", "SAPMenus")
                si.Name = "miPasteArea"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Solid
                '************************************
                si = .Add("&Solid...")
                si.Text = GetTranslation("&Solid...", "SAPMenus")
                si.Name = "miPasteSolid"
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '************************************
                'Link
                '************************************
                si = .Add("&Link...")
                si.Text = GetTranslation("&Link...", "SAPMenus")
                si.Name = "miPasteLink"
                ' This is the last item of the whole tree. The two End With lines that follow
                ' close Paste Assigns and then the Assign drop-down.
                FindEventsByName(si, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'miAssign.DropDownItems

        End With 'miAssign.DropDownItems

        ' This line is reached only after every item above has been added. It is the only place
        ' where the result becomes True.
        LoadMenuItemAssign = True

    End Function

End Class
