' Rebuilds the main form's ribbon Quick Access toolbar from a fixed list of twenty commands, each
' gated by its own ShowQuickAccessDropDown flag, and marks each matching entry of the toolbar's
' drop-down menu as checked or unchecked. The toolbar is emptied and refilled in a fixed order
' inside one suspended-update batch. The order of the blocks therefore sets both the button order
' and the numeric Alt keys the buttons receive. The Model Lock icon comes from the caller's lock
' state, so the method must run again whenever that state or any flag changes. Three helpers lay
' out two, three or four small icons on one 34x34 bitmap, and a small class holds shared program
' version strings.
Imports ZENLELIXRibbon
Imports ZENLELIXForm

Partial Public Class xMDIBridge

#Region "SetQuickAccessToolbarButtonsVisibility"

    ''' <summary>
    ''' Every call discards all existing toolbar buttons and creates new ones, so calling it twice
    ''' in a row yields the same toolbar rather than duplicates. The drop-down entries are never
    ''' recreated; only their image and tooltip change. Each entry looked up by name below must
    ''' therefore already exist in the drop-down before this runs.
    ''' </summary>
    Public Shared Sub SetQuickAccessToolbarButtonsVisibility(ByRef mdiMe As MainForm, ByVal ModelIsUnlocked As Boolean)
        ' Both tooltip strings are translated once and shared by every drop-down entry below.
        ' Checked entries get the remove text and unchecked entries get the add text.
        Dim strRemove As String = xForm.GetTranslation("Remove from Quick Access toolbar.", "Ribbon")
        Dim strAdd As String = xForm.GetTranslation("Add to Quick Access toolbar.", "Ribbon")
        ' This single image object is assigned to every checked entry; the entries do not get
        ' separate copies.
        Dim CheckBox16 As Image = My.Resources.miCheckBox16
        Dim miDropDown As RibbonButton
        Dim miQT As RibbonButton
        ' A new 16x16 bitmap with nothing drawn on it. Giving it to unchecked entries removes the
        ' check mark while keeping a 16x16 image slot, so unchecked labels stay aligned with
        ' checked ones.
        Dim bmp As New Bitmap(16, 16)
        ' Counts only the buttons actually added, so Alt keys stay consecutive whichever commands
        ' are hidden. Because it is incremented before each use, the first added button gets key
        ' 1.
        Dim iAltKey As Integer = 0

        ' Batches every toolbar and drop-down change below, plus the translation pass at the end,
        ' until ResumeUpdating closes the batch.
        mdiMe.Ribbon1.SuspendUpdating()

        ' The drop-down button itself is kept and reused; only the toolbar's Items collection is
        ' emptied on the next line.
        miDropDown = mdiMe.Ribbon1.QuickAccessToolbar.DropDownButton
        ' Clearing first is what makes the rebuild repeatable. Without it, each call would append
        ' another copy of every shown button.
        mdiMe.Ribbon1.QuickAccessToolbar.Items.Clear()

        '===Save===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownSave")
        ' Save is the first block, so when shown it always gets Alt key 1. For example, with Save
        ' shown, Print Graphics hidden and Undo shown, Save gets 1 and Undo gets 2.
        If ShowQuickAccessDropDownSave = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            ' Each shown command gets a freshly created button. Its text and tooltip title are the
            ' same translated label, and the tooltip body is a longer translated description.
            Dim miSave As New RibbonButton
            miSave.Text = xForm.GetTranslation("Save", "Ribbon")
            miSave.Name = "OrbQuickSave"
            miSave.AltKey = QuickAccessAltKey(iAltKey)
            miSave.SmallImage = My.Resources.miSave16
            miSave.ToolTipTitle = xForm.GetTranslation("Save", "Ribbon")
            miSave.ToolTip = xForm.GetTranslation("Save model.", "Ribbon")
            ' Items are appended, so the toolbar order matches the order of these blocks, not the
            ' order in which the flags were switched on.
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miSave)
        Else
            ' Hidden command: the entry shows the blank bitmap and offers to add it. No toolbar
            ' button is created and the Alt key counter does not move.
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===PrintGraphics===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownPrintGraphics")
        ' Print Graphics gets key 1 if Save is hidden and key 2 if Save is shown.
        If ShowQuickAccessDropDownPrintGraphics = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miPrintGraphics As New RibbonButton
            miPrintGraphics.Text = xForm.GetTranslation("Print Graphics", "Ribbon")
            miPrintGraphics.Name = "OrbQuickPrintGraphics"
            miPrintGraphics.AltKey = QuickAccessAltKey(iAltKey)
            miPrintGraphics.SmallImage = My.Resources.miPrintGraphics16
            miPrintGraphics.ToolTipTitle = xForm.GetTranslation("Print Graphics", "Ribbon")
            miPrintGraphics.ToolTip = xForm.GetTranslation("Print a graphics image of the current display window.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miPrintGraphics)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===Undo===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownUndo")
        If ShowQuickAccessDropDownUndo = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miUndo As New RibbonButton
            miUndo.Text = xForm.GetTranslation("Undo", "Ribbon")
            miUndo.Name = "OrbQuickUndo"
            miUndo.AltKey = QuickAccessAltKey(iAltKey)
            miUndo.SmallImage = My.Resources.miUndo16
            miUndo.ToolTipTitle = xForm.GetTranslation("Undo", "Ribbon")
            miUndo.ToolTip = xForm.GetTranslation("Undo last change.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miUndo)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===Redo===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownRedo")
        ' Undo and Redo have separate flags, so either can appear on the toolbar without the
        ' other.
        If ShowQuickAccessDropDownRedo = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miRedo As New RibbonButton
            miRedo.Text = xForm.GetTranslation("Redo", "Ribbon")
            miRedo.Name = "OrbQuickRedo"
            miRedo.AltKey = QuickAccessAltKey(iAltKey)
            miRedo.SmallImage = My.Resources.miRedo16
            miRedo.ToolTipTitle = xForm.GetTranslation("Redo", "Ribbon")
            miRedo.ToolTip = xForm.GetTranslation("Redo last undo.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miRedo)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===ModelLock===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownModelLock")
        ' The lock icon reflects the ModelIsUnlocked argument only at the moment of this call.
        ' Nothing in this method updates it afterwards, so a change in lock state needs another
        ' call.
        If ShowQuickAccessDropDownModelLock = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miModelLock As New RibbonButton
            miModelLock.Text = xForm.GetTranslation("Model Lock", "Ribbon")
            miModelLock.Name = "OrbQuickModelLock"
            miModelLock.AltKey = QuickAccessAltKey(iAltKey)
            ' True picks the unlocked icon and False the locked one; the text and tooltips are the
            ' same in both cases.
            If (ModelIsUnlocked = True) Then
                miModelLock.SmallImage = My.Resources.miModelUnlocked16
            Else
                miModelLock.SmallImage = My.Resources.miModelLocked16
            End If
            miModelLock.ToolTipTitle = xForm.GetTranslation("Model Lock", "Ribbon")
            miModelLock.ToolTip = xForm.GetTranslation("Toggle to lock and unlock the model.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miModelLock)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===RubberbandZoom===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownRubberbandZoom")
        ' Worked example: if only Save and Model Lock are shown before this block, the counter
        ' stands at 2, so this button gets key 3.
        If ShowQuickAccessDropDownRubberbandZoom = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miRubberbandZoom As New RibbonButton
            miRubberbandZoom.Text = xForm.GetTranslation("Rubberband Zoom", "Ribbon")
            miRubberbandZoom.Name = "OrbQuickRubberbandZoom"
            miRubberbandZoom.AltKey = QuickAccessAltKey(iAltKey)
            miRubberbandZoom.SmallImage = My.Resources.miRubberbandZoom16
            miRubberbandZoom.ToolTipTitle = xForm.GetTranslation("Rubberband Zoom", "Ribbon")
            miRubberbandZoom.ToolTip = xForm.GetTranslation("Window around an area to zoom in on it.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miRubberbandZoom)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===RestoreFullView===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownRestoreFullView")
        If ShowQuickAccessDropDownRestoreFullView = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miRestoreFullView As New RibbonButton
            miRestoreFullView.Text = xForm.GetTranslation("Restore Full View", "Ribbon")
            miRestoreFullView.Name = "OrbQuickRestoreFullView"
            miRestoreFullView.AltKey = QuickAccessAltKey(iAltKey)
            miRestoreFullView.SmallImage = My.Resources.miRestoreFullView16
            miRestoreFullView.ToolTipTitle = xForm.GetTranslation("Restore Full View", "Ribbon")
            miRestoreFullView.ToolTip = xForm.GetTranslation("Clear all zooms and pans restoring the full view.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miRestoreFullView)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===SetDefault3DView===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownSetDefault3DView")
        If ShowQuickAccessDropDownSetDefault3DView = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miSetDefault3DView As New RibbonButton
            miSetDefault3DView.Text = xForm.GetTranslation("Set Default 3D View", "Ribbon")
            miSetDefault3DView.Name = "OrbQuickSetDefault3DView"
            miSetDefault3DView.AltKey = QuickAccessAltKey(iAltKey)
            miSetDefault3DView.SmallImage = My.Resources.miSetDefault3DView16
            miSetDefault3DView.ToolTipTitle = xForm.GetTranslation("Set Default 3D View", "Ribbon")
            miSetDefault3DView.ToolTip = xForm.GetTranslation("Switch to a 3D view with the default view direction.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miSetDefault3DView)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===Rotate3DView===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownRotate3DView")
        ' Ninth block. With every earlier flag on, this button gets Alt key 9, the last single
        ' digit.
        If ShowQuickAccessDropDownRotate3DView = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miRotate3DView As New RibbonButton
            miRotate3DView.Text = xForm.GetTranslation("Rotate 3D View", "Ribbon")
            miRotate3DView.Name = "OrbQuickRotate3DView"
            miRotate3DView.AltKey = QuickAccessAltKey(iAltKey)
            miRotate3DView.SmallImage = My.Resources.miRotate3DView16
            miRotate3DView.ToolTipTitle = xForm.GetTranslation("Rotate 3D View", "Ribbon")
            miRotate3DView.ToolTip = xForm.GetTranslation("Rotate a 3D view about a specified point.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miRotate3DView)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===RefreshWindow===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownRefreshWindow")
        ' Tenth block. With all earlier flags on, the counter reaches 10 here and
        ' QuickAccessAltKey returns 0, so this is the last position that can still get a key.
        If ShowQuickAccessDropDownRefreshWindow = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miRefreshWindow As New RibbonButton
            miRefreshWindow.Text = xForm.GetTranslation("Refresh Window", "Ribbon")
            miRefreshWindow.Name = "OrbQuickRefreshWindow"
            miRefreshWindow.AltKey = QuickAccessAltKey(iAltKey)
            miRefreshWindow.SmallImage = My.Resources.miRefreshWindow16
            miRefreshWindow.ToolTipTitle = xForm.GetTranslation("Refresh Window", "Ribbon")
            miRefreshWindow.ToolTip = xForm.GetTranslation("Redraw the window without rescaling.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miRefreshWindow)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===SetDisplayOptions===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownSetDisplayOptions")
        ' From here on, a button gets an Alt key only if enough earlier flags are off. With every
        ' flag on, this button and all later ones get an empty key.
        If ShowQuickAccessDropDownSetDisplayOptions = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miSetDisplayOptions As New RibbonButton
            miSetDisplayOptions.Text = xForm.GetTranslation("Set Display Options", "Ribbon")
            miSetDisplayOptions.Name = "OrbQuickSetDisplayOptions"
            miSetDisplayOptions.AltKey = QuickAccessAltKey(iAltKey)
            miSetDisplayOptions.SmallImage = My.Resources.miSetDisplayOptions16
            miSetDisplayOptions.ToolTipTitle = xForm.GetTranslation("Set Display Options", "Ribbon")
            miSetDisplayOptions.ToolTip = xForm.GetTranslation("Show the Display Options for Active Window form.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miSetDisplayOptions)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===SelectPointer===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownSelectPointer")
        If ShowQuickAccessDropDownSelectPointer = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miSelectPointer As New RibbonButton
            miSelectPointer.Text = xForm.GetTranslation("Select Pointer/Window", "Ribbon")
            miSelectPointer.Name = "OrbQuickSelectPointer"
            miSelectPointer.AltKey = QuickAccessAltKey(iAltKey)
            miSelectPointer.SmallImage = My.Resources.miSelectPointer16
            miSelectPointer.ToolTipTitle = xForm.GetTranslation("Select Pointer/Window", "Ribbon")
            miSelectPointer.ToolTip = xForm.GetTranslation("Select objects by clicking on them or windowing around them.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miSelectPointer)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===SelectAll===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownSelectAll")
        If ShowQuickAccessDropDownSelectAll = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miSelectAll As New RibbonButton
            miSelectAll.Text = xForm.GetTranslation("Select All", "Ribbon")
            miSelectAll.Name = "OrbQuickSelectAll"
            miSelectAll.AltKey = QuickAccessAltKey(iAltKey)
            miSelectAll.SmallImage = My.Resources.miSelectAll16
            miSelectAll.ToolTipTitle = xForm.GetTranslation("Select All", "Ribbon")
            miSelectAll.ToolTip = xForm.GetTranslation("Select all objects.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miSelectAll)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===GetPreviousSelection===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownGetPreviousSelection")
        If ShowQuickAccessDropDownGetPreviousSelection = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miGetPreviousSelection As New RibbonButton
            miGetPreviousSelection.Text = xForm.GetTranslation("Get Previous Selection", "Ribbon")
            miGetPreviousSelection.Name = "OrbQuickGetPreviousSelection"
            miGetPreviousSelection.AltKey = QuickAccessAltKey(iAltKey)
            miGetPreviousSelection.SmallImage = My.Resources.miGetPreviousSelection16
            miGetPreviousSelection.ToolTipTitle = xForm.GetTranslation("Get Previous Selection", "Ribbon")
            miGetPreviousSelection.ToolTip = xForm.GetTranslation("Clear the current selection, if any, and reinstate the previous selection.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miGetPreviousSelection)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===ClearSelection===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownClearSelection")
        If ShowQuickAccessDropDownClearSelection = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miClearSelection As New RibbonButton
            miClearSelection.Text = xForm.GetTranslation("Clear Selection", "Ribbon")
            miClearSelection.Name = "OrbQuickClearSelection"
            miClearSelection.AltKey = QuickAccessAltKey(iAltKey)
            miClearSelection.SmallImage = My.Resources.miClearSelection16
            miClearSelection.ToolTipTitle = xForm.GetTranslation("Clear Selection", "Ribbon")
            miClearSelection.ToolTip = xForm.GetTranslation("Deselect all selected objects.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miClearSelection)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===ShowUndeformedShape===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownShowUndeformedShape")
        If ShowQuickAccessDropDownShowUndeformedShape = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miShowUndeformedShape As New RibbonButton
            miShowUndeformedShape.Text = xForm.GetTranslation("Show Undeformed Shape", "Ribbon")
            miShowUndeformedShape.Name = "OrbQuickShowUndeformedShape"
            miShowUndeformedShape.AltKey = QuickAccessAltKey(iAltKey)
            miShowUndeformedShape.SmallImage = My.Resources.miShowUndeformedShape16
            miShowUndeformedShape.ToolTipTitle = xForm.GetTranslation("Show Undeformed Shape", "Ribbon")
            miShowUndeformedShape.ToolTip = xForm.GetTranslation("Show the undeformed shape (also clears display of assignments).", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miShowUndeformedShape)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===ShowBridgeSuperstructureForcesStresses===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownShowBridgeSuperstructureForcesStresses")
        If ShowQuickAccessDropDownShowBridgeSuperstructureForcesStresses = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miShowBridgeSuperstructureForcesStresses As New RibbonButton
            miShowBridgeSuperstructureForcesStresses.Text = xForm.GetTranslation("Show Bridge Superstructure Forces/Stresses", "Ribbon")
            miShowBridgeSuperstructureForcesStresses.Name = "OrbQuickShowBridgeSuperstructureForcesStresses"
            miShowBridgeSuperstructureForcesStresses.AltKey = QuickAccessAltKey(iAltKey)
            miShowBridgeSuperstructureForcesStresses.SmallImage = My.Resources.miShowBridgeSuperstructureForcesStresses16
            miShowBridgeSuperstructureForcesStresses.ToolTipTitle = xForm.GetTranslation("Show Bridge Superstructure Forces/Stresses", "Ribbon")
            miShowBridgeSuperstructureForcesStresses.ToolTip = xForm.GetTranslation("Show bridge superstructure forces, stresses and design results.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miShowBridgeSuperstructureForcesStresses)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===ShowTables===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownShowTables")
        If ShowQuickAccessDropDownShowTables = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miShowTables As New RibbonButton
            miShowTables.Text = xForm.GetTranslation("Show Tables", "Ribbon")
            miShowTables.Name = "OrbQuickShowTables"
            miShowTables.AltKey = QuickAccessAltKey(iAltKey)
            miShowTables.SmallImage = My.Resources.miShowTables16
            miShowTables.ToolTipTitle = xForm.GetTranslation("Show Tables", "Ribbon")
            miShowTables.ToolTip = xForm.GetTranslation("Show tabulated data.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miShowTables)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===InteractiveDatabaseEditing===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownInteractiveDatabaseEditing")
        If ShowQuickAccessDropDownInteractiveDatabaseEditing = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miInteractiveDatabaseEditing As New RibbonButton
            miInteractiveDatabaseEditing.Text = xForm.GetTranslation("Interactive Database Editing", "Ribbon")
            miInteractiveDatabaseEditing.Name = "OrbQuickInteractiveDatabaseEditing"
            miInteractiveDatabaseEditing.AltKey = QuickAccessAltKey(iAltKey)
            ' The resource used here carries an extra Edit in its name compared with the label and
            ' button name. A rename done by following the other blocks' naming pattern would miss
            ' it.
            miInteractiveDatabaseEditing.SmallImage = My.Resources.miEditInteractiveDatabaseEditing16
            miInteractiveDatabaseEditing.ToolTipTitle = xForm.GetTranslation("Interactive Database Editing", "Ribbon")
            miInteractiveDatabaseEditing.ToolTip = xForm.GetTranslation("Launch interactive database editing.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miInteractiveDatabaseEditing)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===RunAnalysis===
        miQT = miDropDown.DropDownItems("QuickAccessDropDownRunAnalysis")
        ' Last of the twenty blocks. With all flags on the counter ends at 20, and this button
        ' gets an empty Alt key.
        If ShowQuickAccessDropDownRunAnalysis = True Then
            miQT.SmallImage = CheckBox16
            miQT.ToolTip = strRemove

            'Add to Quick Access Toolbar
            iAltKey = iAltKey + 1
            Dim miRunAnalysis As New RibbonButton
            miRunAnalysis.Text = xForm.GetTranslation("Run Analysis", "Ribbon")
            miRunAnalysis.Name = "OrbQuickRunAnalysis"
            miRunAnalysis.AltKey = QuickAccessAltKey(iAltKey)
            miRunAnalysis.SmallImage = My.Resources.miRunAnalysis16
            miRunAnalysis.ToolTipTitle = xForm.GetTranslation("Run Analysis", "Ribbon")
            miRunAnalysis.ToolTip = xForm.GetTranslation("Run the analysis.", "Ribbon")
            mdiMe.Ribbon1.QuickAccessToolbar.Items.Add(miRunAnalysis)
        Else
            miQT.SmallImage = bmp
            miQT.ToolTip = strAdd
        End If
        '--------

        '===Add all to ribbon.===
        'Populate icons-only ribbon tooltips for translations.
        mdiMe.SetRibbonItemsFromVB6(xApplication.PresentWindow, "All")

        ' Closes the batch opened at the start, after both the toolbar rebuild and the translation
        ' pass for the present window. The ribbon then shows the final set of buttons in one
        ' update.
        mdiMe.Ribbon1.ResumeUpdating()

    End Sub

    ''' <summary>
    ''' Maps the running button count to a one-character Alt key: 1 to 9 give "1" to "9", 10 gives
    ''' "0", and anything above 10 gives an empty string, so at most ten toolbar buttons get a key.
    ''' The first test also lets zero and negative numbers through as text. The caller in this file
    ''' never passes less than 1.
    ''' </summary>
    Private Shared Function QuickAccessAltKey(ByVal n As Integer) As String
        If n <= 9 Then Return CStr(n)
        If n = 10 Then Return "0"
        Return ""
    End Function

#End Region

    ''' <summary>
    ''' Places four icons in a 2x2 grid on a 34x34 bitmap: b1 top left, b2 top right, b3 bottom left
    ''' and b4 bottom right. For 16x16 inputs, starting the second column and row at 19 leaves a
    ''' 3-pixel gap, covering pixels 16 to 18.
    ''' </summary>
    Public Shared Function CombineFour16x16ImagesFor32x32DropDownButton(ByVal b1 As Image, ByVal b2 As Image, _
        ByVal b3 As Image, ByVal b4 As Image) As Image
        Dim b As Image = New Bitmap(34, 34)
        ' The Graphics object is disposed once drawing is done. The bitmap itself is returned and
        ' belongs to the caller.
        Dim G As Graphics = Graphics.FromImage(b)
        G.DrawImage(b1, 0, 0)
        G.DrawImage(b2, 19, 0)
        G.DrawImage(b3, 0, 19)
        G.DrawImage(b4, 19, 19)
        G.Dispose()
        Return b
    End Function

    ''' <summary>
    ''' Two icons sit side by side on the top row, as in the four-image layout. The third goes on
    ''' the lower row at x=10, so a 16x16 image spans columns 10 to 25, roughly centred under the
    ''' pair.
    ''' </summary>
    Public Shared Function CombineThree16x16ImagesFor32x32DropDownButton(ByVal b1 As Image, ByVal b2 As Image, _
    ByVal b3 As Image) As Image
        Dim b As Image = New Bitmap(34, 34)
        Dim G As Graphics = Graphics.FromImage(b)
        G.DrawImage(b1, 0, 0)
        G.DrawImage(b2, 19, 0)
        G.DrawImage(b3, 10, 19)
        G.Dispose()
        Return b
    End Function

    ''' <summary>
    ''' Stacks two icons in one roughly centred column at x=10: b1 at y=0 and b2 at y=19. These are
    ''' the same row positions the larger layouts use.
    ''' </summary>
    Public Shared Function CombineTwo16x16ImagesFor32x32DropDownButton(ByVal b1 As Image, ByVal b2 As Image) As Image
        Dim b As Image = New Bitmap(34, 34)
        Dim G As Graphics = Graphics.FromImage(b)
        G.DrawImage(b1, 10, 0)
        G.DrawImage(b2, 10, 19)
        G.Dispose()
        Return b
    End Function
End Class

''' <summary>
''' Holds only shared, process-wide values; nothing here depends on an instance.
''' </summary>
Public Class xProject
    ''' <summary>
    ''' Public Short constant of 1024. Because it is a Const, its value is compiled into any code
    ''' that reads it.
    ''' </summary>
    Public Const m_FTNPathLen As Short = 1024    'MAX_PATH

    ''' <summary>
    ''' Both version strings start as Nothing and stay that way until some caller sets them; this
    ''' class never assigns them itself.
    ''' </summary>
    Private Shared m_ProgramVersion As String
    Private Shared m_ProgramVersionMDI As String

    ''' <summary>
    ''' Plain pass-through to the shared field with no checks, so any value, including Nothing, is
    ''' stored as given and seen by every reader.
    ''' </summary>
    Public Shared Property ProgramVersion() As String
        Get
            Return m_ProgramVersion
        End Get
        Set(ByVal value As String)
            m_ProgramVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from ProgramVersion: setting one leaves the other unchanged.
    ''' </summary>
    Public Shared Property ProgramVersionMDI() As String
        Get
            Return m_ProgramVersionMDI
        End Get
        Set(ByVal value As String)
            m_ProgramVersionMDI = value
        End Set
    End Property
End Class
