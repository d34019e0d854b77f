' Builds, translates and clears the main window's menus and tool strips. LoadMenuItems runs the
' per-menu loaders, then copies each item's loaded text into its Tag. It then calls
' SetMenuCaptions, which uses those Tags as keys for GetTranslation against "SAPMenus", so the
' Tags must be set before any translation pass. UnloadMenuAndToolStrips empties the menu
' drop-downs and strips each tool strip down to its "ddb" item, leaving the top-level menus ready
' to be filled again. The Shared fields keep mouse-tool, blink, line and progress-display state at
' class level rather than per instance.
Option Explicit On


Imports ZENLELIXForm.xForm

Partial Public Class xMdi

    Private Shared m_RibbonColor As String

    Public Shared Property RibbonColor() As String
        Get
            Return m_RibbonColor
        End Get
        Set(ByVal value As String)
            m_RibbonColor = value
        End Set
    End Property


    ''' <summary>
    ''' Both the current and the previous mouse tool start as Pointer.
    ''' </summary>
    Private Shared m_CurrentMouseTool As MouseToolTypes = MouseToolTypes.Pointer
    Private Shared m_PreviousMOuseTool As MouseToolTypes = MouseToolTypes.Pointer
    Public Shared m_NumberPreviousFiles As Integer = 0
    Public Shared Blinker() As BLINKERARRAY
    Private Shared BlinkArrayXX() As Double
    Private Shared BlinkArrayYY() As Double

    Private Shared LS(,) As LSArray
    Private Shared Line3d(,) As LSArray
    Private Shared Line1(,) As LSArray
    Private Shared DotX() As Double
    Private Shared DotY() As Double
    ''' <summary>
    ''' These progress-display values are Shared and Public, so one set of values is seen from
    ''' anywhere in the application.
    ''' </summary>
    Public Shared DisplayPercent As Boolean
    Public Shared TotalToBeDone As Integer
    Public Shared PercentDisplayedFirstTime As Boolean
    Public Shared PercentCaptionToDisplay As String
    Public Shared TotalDone As Integer
    Public Shared PercentStartTime As Double
    Public Shared m_PreviousFile() As String

    'Update Main Menu Captions
    Public Shared Function SetMenuCaptions(ByRef msMain As MenuStrip) As Boolean
        Dim tsm As ToolStripMenuItem
        Dim tsi As ToolStripItem
        Dim sub1 As ToolStripMenuItem
        Dim sub1i As ToolStripItem
        Dim sub2 As ToolStripMenuItem
        Dim sub2i As ToolStripItem

        For Each tsm In msMain.Items
            tsm.Text = GetTranslation(tsm.Tag, "SAPMenus")
            For Each tsi In tsm.DropDown.Items
                'Set captions to translated value
                tsi.Text = GetTranslation(tsi.Tag, "SAPMenus")
                ' Separators have no drop-down of their own, so only menu items are descended
                ' into.
                If TypeOf tsi Is ToolStripSeparator Then
                Else
                    sub1 = CType(tsi, ToolStripMenuItem)
                    For Each sub1i In sub1.DropDown.Items
                        'Set captions to translated value
                        sub1i.Text = GetTranslation(sub1i.Tag, "SAPMenus")
                        If TypeOf sub1i Is ToolStripSeparator Then
                        Else
                            sub2 = CType(sub1i, ToolStripMenuItem)
                            For Each sub2i In sub2.DropDown.Items
                                'Set captions to translated value
                                If TypeOf sub2i Is ToolStripSeparator Then
                                Else
                                    sub2i.Text = GetTranslation(sub2i.Tag, "SAPMenus")
                                End If
                            Next sub2i
                        End If
                    Next sub1i
                End If
            Next tsi
        Next tsm

        Return True

    End Function

    Public Shared Function UnloadMenuAndToolStrips(ByVal MdiMe As MainForm) As Boolean

        'Clear all current menus
        With MdiMe
            ' Only the drop-down contents are cleared; the top-level menu items stay on the strip
            ' for the loaders to fill.
            .mnuFile.DropDownItems.Clear()
            .mnuEdit.DropDownItems.Clear()
            .mnuView.DropDownItems.Clear()
            .mnuBridge.DropDownItems.Clear()
            .mnuDefine.DropDownItems.Clear()
            .mnuDraw.DropDownItems.Clear()
            .mnuSelect.DropDownItems.Clear()
            .mnuAssign.DropDownItems.Clear()
            .mnuAnalyze.DropDownItems.Clear()
            .mnuDisplay.DropDownItems.Clear()
            .mnuDesign.DropDownItems.Clear()
            .mnuOptions.DropDownItems.Clear()
            .mnuTools.DropDownItems.Clear()
            .mnuHelp.DropDownItems.Clear()
            'Clean up Top, Left, Bottom, Right and Floating tool Bars


            With MdiMe : ClearOneToolStrip(.tsAssignArea) : End With
            ' Each call removes every item on that strip except the one named "ddb".
            With MdiMe : ClearOneToolStrip(.tsAssignArea) : End With
            With MdiMe : ClearOneToolStrip(.tsAssignLine) : End With
            With MdiMe : ClearOneToolStrip(.tsAssignPoint) : End With
            With MdiMe : ClearOneToolStrip(.tsDefine) : End With
            With MdiMe : ClearOneToolStrip(.tsDesign) : End With
            With MdiMe : ClearOneToolStrip(.tsDisplay) : End With
            With MdiMe : ClearOneToolStrip(.tsDraw) : End With
            With MdiMe : ClearOneToolStrip(.tsEdit) : End With
            With MdiMe : ClearOneToolStrip(.tsMain) : End With
            With MdiMe : ClearOneToolStrip(.tsSelect) : End With
            With MdiMe : ClearOneToolStrip(.tsSnap) : End With
            With MdiMe : ClearOneToolStrip(.tsView) : End With
        End With
    End Function

    'Remove all items except the ddb item
    Private Shared Function ClearOneToolStrip(ByRef ts As ToolStrip) As Boolean
        ' Items are first copied into this array and removed afterwards, because removing them
        ' inside the For Each would change the collection being enumerated. Slot 0 is never used,
        ' since Current is incremented before each store. For example, a strip of 4 items
        ' including "ddb" fills slots 1 to 3, and those three are then removed.
        Dim tsi(ts.Items.Count - 1) As ToolStripItem
        Dim i As Integer
        Dim Current As Integer = 0
        Dim FoundButStillClearing As Integer

        For Each ti As ToolStripItem In ts.Items
            If ti.Name = "ddb" Then FoundButStillClearing = 100 : Continue For
            Current += 1 : tsi(Current) = ti
        Next
        For i = 1 To Current
            ts.Items.Remove(tsi(i))
        Next
    End Function

    'Load menu Items
    Public Shared Function LoadMenuItems(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip, Optional ByVal DoNotChangeLanguageTag As Boolean = False) As Boolean
        Dim tsm As ToolStripMenuItem
        Dim tsi As ToolStripItem
        Dim sub1 As ToolStripMenuItem
        Dim sub1i As ToolStripItem
        Dim sub2 As ToolStripMenuItem
        Dim sub2i As ToolStripItem
        Dim TempBool As Boolean = False

        ' Saves the caller's UseExternalResourceFile setting so it can be restored once the
        ' loaders have run.
        TempBool = UseExternalResourceFile

        ' Unless DoNotChangeLanguageTag is set, the loaders run with UseExternalResourceFile
        ' turned off.
        If Not DoNotChangeLanguageTag Then UseExternalResourceFile = False
        LoadMenuItemFile(MdiMe, msMain)
        LoadMenuItemEdit(MdiMe, msMain)
        LoadMenuItemView(MdiMe, msMain)
        LoadMenuItemBridge(MdiMe, msMain)

        LoadMenuItemDefine(MdiMe, msMain)
        LoadMenuItemDraw(MdiMe, msMain)
        LoadMenuItemSelect(MdiMe, msMain)
        LoadMenuItemAssign(MdiMe, msMain)
        LoadMenuItemAnalyze(MdiMe, msMain)
        LoadMenuItemDisplay(MdiMe, msMain)
        LoadMenuItemDesign(MdiMe, msMain)
        LoadMenuItemTools(MdiMe, msMain)
        LoadMenuItemOptions(MdiMe, msMain)
        LoadMenuItemHelp(MdiMe, msMain)


        UseExternalResourceFile = TempBool

        'set image transparent color
        Dim TransparentColor As Color = Drawing.Color.FromArgb(0, 255, 255, 255)
        For Each tsm In msMain.Items
            ' The Tag keeps the text exactly as the loaders built it, while Text is later
            ' overwritten by SetMenuCaptions. Later translations therefore always start from this
            ' key, not from text that has already been translated.
            tsm.Tag = tsm.Text  'Set name with English language's text
            For Each tsi In tsm.DropDown.Items
                tsi.Tag = tsi.Text

                ' The transparent colour is set only on items that carry an image.
                If Not tsi.Image Is Nothing Then tsi.ImageTransparentColor = TransparentColor
                If TypeOf tsi Is ToolStripSeparator Then
                Else
                    sub1 = CType(tsi, ToolStripMenuItem)
                    If Not sub1.Image Is Nothing Then sub1.ImageTransparentColor = TransparentColor
                    For Each sub1i In sub1.DropDown.Items
                        sub1i.Tag = sub1i.Text
                        If Not sub1i.Image Is Nothing Then sub1i.ImageTransparentColor = TransparentColor
                        If TypeOf sub1i Is ToolStripSeparator Then
                        Else
                            sub2 = CType(sub1i, ToolStripMenuItem)
                            If Not sub2.Image Is Nothing Then sub2.ImageTransparentColor = TransparentColor
                            For Each sub2i In sub2.DropDown.Items
                                sub2i.Tag = sub2i.Text
                                If Not sub2i.Image Is Nothing Then sub2i.ImageTransparentColor = TransparentColor
                            Next sub2i
                        End If
                    Next sub1i
                End If
            Next tsi
        Next tsm
        ' Translates every caption from the Tags set above; this call must stay after the tagging
        ' loop.
        SetMenuCaptions(msMain)
        Return True
    End Function

End Class
