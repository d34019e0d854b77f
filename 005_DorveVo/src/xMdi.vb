' Builds the File menu of the main window at run time, inside a menu strip that must already hold
' a top-level item keyed "mnuFile". One shared function walks down the menu tree using nested With
' blocks. Top-level commands are appended to the File drop-down, and the Import, Export, Create
' Video and Capture Picture entries each get their own drop-down, filled the same way. Each
' command's English caption is first given to Items.Add and then replaced by what GetTranslation
' returns for it in the "SAPMenus" group, and each command gets a Name for later lookups. Entries
' inside those four submenus are also passed to FindEventsByName with the main MDI form. Top-level
' commands receive only captions, names, and in some cases images and keyboard shortcuts.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Public Class xMdi

    ''' <summary>
    ''' Fills the File drop-down of msMain in display order, because every Items.Add appends to the
    ''' end of its collection. Precondition: msMain.Items must contain an entry whose Name is
    ''' "mnuFile" and which is a ToolStripMenuItem. If the key is missing, the indexer yields
    ''' Nothing and the first property set throws; if the item is another type, the CType throws.
    ''' Nothing here clears the drop-down first, so a second call on the same strip appends a second
    ''' full set of entries after the first.
    ''' </summary>
    Private Shared Function LoadMenuItemFile(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        ' Top-level File item. Its DropDown is the target of the outermost With block, so every
        ' leading-dot call outside the nested blocks adds to the File list.
        Dim mnuFile As ToolStripMenuItem
        ' Holds whichever entry was added last. It is overwritten by every Add. After a nested
        ' block ends it still points at that block's last child, so code inserted after a block
        ' should assign it before reading it.
        Dim Item As ToolStripItem
        ' Typed view of the current entry. It is needed because ShortcutKeys,
        ' ShortcutKeyDisplayString and DropDown belong to ToolStripMenuItem, not to the
        ' ToolStripItem that Add returns. The casts succeed because a menu drop-down creates a
        ' ToolStripMenuItem when Add is given plain text.
        Dim SubItem As ToolStripMenuItem
        ' A new separator is created for every divider, because one ToolStripItem can occupy only
        ' one place in a menu at a time; reusing a single instance would not produce several
        ' dividers.
        Dim Sep As ToolStripSeparator

        ' Value handed back as the function result at the end. No statement in this body assigns
        ' it, so it keeps the Boolean default, False.
        Dim LoadMenuItemFile_Err As Boolean

        Dim pathname As String
        Dim SplitFilenames As String(,)


        pathname = xApplication.ResourceDirectory

        '==============================================================================
        ' Top Menu Level
        '==============================================================================

        mnuFile = CType(msMain.Items("mnuFile"), ToolStripMenuItem)
        ' The "&" marks the access key. Windows Forms hides it and underlines the next letter, so
        ' with the English caption Alt+F opens this menu. Whether a translated caption keeps an
        ' access key depends on the string GetTranslation returns.
        mnuFile.Text = GetTranslation("&File", "SAPMenus")

        ' Everything up to the matching End With adds to the File drop-down. VB evaluates a With
        ' target once, when the block starts, so reassigning Item or SubItem inside the block
        ' never redirects the leading-dot calls.
        With mnuFile.DropDown

            '==============================================================================
            ' New Model           Ctrl+N
            '==============================================================================
            Item = .Items.Add("&New Model...")
            ' Add has already set the English caption; this line replaces it with the result of
            ' GetTranslation for the same string in the "SAPMenus" group. The argument given here,
            ' not the one given to Add, decides what the user sees.
            Item.Text = GetTranslation("&New Model...", "SAPMenus")
            ' Name is the key that string indexers on ToolStripItemCollection match, as the
            ' "mnuFile" lookup above does. It is independent of the caption: changing the caption
            ' leaves lookups intact, but renaming breaks any code that looks the entry up by this
            ' string.
            Item.Name = "miNewModel"
            ' Image from the project resources, drawn in the menu's image margin to the left of
            ' the caption.
            Item.Image = My.Resources.msNewModel
            ' Pixels of exactly this colour in the bitmap are drawn transparent, so the resource
            ' image can use magenta as its background.
            Item.ImageTransparentColor = System.Drawing.Color.Magenta
            SubItem = CType(Item, ToolStripMenuItem)
            ' The shortcut is a Keys value that ORs modifier flags with a key code. Keys.Control
            ' is &H20000 and Keys.N is &H4E, so the result is &H2004E. Pressing that combination
            ' invokes the entry without opening the menu.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
            ' This replaces the text Windows Forms would otherwise build from ShortcutKeys in the
            ' right-hand column. It changes only the display, so it has to be edited together with
            ' ShortcutKeys or the two will disagree.
            SubItem.ShortcutKeyDisplayString = "Ctrl+N"

            '==============================================================================
            ' New Model from Existing File
            '==============================================================================
            Item = .Items.Add("New Model from V7 Templates...")
            ' This entry gets only a caption and a name: no image, shortcut or FindEventsByName
            ' call. Its name mentions an existing file while the caption mentions templates; only
            ' the name matters to lookups.
            Item.Text = GetTranslation("New Model from V7 Templates...", "SAPMenus")
            Item.Name = "miNewModelFromExistingFile"

            '==============================================================================
            ' Open...             Ctrl+O
            '==============================================================================
            Item = .Items.Add("&Open...")
            Item.Text = GetTranslation("&Open...", "SAPMenus")
            Item.Name = "miOpen"
            Item.Image = My.Resources.msOpen
            Item.ImageTransparentColor = System.Drawing.Color.Magenta
            SubItem = CType(Item, ToolStripMenuItem)
            ' Same scheme as New Model: Keys.O is &H4F, so Control Or O gives &H2004F.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+O"

            '==============================================================================
            Sep = New ToolStripSeparator
            ' The divider is disabled before it is added; it only separates the New/Open group
            ' from the Save group that follows.
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Save                                Ctrl+S
            '==============================================================================
            Item = .Items.Add("&Save")
            Item.Text = GetTranslation("&Save", "SAPMenus")
            Item.Name = "miSave"
            Item.Image = My.Resources.msSave
            Item.ImageTransparentColor = System.Drawing.Color.Magenta
            SubItem = CType(Item, ToolStripMenuItem)
            ' Control (&H20000) Or S (&H53) gives &H20053.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+S"

            '==============================================================================
            ' Save As...      Ctrl+Shift+S
            '==============================================================================
            Item = .Items.Add("Save &As...")
            Item.Text = GetTranslation("Save &As...", "SAPMenus")
            Item.Name = "miSaveAs"
            SubItem = CType(Item, ToolStripMenuItem)
            ' Adding Shift (&H10000) to the Ctrl+S value gives &H30053, a distinct Keys value.
            ' Ctrl+S and Ctrl+Shift+S therefore reach Save and Save As without clashing. All
            ' shortcuts set in this function are distinct.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+S"

            '==============================================================================
            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)


            '==============================================================================
            ' Import
            '==============================================================================
            Item = .Items.Add("&Import")
            Item.Text = GetTranslation("&Import", "SAPMenus")
            Item.Name = "miImport"
            ' The cast gives access to DropDown for filling the child list. The Import entry
            ' itself gets no FindEventsByName call; only its children do.
            SubItem = CType(Item, ToolStripMenuItem)
            ' Leading-dot calls now go to the Import drop-down. After its End With they refer to
            ' the File drop-down again, because the outer With resumes.
            With SubItem.DropDown


                '==============================================================================
                ' SAP2000 MDB
                '==============================================================================
                Item = .Items.Add("SAP2000 MS &Access Database .mdb File...")
                Item.Text = GetTranslation("SAP2000 MS &Access Database .mdb File...", "SAPMenus")
                Item.Name = "miSAP2000AccessDatabase"
                ' Every child of this submenu is passed to FindEventsByName with
                ' xApplication.MDIMe, True, "MenuItemOn" and "_General". The call comes after Name
                ' and Text are assigned, so it receives the entry with its final name and caption.
                ' Moving the call above those lines would change what it sees.
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SAP2000 XLS
                '==============================================================================
                Item = .Items.Add("SAP2000 MS E&xcel Spreadsheet .xls File...")
                Item.Text = GetTranslation("SAP2000 MS E&xcel Spreadsheet .xls File...", "SAPMenus")
                Item.Name = "miSAP2000ExcelSpreadsheet"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SAP2000 s2k Text File
                '==============================================================================
                Item = .Items.Add("SAP2000 .s2k &Text File...")
                Item.Text = GetTranslation("SAP2000 .s2k &Text File...", "SAPMenus")
                ' Names here contain characters such as "." and "/". Name treats them as ordinary
                ' string content, so any lookup must use exactly the same string, including those
                ' characters.
                Item.Name = "miSAP2000.s2kTextFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                Sep = New ToolStripSeparator
                Sep.Enabled = False
                ' Dividers inside a submenu group its entries in the same way as in the top-level
                ' list; they are disabled before being added for the same reason.
                .Items.Add(Sep)

                '==============================================================================
                ' SAP2000 V6 or V7 s2k File
                '==============================================================================
                Item = .Items.Add("SAP2000 V6 or V7 .&s2k File...")
                Item.Text = GetTranslation("SAP2000 V6 or V7 .&s2k File...", "SAPMenus")
                Item.Name = "miSAP2000V6orV7.s2kFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SAP90 Text File
                '==============================================================================
                Item = .Items.Add("SAP&90 Text File...")
                Item.Text = GetTranslation("SAP&90 Text File...", "SAPMenus")
                Item.Name = "miSAP90TextFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' CIS/2 STEP File
                '==============================================================================
                Item = .Items.Add("&CIS/2 STEP File...")
                Item.Text = GetTranslation("&CIS/2 STEP File...", "SAPMenus")
                Item.Name = "miCIS/2STEPFile"
                ' The access-key letter follows the "&", so here it is C, from "CIS/2". The "&" is
                ' removed from the displayed caption.
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SDNF
                '==============================================================================
                Item = .Items.Add("St&eel Detailing Neutral File...")
                Item.Text = GetTranslation("St&eel Detailing Neutral File...", "SAPMenus")
                Item.Name = "miSteelDetailingNeutralFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' ProSteel Exchange Database
                '==============================================================================
                Item = .Items.Add("ProSteel Exchange Database File...")
                ' This caption has no "&", so the entry has no access key and is reached only with
                ' the mouse or the arrow keys.
                Item.Text = GetTranslation("ProSteel Exchange Database File...", "SAPMenus")
                Item.Name = "miImportProSteel"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' FWP
                '==============================================================================
                Item = .Items.Add("FrameWorks &Plus File...")
                Item.Text = GetTranslation("FrameWorks &Plus File...", "SAPMenus")
                Item.Name = "miFrameWorksPlus"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' Revit Structure exr
                '==============================================================================
                Item = .Items.Add("Re&vit Structure .exr File...")
                Item.Text = GetTranslation("Re&vit Structure .exr File...", "SAPMenus")
                ' Import names mix two styles: some carry the "miImport" prefix and some, like
                ' miSAP2000AccessDatabase, do not. Each is used exactly as written here.
                Item.Name = "miImportRevitStructureFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' AutoCAD DXF
                '==============================================================================
                Item = .Items.Add("AutoCAD .dx&f File...")
                Item.Text = GetTranslation("AutoCAD .dx&f File...", "SAPMenus")
                Item.Name = "miAutoCADDXFFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Ifc
                '==============================================================================
                Item = .Items.Add("&IFC .ifc File...")
                Item.Text = GetTranslation("&IFC .ifc File...", "SAPMenus")
                Item.Name = "miImportIFCFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Iges
                '==============================================================================
                Item = .Items.Add("I&GES .igs File...")
                Item.Text = GetTranslation("I&GES .igs File...", "SAPMenus")
                Item.Name = "miImportIGESFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' Nastran .dat file
                '==============================================================================
                Item = .Items.Add("&NASTRAN .dat File...")
                Item.Text = GetTranslation("&NASTRAN .dat File...", "SAPMenus")
                Item.Name = "miImportNASTRANFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Staad .std file
                '==============================================================================
                Item = .Items.Add("STAA&D/GTSTRUDL .std/.gti File...")
                Item.Text = GetTranslation("STAA&D/GTSTRUDL .std/.gti File...", "SAPMenus")
                Item.Name = "miImportSTDFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Staad .std section cuts file
                '==============================================================================
                Item = .Items.Add("Modify STRU&DL Section Cuts...")
                Item.Text = GetTranslation("Modify STRU&DL Section Cuts...", "SAPMenus")
                ' This name reuses the previous entry's base with a "2" suffix, while its caption
                ' describes a different action. Lookups must use this exact string rather than
                ' derive it from the caption.
                Item.Name = "miImportSTDFile2"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' StruCAD*3D File
                '==============================================================================
                Item = .Items.Add("Str&uCAD*3D File...")
                Item.Text = GetTranslation("Str&uCAD*3D File...", "SAPMenus")
                Item.Name = "miImportStruCAD3DFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Show SASSI Results Animations
                '==============================================================================
                Item = .Items.Add("Show SASSI Results Animations...")
                Item.Text = GetTranslation("Show SASSI Results Animations...", "SAPMenus")
                ' Like the next entry, this caption has no "&"; the pattern of Text, Name and
                ' FindEventsByName is otherwise the same as in the rest of the submenu.
                Item.Name = "miImportSASSIResultFiles"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Import Revit Model
                '==============================================================================
                Item = .Items.Add("Import Revit Model")
                Item.Text = GetTranslation("Import Revit Model", "SAPMenus")
                Item.Name = "miImportRevitModel"
                ' This is the last child added to Import. When the block ends, Item still refers
                ' to it until the Export entry below overwrites it.
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With 'Import

            '==============================================================================
            ' Export              
            '==============================================================================
            Item = .Items.Add("&Export")
            Item.Text = GetTranslation("&Export", "SAPMenus")
            Item.Name = "miExport"
            ' Export is built exactly like Import: the cast exposes DropDown, and only the
            ' children are passed to FindEventsByName.
            SubItem = CType(Item, ToolStripMenuItem)
            With SubItem.DropDown

                '==============================================================================
                ' SAP2000 MDB
                '==============================================================================
                Item = .Items.Add("SAP2000 MS &Access Database .mdb File...")
                Item.Text = GetTranslation("SAP2000 MS &Access Database .mdb File...", "SAPMenus")
                ' Many captions in this submenu repeat the Import captions. Each Name here carries
                ' an "miExport" prefix, which keeps the names in the File menu tree distinct from
                ' their Import counterparts.
                Item.Name = "miExportSAP2000AccessDatabase"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SAP2000 XLS
                '==============================================================================
                Item = .Items.Add("SAP2000 MS E&xcel Spreadsheet .xls File...")
                Item.Text = GetTranslation("SAP2000 MS E&xcel Spreadsheet .xls File...", "SAPMenus")
                Item.Name = "miExportSAP2000ExcelSpreadsheet"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SAP2000 s2k Text File
                '==============================================================================
                Item = .Items.Add("SAP2000 .s2k &Text File...")
                Item.Text = GetTranslation("SAP2000 .s2k &Text File...", "SAPMenus")
                Item.Name = "miExportSAP2000.s2kTextFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' SAFE s2k Text File
                '==============================================================================
                Item = .Items.Add("SAFE .F2&k Text File...")
                Item.Text = GetTranslation("SAFE .F2&k Text File...", "SAPMenus")
                ' The caption's "&" falls on the k, so with the English text this entry's access
                ' key is K.
                Item.Name = "miExportSAFE.F2kTextFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' CIS/2 STEP File
                '==============================================================================
                Item = .Items.Add("&CIS/2 STEP File...")
                Item.Text = GetTranslation("&CIS/2 STEP File...", "SAPMenus")
                ' The name keeps the "/" from the caption, so it differs from the Import entry
                ' miCIS/2STEPFile only by the "Export" part.
                Item.Name = "miExportCIS/2STEPFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SDNF
                '==============================================================================
                Item = .Items.Add("Steel &Detailing Neutral File...")
                Item.Text = GetTranslation("Steel &Detailing Neutral File...", "SAPMenus")
                Item.Name = "miExportSteelDetailingNeutralFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' Revit Structure exr
                '==============================================================================
                Item = .Items.Add("Re&vit Structure .exr File...")
                Item.Text = GetTranslation("Re&vit Structure .exr File...", "SAPMenus")
                Item.Name = "miExportRevitStructureFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' AutoCAD DXF
                '==============================================================================
                Item = .Items.Add("AutoCAD .dx&f File...")
                Item.Text = GetTranslation("AutoCAD .dx&f File...", "SAPMenus")
                Item.Name = "miExportAutoCADDXFFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' FrameWorksPlus
                '==============================================================================
                Item = .Items.Add("FrameWorks &Plus File...")
                Item.Text = GetTranslation("FrameWorks &Plus File...", "SAPMenus")
                Item.Name = "miExportFrameWorksPlusFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' IGES
                '==============================================================================
                Item = .Items.Add("I&GES .igs File...")
                Item.Text = GetTranslation("I&GES .igs File...", "SAPMenus")
                Item.Name = "miExportIGESFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' SASSI House File
                '==============================================================================
                Item = .Items.Add("SASS&I House File")
                Item.Text = GetTranslation("SASS&I House File", "SAPMenus")
                Item.Name = "miExportSASSI"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' ProSteel Exchange Database
                '==============================================================================
                Item = .Items.Add("ProSteel Exchange Database File...")
                Item.Text = GetTranslation("ProSteel Exchange Database File...", "SAPMenus")
                Item.Name = "miExportProSteel"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' IFC
                '==============================================================================
                Item = .Items.Add("&IFC .ifc File...")
                Item.Text = GetTranslation("&IFC .ifc File...", "SAPMenus")
                Item.Name = "miExportIFCFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Sep = New ToolStripSeparator
                Sep.Enabled = False
                .Items.Add(Sep)

                '==============================================================================
                ' Perform3D Text File
                '==============================================================================
                Item = .Items.Add("&Perform3D Text File...")
                Item.Text = GetTranslation("&Perform3D Text File...", "SAPMenus")
                Item.Name = "miExportPerform3DTextFile"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Perform3D Structure
                '==============================================================================
                Item = .Items.Add("Perform&3D Structure...")
                ' This caption alone is translated through xForm.GetTranslation; every other
                ' caption here uses the unqualified call. The arguments are the same pattern:
                ' caption text and the "SAPMenus" group.
                Item.Text = xForm.GetTranslation("Perform&3D Structure...", "SAPMenus")
                Item.Name = "miExportPerform3DStructure"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With 'Export

            ' The Export block has ended, so this divider goes into the File drop-down, directly
            ' after the Export entry.
            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Set Default File Paths
            '==============================================================================
            Item = .Items.Add("Set &Default File Paths...")
            Item.Text = GetTranslation("Set &Default File Paths...", "SAPMenus")
            ' Set Default File Paths and Batch File Control are plain entries: a caption and a
            ' name, with no image, shortcut or FindEventsByName call.
            Item.Name = "miSetDefaultFilePaths"

            '==============================================================================
            ' Batch File Control
            '==============================================================================
            Item = .Items.Add("Batc&h File Control...")
            Item.Text = GetTranslation("Batc&h File Control...", "SAPMenus")
            Item.Name = "miBatchFileControl"

            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Create Video
            '==============================================================================
            Item = .Items.Add("&Create Video...")
            Item.Text = GetTranslation("&Create Video...", "SAPMenus")
            Item.Name = "miCreateVideo"
            ' Create Video follows the submenu pattern: the parent is cast to reach its DropDown,
            ' and only the two children below are passed to FindEventsByName.
            SubItem = CType(Item, ToolStripMenuItem)
            With SubItem.DropDown
                '==============================================================================
                ' Multi-step Animation Video
                '==============================================================================
                Item = .Items.Add("Create &Multi-step Animation Video...")
                Item.Text = GetTranslation("Create &Multi-step Animation Video...", "SAPMenus")
                ' The name contains a hyphen, copied from the caption's wording. As with the other
                ' names, lookups must match it exactly.
                Item.Name = "miMulti-StepAnimation"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")
                '==============================================================================
                ' Cyclic Animation Video
                '==============================================================================
                Item = .Items.Add("Create &Cyclic Animation Video...")
                Item.Text = GetTranslation("Create &Cyclic Animation Video...", "SAPMenus")
                Item.Name = "miCyclicAnimation"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Print Setup for Graphics...
            '==============================================================================
            Item = .Items.Add("P&rint Setup for Graphics...")
            ' The print group starts here. Only Print Graphics and Print Tables in it get images
            ' and shortcuts.
            Item.Text = GetTranslation("P&rint Setup for Graphics...", "SAPMenus")
            Item.Name = "miPrintSetup"

            '==============================================================================
            ' Print Preview for Graphics...
            '==============================================================================
            Item = .Items.Add("Print &Preview for Graphics...")
            Item.Text = GetTranslation("Print &Preview for Graphics...", "SAPMenus")
            Item.Name = "miPrintPreviewforGraphics"

            '==============================================================================
            ' Print Graphics            Ctrl+P
            '==============================================================================
            Item = .Items.Add("Print &Graphics")
            Item.Text = GetTranslation("Print &Graphics", "SAPMenus")
            Item.Name = "miPrintGraphics"
            ' In this menu, images are set only on New Model, Open, Save, Print Graphics and Print
            ' Tables. Each uses Magenta as its transparent colour.
            Item.Image = My.Resources.msPrintGraphics
            Item.ImageTransparentColor = System.Drawing.Color.Magenta
            SubItem = CType(Item, ToolStripMenuItem)
            ' Keys.P is &H50, so Control Or P gives &H20050.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+P"

            '==============================================================================
            ' Print Tables...           Ctrl+Shift+T
            '==============================================================================
            Item = .Items.Add("Print Ta&bles...")
            Item.Text = GetTranslation("Print Ta&bles...", "SAPMenus")
            Item.Name = "miPrintTables"
            Item.Image = My.Resources.msPrintTables
            Item.ImageTransparentColor = System.Drawing.Color.Magenta
            SubItem = CType(Item, ToolStripMenuItem)
            ' Control Or Shift Or T gives &H20000 + &H10000 + &H54 = &H30054.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+T"

            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Report Setup...
            '==============================================================================
            Item = .Items.Add("Report Set&up...")
            Item.Text = GetTranslation("Report Set&up...", "SAPMenus")
            Item.Name = "miReportSetup"

            '==============================================================================
            ' Quick Report               Ctrl+Shift+R
            '==============================================================================
            Item = .Items.Add("Create Re&port")
            Item.Text = GetTranslation("Create Re&port", "SAPMenus")
            ' The name says "Quick Report" while the caption says "Create Report"; lookups use the
            ' name, and users see the translated caption.
            Item.Name = "miQuickReport"
            SubItem = CType(Item, ToolStripMenuItem)
            ' Keys.R is &H52, so the combination is &H30052.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+R"

            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Custom Reports...
            '==============================================================================
            Item = .Items.Add("Ad&vanced Report Writer...")
            Item.Text = GetTranslation("Ad&vanced Report Writer...", "SAPMenus")
            ' The name refers to custom reports while the caption says Advanced Report Writer;
            ' only the name is used for lookups.
            Item.Name = "miCustomReportWriter"

            '==============================================================================
            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Capture Metafile
            '==============================================================================
            Item = .Items.Add("Capture Enhanced &Metafile")
            Item.Text = GetTranslation("Capture Enhanced &Metafile", "SAPMenus")
            Item.Name = "miCaptureEnhancedMetafile"

            '==============================================================================
            ' Capture Bitmap
            '==============================================================================
            Item = .Items.Add("Capture Pic&ture")
            Item.Text = GetTranslation("Capture Pic&ture", "SAPMenus")
            Item.Name = "miCapturePicture"
            ' SubItem now refers to Capture Picture, and its DropDown becomes the With target
            ' below.
            SubItem = CType(Item, ToolStripMenuItem)
            ' Inside this block SubItem is reassigned to each child so its shortcut can be set.
            ' The With target was evaluated when the block began, so .Items keeps adding to the
            ' Capture Picture list rather than to the child just cast.
            With SubItem.DropDown

                '==============================================================================
                ' Capture Bitmap - Entire Screen    Ctrl+Shift+5
                '==============================================================================
                Item = .Items.Add("&Entire Screen")
                Item.Text = GetTranslation("&Entire Screen", "SAPMenus")
                Item.Name = "miBitmapEntireScreen"
                SubItem = CType(Item, ToolStripMenuItem)
                ' Keys.D5 is the 5 key on the main keyboard row (&H35), not Keys.NumPad5. Control
                ' Or Shift Or D5 is therefore &H30035, and the following entries use D6 through D9
                ' the same way.
                SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
                SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+5"
                ' The Capture Picture children are the only entries in this menu that get both a
                ' keyboard shortcut and a FindEventsByName call.
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Capture Bitmap - SAP2000 Main Window    Ctrl+Shift+6
                '==============================================================================
                Item = .Items.Add("&SAP2000 Main Window")
                Item.Text = GetTranslation("&SAP2000 Main Window", "SAPMenus")
                Item.Name = "miBitmapSAP2000"
                SubItem = CType(Item, ToolStripMenuItem)
                SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.D6), System.Windows.Forms.Keys)
                SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+6"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Capture Bitmap - Current Window w/ Title    Ctrl+Shift+7
                '==============================================================================
                Item = .Items.Add("Current &Window w/ Titlebar")
                Item.Text = GetTranslation("Current &Window w/ Titlebar", "SAPMenus")
                Item.Name = "miBitmapWindowWithTitle"
                SubItem = CType(Item, ToolStripMenuItem)
                SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.D7), System.Windows.Forms.Keys)
                SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+7"
                ' Window with titlebar uses D7, giving &H30037, one above the Ctrl+Shift+6 entry.
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Capture Bitmap - Current Window w/o Title    Ctrl+Shift+8
                '==============================================================================
                Item = .Items.Add("&Current Window w/o Titlebar")
                Item.Text = GetTranslation("&Current Window w/o Titlebar", "SAPMenus")
                Item.Name = "miBitmapWindowWithoutTitle"
                SubItem = CType(Item, ToolStripMenuItem)
                SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.D8), System.Windows.Forms.Keys)
                SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+8"
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")

                '==============================================================================
                ' Capture Bitmap - User Region, Current Window    Ctrl+Shift+9
                '==============================================================================
                Item = .Items.Add("&User Region in Current Window")
                Item.Text = GetTranslation("&User Region in Current Window", "SAPMenus")
                Item.Name = "miBitmapUserRegion"
                SubItem = CType(Item, ToolStripMenuItem)
                SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.D9), System.Windows.Forms.Keys)
                SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+9"
                ' Last child of Capture Picture. After End With, leading-dot calls return to the
                ' File drop-down, while SubItem and Item still refer to this entry.
                FindEventsByName(Item, xApplication.MDIMe, True, "MenuItemOn", "_General")
            End With 'SubItem.DropMenuItem

            ' This divider lands in the File drop-down after the Capture Picture entry, because
            ' the nested With has ended.
            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Project Information...
            '==============================================================================
            Item = .Items.Add("Modify/Sho&w Project Information...")
            Item.Text = GetTranslation("Modify/Sho&w Project Information...", "SAPMenus")
            Item.Name = "miModify/ShowProjectInfo"

            '==============================================================================
            ' Comments and Log...
            '==============================================================================
            Item = .Items.Add("Modify/Show Comments and &Log...")
            Item.Text = GetTranslation("Modify/Show Comments and &Log...", "SAPMenus")
            Item.Name = "miModify/ShowCommentsandLog"
            SubItem = CType(Item, ToolStripMenuItem)
            ' Keys.C is &H43, so Control Or Shift Or C gives &H30043.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+C"

            '==============================================================================
            ' Last Analysis Run Log...
            '==============================================================================
            Item = .Items.Add("Last Analysis Run Log...")
            Item.Text = GetTranslation("Last Analysis Run Log...", "SAPMenus")
            ' Last Analysis Run Log is a plain entry between two shortcut-bearing ones; it has
            ' only a caption and a name.
            Item.Name = "miLastAnalysisRunLog"

            '==============================================================================
            ' Input/Output Text Files...
            '==============================================================================
            Item = .Items.Add("Show Input/Log &Files...")
            Item.Text = GetTranslation("Show Input/Log &Files...", "SAPMenus")
            Item.Name = "miShowInput/OutputTextFiles"
            SubItem = CType(Item, ToolStripMenuItem)
            ' Keys.F is &H46, so this shortcut value is &H30046.
            SubItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
            SubItem.ShortcutKeyDisplayString = "Ctrl+Shift+F"

            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Most current files
            '==============================================================================
            Item = .Items.Add("File1")
            ' Four fixed entries with placeholder captions. Each caption still goes through
            ' GetTranslation, and the digit in each Name matches the entry's position in the
            ' group, 1 at the top and 4 at the bottom.
            Item.Text = GetTranslation("File1", "SAPMenus")
            Item.Name = "miFile1"

            Item = .Items.Add("File2")
            Item.Text = GetTranslation("File2", "SAPMenus")
            Item.Name = "miFile2"

            Item = .Items.Add("File3")
            Item.Text = GetTranslation("File3", "SAPMenus")
            Item.Name = "miFile3"

            Item = .Items.Add("File4")
            Item.Text = GetTranslation("File4", "SAPMenus")
            Item.Name = "miFile4"

            ' This divider separates the four numbered entries from Exit.
            Sep = New ToolStripSeparator
            Sep.Enabled = False
            .Items.Add(Sep)

            '==============================================================================
            ' Exit
            '==============================================================================
            Item = .Items.Add("E&xit")
            ' Exit is appended last, so it stays at the bottom of the list. An entry added later
            ' with Items.Add would land below it; placing something above it needs Insert with an
            ' index.
            Item.Text = GetTranslation("E&xit", "SAPMenus")
            Item.Name = "miExit"

        End With

        ' The result is the flag declared at the top. No step in this body assigns it, so callers
        ' receive False. Exceptions from the steps above, such as a missing "mnuFile" item,
        ' propagate to the caller rather than being reported through this value.
        LoadMenuItemFile = LoadMenuItemFile_Err

    End Function


End Class
