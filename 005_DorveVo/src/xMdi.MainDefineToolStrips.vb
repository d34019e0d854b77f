' Builds two image-only toolbars by filling a ToolStrip that the caller passes in: a main strip
' with file, undo, analysis, zoom, view and display commands, and a define strip with model
' property and load definitions. Each button gets a Name that identifies it, a tooltip translated
' by xForm.GetTranslation from the "SAPMenus" section, and an image from the project resources.
' Disabled separators split the buttons into groups. After all items are added, a last pass sets
' each item's ImageTransparentColor so that the image background is not painted. Both functions
' are Shared, so they need no xMdi instance, and each returns False on every path.
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class xMdi

    ''' <summary>
    ''' Rebuilds the main toolbar from scratch, and the order of the Add calls below is the
    ''' left-to-right display order of the buttons. The strip is changed in place, and the reference
    ''' is never reassigned.
    ''' </summary>
    Public Shared Function LoadToolStripMain(ByRef tsMain As ToolStrip) As Boolean

        ' One variable serves every button, because each Add call returns the new item and the
        ' variable only points at the item being set up.
        Dim tbBtn As ToolStripItem
        Dim tsSeparator As ToolStripSeparator

        ' Nothing assigns this again, so the function returns False.
        Dim Started As Boolean = False

        ' Clearing first makes the call repeatable: a strip that already holds items from an
        ' earlier call ends up with only the items added below, not a doubled set.
        tsMain.Items.Clear()

        ' Adding with empty text creates the strip's default item type with no caption, so only
        ' the image and tooltip show the command. Name is the key that the collection's string
        ' indexer and Find use to locate the item.
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miNewModel"
            ' The English text and the SAPMenus section are passed as the lookup, and the returned
            ' string becomes the tooltip.
            .ToolTipText = xForm.GetTranslation("New Model...", "SAPMenus")
            .Image = My.Resources.miNewModel
        End With

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miOpen"
            .ToolTipText = xForm.GetTranslation("Open...", "SAPMenus")
            .Image = My.Resources.miOpen
        End With
        ' Separators are created disabled because they carry no command and only mark a group
        ' boundary.
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miSave"
            .ToolTipText = xForm.GetTranslation("Save", "SAPMenus")
            .Image = My.Resources.miSave
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miPrintGraphics"
            .ToolTipText = xForm.GetTranslation("Print Graphics", "SAPMenus")
            .Image = My.Resources.msPrintGraphics
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miUndo"
            .ToolTipText = xForm.GetTranslation("Undo", "SAPMenus")
            .Image = My.Resources.tsUndo
        End With

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miRedo"
            .ToolTipText = xForm.GetTranslation("Redo", "SAPMenus")
            .Image = My.Resources.tsRedo
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miRefreshWindow"
            .ToolTipText = xForm.GetTranslation("Refresh Window", "SAPMenus")
            .Image = My.Resources.msRefreshWindow
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        ' Each lock command gets its own button, and both are added visible.
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miLockModel"
            .ToolTipText = xForm.GetTranslation("Unlock Model", "SAPMenus")
            .Image = My.Resources.msLockModel
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miUnLockModel"
            .ToolTipText = xForm.GetTranslation("Lock Model", "SAPMenus")
            .Image = My.Resources.msUnLockModel
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miRunAnalysis"
            .ToolTipText = xForm.GetTranslation("Run Analysis", "SAPMenus")
            .Image = My.Resources.msRunAnalysis
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miAutoRunAnalysis"
            .ToolTipText = xForm.GetTranslation("Model Alive", "SAPMenus")
            .Image = My.Resources.msAutoRunAnalysis
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miRubberBandZoom"
            .ToolTipText = xForm.GetTranslation("Rubber Band Zoom", "SAPMenus")
            .Image = My.Resources.msRubberBandZoom
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miRestoreFullView"
            .ToolTipText = xForm.GetTranslation("Restore Full View", "SAPMenus")
            .Image = My.Resources.msRestoreFullView
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miPreviousZoom"
            .ToolTipText = xForm.GetTranslation("Restore Previous Zoom", "SAPMenus")
            .Image = My.Resources.msPreviousZoom
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miZoomInOneStep"
            .ToolTipText = xForm.GetTranslation("Zoom In One Step", "SAPMenus")
            .Image = My.Resources.msZoomInOneStep
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miZoomOutOneStep"
            .ToolTipText = xForm.GetTranslation("Zoom Out One Step", "SAPMenus")
            .Image = My.Resources.msZoomOutOneStep
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miPan"
            .ToolTipText = xForm.GetTranslation("Pan", "SAPMenus")
            .Image = My.Resources.tsPan
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        ' The view buttons use the ti prefix in their Name instead of mi, so any lookup by Name
        ' must use the exact string given here.
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiSetDefault3DView"
            .ToolTipText = xForm.GetTranslation("Set Default 3D View", "SAPMenus")
            .Image = My.Resources.tsSetDefault3DView
        End With

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiSetXY_View"
            .ToolTipText = xForm.GetTranslation("Set XY View", "SAPMenus")
            .Image = My.Resources.tsSetXY_View
        End With

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiSetXZ_View"
            .ToolTipText = xForm.GetTranslation("Set XZ View", "SAPMenus")
            .Image = My.Resources.tsSetXZ_View
        End With

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiSetYZ_View"
            .ToolTipText = xForm.GetTranslation("Set YZ View", "SAPMenus")
            .Image = My.Resources.tsSetYZ_View
        End With
        ' The RT, RZ and TZ view buttons are added but hidden, so they take no space on the strip
        ' until something sets Visible to True. They still count in Items and still go through the
        ' transparency pass below.
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiSetRT_View"
            .ToolTipText = xForm.GetTranslation("Set RT View", "SAPMenus")
            .Image = My.Resources.tsSetRT_View
            .Visible = False
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiSetRZ_View"
            .ToolTipText = xForm.GetTranslation("Set RZ View", "SAPMenus")
            .Image = My.Resources.tsSetRZ_View
            .Visible = False
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiSetTZ_View"
            .ToolTipText = xForm.GetTranslation("Set TZ View", "SAPMenus")
            .Image = My.Resources.tsSetTZ_View
            .Visible = False
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miShowNamedView"
            .ToolTipText = xForm.GetTranslation("Show Named View...", "SAPMenus")
            .Image = My.Resources.tsSetNamedView
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiRotate3DView"
            .ToolTipText = xForm.GetTranslation("Rotate 3D View", "SAPMenus")
            .Image = My.Resources.tsRotate3DView
        End With
        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiPerspective"
            .ToolTipText = xForm.GetTranslation("Perspective Toggle", "SAPMenus")
            .Image = My.Resources.tsPerspective
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiUp"
            .ToolTipText = xForm.GetTranslation("Move Up in List", "SAPMenus")
            .Image = My.Resources.tsUp
        End With

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiDown"
            .ToolTipText = xForm.GetTranslation("Move Down in List", "SAPMenus")
            .Image = My.Resources.tsDown
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "tiObjectShrinkToggle"
            .ToolTipText = xForm.GetTranslation("Object Shrink Toggle", "SAPMenus")
            .Image = My.Resources.tsObjectShrinkToggle
        End With

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miSetElements"
            .ToolTipText = xForm.GetTranslation("Set Display Options...", "SAPMenus")
            .Image = My.Resources.tsSetElements
        End With
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsMain.Items.Add(tsSeparator)

        tbBtn = tsMain.Items.Add("")
        With tbBtn
            .Name = "miAssigntoGroup"
            .ToolTipText = xForm.GetTranslation("Assign to Group...", "SAPMenus")
            .Image = My.Resources.msAssigntoGroup
        End With

        ' Runs only after every item exists. The upper bound is read once at loop start, which
        ' holds because nothing is added or removed inside the loop.
        For i As Integer = 0 To tsMain.Items.Count - 1
            Try
                ' Separators have no image, so they are skipped here.
                If tsMain.Items(i).Image IsNot Nothing Then
                    ' The top-left pixel is taken as the background colour, so each image needs
                    ' its background in that corner. For example, if pixel (0,0) is magenta, every
                    ' magenta pixel of that image is drawn transparent. DirectCast throws if the
                    ' image is not a Bitmap, and the empty Catch then leaves that item's
                    ' transparent colour unchanged and moves on to the next one.
                    tsMain.Items(i).ImageTransparentColor = DirectCast(tsMain.Items(i).Image, Bitmap).GetPixel(0, 0)
                End If
            Catch ex As Exception

            End Try
        Next
        ' Started is still False here.
        Return Started

    End Function

    ''' <summary>
    ''' Appends the define toolbar buttons. Unlike LoadToolStripMain, it does not clear the
    ''' collection first, so a second call on the same strip adds another copy of every item with
    ''' the same Names.
    ''' </summary>
    Public Shared Function LoadToolStripDefine(ByRef tsDefine As ToolStrip) As Boolean

        Dim tbBtn As ToolStripItem
        Dim tsSeparator As ToolStripSeparator

        Dim Started As Boolean = False

        ' Uses the same pattern as the main strip: empty text, a Name key, a translated tooltip
        ' and a resource image.
        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miMaterials"
            .ToolTipText = xForm.GetTranslation("Define Materials...", "SAPMenus")
            .Image = My.Resources.tsMaterials
        End With
        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miFrameSections"
            .ToolTipText = xForm.GetTranslation("Define Frame Sections...", "SAPMenus")
            .Image = My.Resources.tsFrameSections
        End With

        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miAreaSections"
            .ToolTipText = xForm.GetTranslation("Define Area Sections...", "SAPMenus")
            .Image = My.Resources.tsAreaSections
        End With
        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miLinkProperties"
            .ToolTipText = xForm.GetTranslation("Define Link/Support Properties...", "SAPMenus")
            .Image = My.Resources.tsLinkProperties
        End With
        ' A disabled separator splits the section definitions from the mass source and constraint
        ' buttons.
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsDefine.Items.Add(tsSeparator)

        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miMassSource"
            .ToolTipText = xForm.GetTranslation("Define Mass Source...", "SAPMenus")
            .Image = My.Resources.tsMassSource
        End With
        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miJointConstraints"
            .ToolTipText = xForm.GetTranslation("Define Joint Constraints...", "SAPMenus")
            .Image = My.Resources.tsJointConstraints
        End With
        ' A disabled separator starts the load group: patterns, functions, cases and combinations.
        tsSeparator = New ToolStripSeparator
        tsSeparator.Enabled = False
        tsDefine.Items.Add(tsSeparator)

        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miLoadPattern"
            .ToolTipText = xForm.GetTranslation("Define Load Patterns...", "SAPMenus")
            ' The image resource names do not match the command names here; for example, the load
            ' pattern button shows tsLoadCases. The Name, not the image, identifies the command.
            .Image = My.Resources.tsLoadCases
        End With
        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miResponseSpectrumFunctions"
            .ToolTipText = xForm.GetTranslation("Define Response Spectrum Functions...", "SAPMenus")
            .Image = My.Resources.tsResponseSpectrumFunctions
        End With
        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miTimeHistoryFunctions"
            .ToolTipText = xForm.GetTranslation("Define Time History Functions...", "SAPMenus")
            .Image = My.Resources.tsTimeHistoryFunctions
        End With

        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miLoadCase"
            .ToolTipText = xForm.GetTranslation("Define Load Cases...", "SAPMenus")
            .Image = My.Resources.tsAnalysisCases
        End With

        tbBtn = tsDefine.Items.Add("")
        With tbBtn
            .Name = "miLoadCombination"
            .ToolTipText = xForm.GetTranslation("Define Load Combinations...", "SAPMenus")
            .Image = My.Resources.tsCombinations
        End With

        ' Applies one fixed colour to every item instead of sampling each image. This includes the
        ' separators and any items that were already on the strip before the call.
        For i As Integer = 0 To tsDefine.Items.Count - 1
            Try
                ' FromArgb(0, 255, 255, 255) is white with zero alpha. The empty Catch swallows
                ' any exception, so one failing item does not stop the loop.
                tsDefine.Items(i).ImageTransparentColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
            Catch ex As Exception

            End Try
        Next
        ' Always False, because Started is never assigned after its declaration.
        Return Started

    End Function


End Class
