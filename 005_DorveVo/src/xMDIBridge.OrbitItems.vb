' Builds the ribbon's application (orb) menu: each shared builder fills one orb menu button's
' drop-down (export, print, report, picture, settings, language), and the last adds the Exit and
' Resources buttons to the orb drop-down's option area. Every entry follows one recipe: a resource
' image, a caption and description passed through xForm.GetTranslation, a fixed Name, an AltKey
' and sometimes ShortCutKey text, then an append to the target collection. Each builder receives
' the object it fills; entries appear in the order they are added, and separators split them into
' groups. Only the language builder clears its target first, so it alone can be rerun to refresh
' captions; the others append and would repeat their entries if called twice on the same button.
Imports ZENLELIXRibbon
Imports Microsoft.Win32

Partial Public Class xMDIBridge

#Region " Static Functions "

    ''' <summary>
    ''' Appends ten export entries to btn in four groups split by three separators: text, Excel and
    ''' Access; CIS/2 and SDNF; AutoCAD, IFC and IGES; then the two Perform3D entries. Nothing is
    ''' cleared beforehand, so any entries already on the button stay ahead of these.
    ''' </summary>
    Private Shared Function LoadRibbonOrbitDropDownExportItems(ByRef mdiMe As MainForm, ByRef btn As RibbonOrbMenuItem) As Boolean

        ' ###############################
        ' ###############################
        ' text
        ' ###############################
        ' ###############################

        Dim tbtn As New RibbonDescriptionMenuItem
        ' Every entry is built in the same order: image first, then caption and description. Both
        ' texts go through xForm.GetTranslation with the English literal and the "Ribbon" group,
        ' so the displayed words come from that call while the literal in the code is the same in
        ' every language.
        tbtn.Image = My.Resources.miExportText32
        tbtn.Text = xForm.GetTranslation("Text", "Ribbon")
        ' Name is the only identity string that is not translated, so it stays the same whatever
        ' language the captions use; keep it exactly as written when rewording a caption.
        tbtn.Name = "OrbExportText"
        ' AltKey letters are distinct within this drop-down (T, E, A, C, F, D, I, G, P, 3); a new
        ' export entry needs a key not yet taken here.
        tbtn.AltKey = "T"
        tbtn.Description = xForm.GetTranslation("Export a text file.", "Ribbon")
        ' The entry is added before tbtn is pointed at a new instance, so the next block's
        ' property sets cannot touch this one.
        btn.DropDownItems.Add(tbtn)

        ' Assigning a fresh object to tbtn, rather than editing the old one, keeps each added
        ' entry independent; reusing one object would put the same item in several slots, all
        ' showing the last values set.
        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportExcel32
        tbtn.Text = xForm.GetTranslation("Excel", "Ribbon")
        tbtn.Name = "OrbExportExcel"
        tbtn.AltKey = "E"
        tbtn.Description = xForm.GetTranslation("Export a Microsoft Excel file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportAccess32
        tbtn.Text = xForm.GetTranslation("Access", "Ribbon")
        tbtn.Name = "OrbExportAccess"
        tbtn.AltKey = "A"
        tbtn.Description = xForm.GetTranslation("Export a Microsoft Access file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' A separator is its own entry in DropDownItems, so it takes a place in the item order and
        ' must be added between the groups it divides.
        Dim sep As New RibbonSeparator()
        btn.DropDownItems.Add(sep)

        ' ###############################
        ' ###############################
        ' CIS/2
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportCIS232
        tbtn.Text = xForm.GetTranslation("CIS/2", "Ribbon")
        tbtn.Name = "OrbExportCIS2"
        tbtn.AltKey = "C"
        tbtn.Description = xForm.GetTranslation("Export a CIS/2 Step file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' SDNF
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportSDNF32
        tbtn.Text = xForm.GetTranslation("SDNF", "Ribbon")
        tbtn.Name = "OrbExportSDNF"
        tbtn.AltKey = "F"
        tbtn.Description = xForm.GetTranslation("Export a steel detailing neutral file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' A new separator instance is needed here for the same reason a new tbtn is: each slot in
        ' the list holds a distinct object.
        sep = New RibbonSeparator()
        btn.DropDownItems.Add(sep)

        ' ###############################
        ' ###############################
        ' autocad dxf
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportAutoCadDXF32
        tbtn.Text = xForm.GetTranslation("AutoCAD", "Ribbon")
        tbtn.Name = "OrbExportAutoCad"
        tbtn.AltKey = "D"
        tbtn.Description = xForm.GetTranslation("Export an AutoCAD .dxf file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' IFC
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportIFC32
        tbtn.Text = xForm.GetTranslation("IFC", "Ribbon")
        tbtn.Name = "OrbExportIFC"
        tbtn.AltKey = "I"
        tbtn.Description = xForm.GetTranslation("Export an IFC .ifc file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' IGES
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportIGES32
        tbtn.Text = xForm.GetTranslation("IGES", "Ribbon")
        tbtn.Name = "OrbExportIGES"
        tbtn.AltKey = "G"
        tbtn.Description = xForm.GetTranslation("Export an IGES .igs file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        sep = New RibbonSeparator()
        btn.DropDownItems.Add(sep)

        ' ###############################
        ' ###############################
        ' Perform3D
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportPerform3DText32
        tbtn.Text = xForm.GetTranslation("Perform3D", "Ribbon")
        tbtn.Name = "OrbExportPerform3D"
        tbtn.AltKey = "P"
        tbtn.Description = xForm.GetTranslation("Export a Perform3D text file.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miExportPerform3DStructure32
        tbtn.Text = xForm.GetTranslation("Perform3D Structure", "Ribbon")
        tbtn.Name = "OrbExportPerform3DStructure"
        ' The digit 3 keeps this AltKey distinct from P, which the Perform3D text entry above
        ' already uses.
        tbtn.AltKey = "3"
        tbtn.Description = xForm.GetTranslation("Export a Perform3D Structure.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

    End Function

    ''' <summary>
    ''' Fills the print drop-down with three entries in order (graphics, tables, setup) and no
    ''' separators; the first two also carry ShortCutKey text.
    ''' </summary>
    Private Shared Function LoadRibbonOrbitDropDownPrintItems(ByRef mdiMe As MainForm, ByRef btn As RibbonOrbMenuItem) As Boolean

        ' ###############################
        ' ###############################
        ' graphics
        ' ###############################
        ' ###############################

        Dim tbtn As New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPrintGraphics32
        tbtn.Text = xForm.GetTranslation("Print Graphics", "Ribbon")
        tbtn.Name = "OrbPrintGraphics"
        tbtn.AltKey = "G"
        ' ShortCutKey is set as plain text such as "Ctrl+P"; nothing in this file binds a key, so
        ' this text is all this code sets for it.
        tbtn.ShortCutKey = "Ctrl+P"
        tbtn.Description = xForm.GetTranslation("Print a graphics image of the current display window.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' tables
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPrintTables32
        tbtn.Text = xForm.GetTranslation("Print Tables", "Ribbon")
        tbtn.Name = "OrbPrintTables"
        tbtn.AltKey = "T"
        tbtn.ShortCutKey = "Ctrl+Shift+T"
        tbtn.Description = xForm.GetTranslation("Print tables in RTF, TXT or HTML format.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' setup
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPrintSetup32
        tbtn.Text = xForm.GetTranslation("Print Setup", "Ribbon")
        tbtn.Name = "OrbPrintSetup"
        tbtn.AltKey = "S"
        tbtn.Description = xForm.GetTranslation("Setup the printer for graphics printing.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

    End Function

    ''' <summary>
    ''' Adds three report entries in order (create, setup, advanced writer) with no separators; only
    ''' the first gets ShortCutKey text (Ctrl+Shift+R).
    ''' </summary>
    Private Shared Function LoadRibbonOrbitDropDownReportItems(ByRef mdiMe As MainForm, ByRef btn As RibbonOrbMenuItem) As Boolean

        ' ###############################
        ' ###############################
        ' create
        ' ###############################
        ' ###############################

        Dim tbtn As New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miCreateReport32
        tbtn.Text = xForm.GetTranslation("Create Report", "Ribbon")
        tbtn.Name = "OrbReportCreate"
        tbtn.AltKey = "C"
        tbtn.ShortCutKey = "Ctrl+Shift+R"
        tbtn.Description = xForm.GetTranslation("Create a report using the current report settings.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' setup
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miReportSetup32
        tbtn.Text = xForm.GetTranslation("Report Setup", "Ribbon")
        tbtn.Name = "OrbReportSetup"
        tbtn.AltKey = "S"
        tbtn.Description = xForm.GetTranslation("Modify/show the current report settings.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' advanced report writer
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miAdvancedReportWriter32
        tbtn.Text = xForm.GetTranslation("Advanced Report Writer", "Ribbon")
        tbtn.Name = "OrbReportAdvanced"
        tbtn.AltKey = "A"
        tbtn.Description = xForm.GetTranslation("Open the advanced report writer form to create user-defined reports.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

    End Function

    ''' <summary>
    ''' Adds seven capture entries: four bitmap variants, a metafile and two animation videos.
    ''' Several AltKeys here are two letters sharing a first letter: B for the bitmaps (BS, BM, BW,
    ''' BO) and V for the videos (VM, VC), while the metafile uses M alone.
    ''' </summary>
    Private Shared Function LoadRibbonOrbitDropDownPictureItems(ByRef mdiMe As MainForm, ByRef btn As RibbonOrbMenuItem) As Boolean

        ' ###############################
        ' ###############################
        ' bitmap - entire screen
        ' ###############################
        ' ###############################

        Dim tbtn As New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPicturesBitmapEntireScreen32
        tbtn.Text = xForm.GetTranslation("Bitmap - Entire Screen", "Ribbon")
        tbtn.Name = "OrbPictureBitmapEntireScreen"
        ' The entire-screen bitmap is the one capture entry here without ShortCutKey text; the
        ' next three bitmap entries and the metafile take Ctrl+Shift+6 through Ctrl+Shift+9 in
        ' that order.
        tbtn.AltKey = "BS"
        tbtn.Description = xForm.GetTranslation("Capture a bitmap image of the entire screen.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' bitmap - main window
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPicturesBitmapMainWindow32
        tbtn.Text = xForm.GetTranslation("Bitmap - Main Window", "Ribbon")
        tbtn.Name = "OrbPictureBitmapMainWindow"
        tbtn.AltKey = "BM"
        tbtn.ShortCutKey = "Ctrl+Shift+6"
        tbtn.Description = xForm.GetTranslation("Capture a bitmap image of the main program window.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' bitmap - current window with titlebar
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPicturesBitmapCurrentWindowWithTitlebar32
        tbtn.Text = xForm.GetTranslation("Bitmap - Current Window with Titlebar", "Ribbon")
        tbtn.Name = "OrbPictureBitmapCurrentWindowWithTitlebar"
        tbtn.AltKey = "BW"
        tbtn.ShortCutKey = "Ctrl+Shift+7"
        tbtn.Description = xForm.GetTranslation("Capture a bitmap image of the current display window including its titlebar.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' bitmap - current window without titlebar
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPicturesBitmapCurrentWindowWithoutTitlebar32
        tbtn.Text = xForm.GetTranslation("Bitmap - Current Window without Titlebar", "Ribbon")
        tbtn.Name = "OrbPictureBitmapCurrentWindowWithoutTitlebar"
        tbtn.AltKey = "BO"
        tbtn.ShortCutKey = "Ctrl+Shift+8"
        tbtn.Description = xForm.GetTranslation("Capture a bitmap image of the current display window without its titlebar.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' metafile
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPicturesMetafile32
        tbtn.Text = xForm.GetTranslation("Metafile", "Ribbon")
        tbtn.Name = "OrbPictureMetafile"
        tbtn.AltKey = "M"
        tbtn.ShortCutKey = "Ctrl+Shift+9"
        tbtn.Description = xForm.GetTranslation("Capture an enhanced metafile image of the current display window.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' multi-step video
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        ' The two video entries get AltKeys but no ShortCutKey text, unlike the capture entries
        ' above.
        tbtn.Image = My.Resources.miPicturesVideoMultistep32
        tbtn.Text = xForm.GetTranslation("Create Multi-step Animation Video", "Ribbon")
        ' Name strings stay exactly as written here, since they are the untranslated identifiers
        ' of the entries.
        tbtn.Name = "OrbPictureVideoMultstep"
        tbtn.AltKey = "VM"
        tbtn.Description = xForm.GetTranslation("Create a multi-step animation video from the current analysis results.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' cyclic video
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miPicturesVideoCyclic32
        tbtn.Text = xForm.GetTranslation("Create Cyclic Animation Video", "Ribbon")
        tbtn.Name = "OrbPictureVideoCyclic"
        tbtn.AltKey = "VC"
        tbtn.Description = xForm.GetTranslation("Create a cyclic animation video from the current analysis results.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

    End Function

    ''' <summary>
    ''' Adds seven settings entries with no separators, from units through comments and log; only
    ''' Units has ShortCutKey text (Ctrl+U), and every AltKey is a single distinct letter (U, T, D,
    ''' C, O, I, L).
    ''' </summary>
    Private Shared Function LoadRibbonOrbitDropDownSettingItems(ByRef mdiMe As MainForm, ByRef btn As RibbonOrbMenuItem) As Boolean

        ' ###############################
        ' ###############################
        ' units
        ' ###############################
        ' ###############################

        Dim tbtn As New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miSettingsUnits32
        tbtn.Text = xForm.GetTranslation("Units", "Ribbon")
        tbtn.Name = "OrbSettingsUnits"
        tbtn.AltKey = "U"
        tbtn.ShortCutKey = "Ctrl+U"
        tbtn.Description = xForm.GetTranslation("Modify/show the program display units.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' tolerances
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miSettingsTolerances32
        tbtn.Text = xForm.GetTranslation("Tolerances", "Ribbon")
        tbtn.Name = "OrbSettingsTolerances"
        tbtn.AltKey = "T"
        tbtn.Description = xForm.GetTranslation("Modify/show program tolerances.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' database table utilities and settings
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miSettingsDatabaseTableUtilities32
        tbtn.Text = xForm.GetTranslation("Database Table Utilities and Settings", "Ribbon")
        ' The Name ends in DatabaseSettings while the caption also mentions table utilities; only
        ' the caption is translated, so the Name is what must stay fixed if the wording changes.
        tbtn.Name = "OrbSettingsDatabaseSettings"
        tbtn.AltKey = "D"
        tbtn.Description = xForm.GetTranslation("Modify/show database table utilities and settings.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' colors
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miSettingsColor32
        tbtn.Text = xForm.GetTranslation("Colors", "Ribbon")
        tbtn.Name = "OrbSettingsColorSettings"
        tbtn.AltKey = "C"
        tbtn.Description = xForm.GetTranslation("Modify/show display and output color settings.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' other settings
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miSettingsOtherSettings32
        tbtn.Text = xForm.GetTranslation("Other Settings", "Ribbon")
        tbtn.Name = "OrbSettingsOtherSettings"
        tbtn.AltKey = "O"
        tbtn.Description = xForm.GetTranslation("Modify/show other settings.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' project info
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miSettingsProjectInfo32
        tbtn.Text = xForm.GetTranslation("Project Information", "Ribbon")
        tbtn.Name = "OrbSettingsProjectInformation"
        tbtn.AltKey = "I"
        tbtn.Description = xForm.GetTranslation("Modify/show project information.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' comments/logging
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miSettingsCommentsAndLog32
        tbtn.Text = xForm.GetTranslation("Comments and Log", "Ribbon")
        tbtn.Name = "OrbSettingsCommentsAndLog"
        tbtn.AltKey = "L"
        tbtn.Description = xForm.GetTranslation("Modify/show user comments and log.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

    End Function

    ''' <summary>
    ''' Public, unlike the other builders, and the only one that empties btn.DropDownItems first. It
    ''' can therefore be called again on the same button to rebuild the English and Chinese entries
    ''' with captions from the current GetTranslation result instead of stacking duplicates.
    ''' </summary>
    Public Shared Function LoadRibbonOrbitDropDownLanguageItems(ByRef mdiMe As MainForm, ByRef btn As RibbonOrbMenuItem) As Boolean
        ' Without this Clear, a second call on the same button would leave four entries, two per
        ' language, and a third would leave six.
        btn.DropDownItems.Clear()

        ' ###############################
        ' ###############################
        ' English
        ' ###############################
        ' ###############################

        Dim tbtn As New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miLanguageEnglish32
        tbtn.Text = xForm.GetTranslation("English", "Ribbon")
        tbtn.Name = "OrbLanguageEnglish"
        tbtn.AltKey = "E"
        ' Ctrl+L is on the English entry only; the Chinese entry gets an AltKey but no ShortCutKey
        ' text.
        tbtn.ShortCutKey = "Ctrl+L"
        tbtn.Description = xForm.GetTranslation("Set the language to English.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' Chinese
        ' ###############################
        ' ###############################

        tbtn = New RibbonDescriptionMenuItem
        tbtn.Image = My.Resources.miLanguageChinese32
        tbtn.Text = xForm.GetTranslation("Chinese", "Ribbon")
        tbtn.Name = "OrbLanguageChinese"
        tbtn.AltKey = "C"
        tbtn.Description = xForm.GetTranslation("Set the language to Chinese.", "Ribbon")
        btn.DropDownItems.Add(tbtn)

    End Function

    ''' <summary>
    ''' Takes no button and writes straight into mdiMe.Ribbon1.OrbDropDown.OptionItems, the orb
    ''' drop-down's option area, so mdiMe's ribbon must already exist when this runs. Nothing is
    ''' cleared, so each call appends another Exit and Resources pair.
    ''' </summary>
    Private Shared Function LoadRibbonOrbitOptionItems(ByRef mdiMe As MainForm) As Boolean

        ' ###############################
        ' ###############################
        ' exit
        ' ###############################
        ' ###############################

        Dim tbtn As New RibbonButton
        ' These are plain RibbonButton objects: they get no image and use ToolTipTitle and ToolTip
        ' for their help text instead of a Description.
        tbtn.Text = xForm.GetTranslation("Exit", "Ribbon")
        tbtn.Name = "OrbOptionExit"
        tbtn.AltKey = "X"
        ' Alt+F4 is recorded here only as ShortCutKey text on this button.
        tbtn.ShortCutKey = "Alt+F4"
        ' The title reuses the same "Exit" translation as the caption, so the two stay identical
        ' in any language.
        tbtn.ToolTipTitle = xForm.GetTranslation("Exit", "Ribbon")
        tbtn.ToolTip = xForm.GetTranslation("Exit the program.", "Ribbon")
        mdiMe.Ribbon1.OrbDropDown.OptionItems.Add(tbtn)

        ' ###############################
        ' ###############################
        ' resources
        ' ###############################
        ' ###############################

        tbtn = New RibbonButton
        ' Exit is added first and Resources second, which is their order in OptionItems.
        tbtn.Text = xForm.GetTranslation("Resources", "Ribbon")
        tbtn.Name = "OrbOptionResources"
        ' AltKey U is distinct from X on the Exit button, so the two option buttons do not share a
        ' key.
        tbtn.AltKey = "U"
        tbtn.ToolTipTitle = xForm.GetTranslation("Resources", "Ribbon")
        tbtn.ToolTip = xForm.GetTranslation("Show program resources.", "Ribbon")
        mdiMe.Ribbon1.OrbDropDown.OptionItems.Add(tbtn)

    End Function

#End Region

End Class
