' Restores the main window's dockable tool strips from the "[ToolStrips]" section of a saved INI
' text and fills in any strips that section leaves out. ProcessToolbarTextForIniFile finds the
' section and checks its version line against Current_Toolbar_Version through
' ExtractVersionFromText. It then hands each remaining line to the per-line and arrangement
' routines. NamePresentInToolStrips reads the shared Top, Left, Bottom, Right and Floating arrays
' and their counts, so LoadAndHideToolStripsWhichAreNotInINIFile can dock and then hide only the
' strips those arrays do not name. SetBasicToolBar puts the strips into the no-model state, and
' GetToolStripFromName maps a stored name to its strip and caption.
Option Strict Off
Option Explicit On
Partial Public Class xMdi

    ''' <summary>
    ''' The first line after "[ToolStrips]" must yield exactly this text through
    ''' ExtractVersionFromText. Any other value makes ProcessToolbarTextForIniFile discard the saved
    ''' layout, so changing this constant sets aside every layout saved under the old value.
    ''' </summary>
    Public Const Current_Toolbar_Version As String = "Ver 15.1"


#Region " Private Shared Functions "

    ''' <summary>
    ''' Docks each strip of four fixed groups that no loaded dock array names, then hides every
    ''' strip it docked, so strips missing from the saved layout are in the manager but start out
    ''' unseen. Three groups go to the top dock and one to the left. Within a group, the first strip
    ''' added uses the AddControl overload without a neighbour, and each later one is placed beside
    ''' the previous strip added.
    ''' </summary>
    Public Shared Function LoadAndHideToolStripsWhichAreNotInINIFile() As Boolean

        Dim NumberOfLines As Integer = 3
        Dim i As Integer
        Dim j As Integer
        Dim DidOneBefore As Boolean
        Dim PreviousToolStrip As ToolStrip
        Dim TotalArray As Integer
        ' Filled from index 1, growing by one per strip added; index 0 is never set or read.
        ' TotalArray stays zero when the saved layout names all twelve strips, and the hiding loop
        ' then does nothing.
        Dim TheseToolStrips() As ToolStrip

        '***********************************
        'check to see if the TOP group are included in the Ini file
        'if not load them up
        '***********************************
        If Not NamePresentInToolStrips("tsAssignPoint") Then
            MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignPoint, DockStyle.Top, "Top")
            PreviousToolStrip = MDIMe.tsAssignPoint
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsAssignLine") Then
            If DidOneBefore Then
                ' Placed on the top dock to the right of the previous strip added in this group.
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignLine, DockStyle.Top, PreviousToolStrip, DockStyle.Right, "Top")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignLine, DockStyle.Top, "Top")
            End If
            PreviousToolStrip = MDIMe.tsAssignLine
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsAssignArea") Then
            If DidOneBefore Then
                ' The anchor is the last strip actually added, not the one before it in the list.
                ' For example, if tsAssignPoint is missing but tsAssignLine is saved, tsAssignArea
                ' is placed to the right of tsAssignPoint.
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignArea, DockStyle.Top, PreviousToolStrip, DockStyle.Right, "Top")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignArea, DockStyle.Top, "Top")
            End If
            PreviousToolStrip = MDIMe.tsAssignArea
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        '***********************************
        'check to see if the SECOND groups are included in the Ini file
        'if not load them up
        '***********************************
        NumberOfLines = 2
        ' Resetting the flag starts each group fresh, so its first strip is not anchored to the
        ' last strip of the previous group, even though PreviousToolStrip still holds that strip.
        DidOneBefore = False
        If Not NamePresentInToolStrips("tsView") Then
            MDIMe.m_ToolBarManager.AddControl(MDIMe.tsView, DockStyle.Top, "Top")
            PreviousToolStrip = MDIMe.tsView
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsEdit") Then
            If DidOneBefore Then
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsEdit, DockStyle.Top, PreviousToolStrip, DockStyle.Right, "Top")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsEdit, DockStyle.Top, "Top")
            End If
            PreviousToolStrip = MDIMe.tsEdit
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsDefine") Then
            If DidOneBefore Then
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDefine, DockStyle.Top, PreviousToolStrip, DockStyle.Right, "Top")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDefine, DockStyle.Top, "Top")
            End If
            PreviousToolStrip = MDIMe.tsDefine
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        '***********************************
        'check to see if the FIRST group are included in the Ini file
        'if not load them up
        '***********************************
        NumberOfLines = 1
        DidOneBefore = False
        If Not NamePresentInToolStrips("tsMain") Then
            MDIMe.m_ToolBarManager.AddControl(MDIMe.tsMain, DockStyle.Top, "Top")
            PreviousToolStrip = MDIMe.tsMain
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsDisplay") Then
            If DidOneBefore Then
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDisplay, DockStyle.Top, PreviousToolStrip, DockStyle.Right, "Top")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDisplay, DockStyle.Top, "Top")
            End If
            PreviousToolStrip = MDIMe.tsDisplay
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsDesign") Then
            If DidOneBefore Then
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDesign, DockStyle.Top, PreviousToolStrip, DockStyle.Right, "Top")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDesign, DockStyle.Top, "Top")
            End If
            PreviousToolStrip = MDIMe.tsDesign
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        '***********************************
        'check to see if the FIRST LEFT DOCK are included in the Ini file
        'if not load them up
        '***********************************
        i = 1
        DidOneBefore = False

        If Not NamePresentInToolStrips("tsDraw") Then
            MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDraw, DockStyle.Left, "Left")
            PreviousToolStrip = MDIMe.tsDraw
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsSnap") Then
            If DidOneBefore Then
                ' Left-docked strips stack downward, so the neighbour side here is Bottom rather
                ' than Right.
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsSnap, DockStyle.Left, PreviousToolStrip, DockStyle.Bottom, "Left")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsSnap, DockStyle.Left, "Left")
            End If
            PreviousToolStrip = MDIMe.tsSnap
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        If Not NamePresentInToolStrips("tsSelect") Then
            If DidOneBefore Then
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsSelect, DockStyle.Left, PreviousToolStrip, DockStyle.Bottom, "Left")
            Else
                MDIMe.m_ToolBarManager.AddControl(MDIMe.tsSelect, DockStyle.Left, "Left")
            End If
            PreviousToolStrip = MDIMe.tsSelect
            DidOneBefore = True
            TotalArray = TotalArray + 1
            ReDim Preserve TheseToolStrips(TotalArray)
            TheseToolStrips(TotalArray) = PreviousToolStrip
        End If

        'temporally want to hide the following guys
        For j = 1 To TotalArray
            ' Runs only over the strips added in this call; strips placed from the saved layout
            ' are not touched here.
            MDIMe.ShowOrHideControlFromHolder(TheseToolStrips(j), False)
        Next j

    End Function
    ''' <summary>
    ''' Translates a saved strip name into the strip on the main form and, through OutText, its
    ''' display caption; for example, "tsAssignPoint" gives "Assign Point". A name outside the
    ''' thirteen cases leaves OutText as it was and returns Nothing, so callers must check the
    ''' result.
    ''' </summary>
    Public Shared Function GetToolStripFromName(ByVal InName As String, ByRef OutText As String) As ToolStrip
        Select Case InName
            Case "tsMain"
                OutText = "Standard"
                Return MDIMe.tsMain
            Case "tsDisplay"
                OutText = "Display"
                Return MDIMe.tsDisplay
            Case "tsDesign"
                OutText = "Design"
                Return MDIMe.tsDesign
            Case "tsDefine"
                OutText = "Define"
                Return MDIMe.tsDefine
            Case "tsBridge"
                OutText = "Bridge"
                Return MDIMe.tsBridge
            Case "tsSnap"
                OutText = "Snap"
                Return MDIMe.tsSnap
            Case "tsDraw"
                OutText = "Draw"
                Return MDIMe.tsDraw
            Case "tsSelect"
                OutText = "Select"
                Return MDIMe.tsSelect
            Case "tsEdit"
                OutText = "Edit"
                Return MDIMe.tsEdit
            Case "tsView"
                OutText = "View"
                Return MDIMe.tsView
            Case "tsAssignPoint"
                OutText = "Assign Point"
                Return MDIMe.tsAssignPoint
            Case "tsAssignLine"
                OutText = "Assign Line"
                Return MDIMe.tsAssignLine
            Case "tsAssignArea"
                OutText = "Assign Area"
                Return MDIMe.tsAssignArea
        End Select
    End Function
    ''' <summary>
    ''' Reports whether any of the five dock arrays holds a strip with this name, scanning each from
    ''' index 1 up to its count and stopping at the first match. With no match, or when every count
    ''' is zero, the function ends without a Return and yields False, which makes the caller dock
    ''' the strip as missing.
    ''' </summary>
    Public Shared Function NamePresentInToolStrips(ByVal InName As String) As Boolean

        Dim i As Integer

        ' Entries past the count are not scanned, so slots left in an array beyond its current
        ' count are ignored.
        For i = 1 To NumberTopToolStrips
            If InName = TopToolStrips(i).name Then
                Return True
            End If
        Next i

        For i = 1 To NumberLeftToolStrips
            If InName = LeftToolStrips(i).name Then
                Return True
            End If
        Next i

        For i = 1 To NumberBottomToolStrips
            If InName = BottomToolStrips(i).name Then
                Return True
            End If
        Next i

        For i = 1 To NumberRightToolStrips
            If InName = RightToolStrips(i).name Then
                Return True
            End If
        Next i

        For i = 1 To NumberFloatingToolStrips
            If InName = FloatingToolStrips(i).name Then
                Return True
            End If
        Next i

    End Function
    ''' <summary>
    ''' Puts the strips into the state used when no model is open. Only on its first call, and only
    ''' when the top, bottom, left and right counts are all zero, it removes the twelve main strips
    ''' from the manager and loads the default toolbar. Every call then disables the buttons.
    ''' </summary>
    Public Shared Function SetBasicToolBar() As Boolean

        Dim tmpToolStripItem As ToolStripItem
        Dim ModelOpen As Boolean
        ' Static keeps this flag for the whole run, so the default rebuild can happen at most
        ' once, even if later calls find the counts zero again.
        Static DidOneBefore As Boolean

        If Not DidOneBefore Then
            ' Floating strips are not counted here, so a saved layout that holds only floating
            ' strips still triggers the default rebuild.
            If NumberTopToolStrips = 0 Then
                If NumberBottomToolStrips = 0 Then
                    If NumberLeftToolStrips = 0 Then
                        If NumberRightToolStrips = 0 Then

                            'Need the following, didn't pick one up with a toolbar service
                            'pack - needs to double check
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsMain)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsDisplay)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsDesign)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsDefine)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsDraw)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsEdit)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsSelect)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsSnap)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsView)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsAssignPoint)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsAssignLine)
                            MDIMe.m_ToolBarManager.RemoveControl(MDIMe.tsAssignArea)
                            LoadAndHideDefaultToolbar()
                            HideDefaultToolstripsSeparatorsForAll(False)
                            HideDefaultToolstripsSeparatorsForAll(True)
                        End If
                    End If
                End If
            End If
        End If

        DidOneBefore = True

        Try
            ' Errors from the ribbon callback are caught so the buttons below are still disabled;
            ' the message box appears only when the program is not flagged for release.
            CallBackObjectRibbon.RibbonCallBackBoolean("GetModelOpen", ModelOpen)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
        End Try

        For Each tmpToolStripItem In MDIMe.tsMain.Items
            ' Only the New and Open items keep their current enabled state; every other tsMain
            ' item is disabled, and the unlock item is also hidden.
            If tmpToolStripItem.Name = "miNewModel" Or tmpToolStripItem.Name = "miOpen" Then
            Else
                tmpToolStripItem.Enabled = False
            End If
            If tmpToolStripItem.Name = "miUnLockModel" Then tmpToolStripItem.Visible = False
        Next

        ' Each of these strips has all its items disabled; tsBridge is not among the strips
        ' handled here.
        For Each tmpToolStripItem In MDIMe.tsDisplay.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsDesign.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsDefine.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsDraw.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsEdit.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsSelect.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsSnap.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsView.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsAssignPoint.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsAssignLine.Items
            tmpToolStripItem.Enabled = False
        Next

        For Each tmpToolStripItem In MDIMe.tsAssignArea.Items
            tmpToolStripItem.Enabled = False
        Next

    End Function
    ''' <summary>
    ''' Parses INI lines held in an array read from index 1. It finds the "[ToolStrips]" header,
    ''' copies what follows into NewArray from index 1 and checks the version line. It then feeds
    ''' each later line to ProcessToolStripOneLine before arranging. Returns True when it reaches
    ''' the end; any exception is caught and the function yields False.
    ''' </summary>
    Public Shared Function ProcessToolbarTextForIniFile(ByVal inString() As String) As Boolean

        Dim HowMany As Integer
        Dim i As Integer
        Dim SetLocation As Integer
        Dim NewArray() As String
        Dim TopUBound As Integer

        Try

            TopUBound = UBound(inString)

            ' Only the top and left counts and arrays are reset here; the bottom, right and
            ' floating ones keep their earlier values.
            NumberTopToolStrips = 0
            NumberLeftToolStrips = 0

            ReDim TopToolStrips(0)
            ReDim LeftToolStrips(0)


            'find out where to start at in the INI file
            For i = 1 To TopUBound
                If Trim(inString(i)) = "[ToolStrips]" Then
                    SetLocation = i
                    Exit For
                End If
            Next i

            HowMany = 0
            For i = SetLocation + 1 To TopUBound
                HowMany = HowMany + 1
                ReDim Preserve NewArray(HowMany)
                NewArray(HowMany) = inString(i)
            Next i

            If HowMany > 0 Then
                ' A version mismatch zeroes HowMany, so SetToolBarFirstTime receives the same
                ' value as when nothing follows the header.
                If ExtractVersionFromText(NewArray(1)) = Current_Toolbar_Version Then
                    For i = 2 To HowMany
                        ' Lines are handled in file order from index 2, and the arrangement step
                        ' runs only after all of them.
                        ProcessToolStripOneLine(i, NewArray)
                    Next i
                    ProcessToolStripArrangementOrganization()
                Else
                    HowMany = 0
                End If
            End If

            ' HowMany counts the version line too, so a current section with no strip lines still
            ' passes 1 here.
            SetToolBarFirstTime(HowMany)
            SpecialCheckForLockUnLock(MDIMe.tsMain)

            ' Resizing the dock areas comes last, after every strip has been placed and the lock
            ' item checked.
            MDIMe.m_ToolBarManager.FitDockAreas()

            Return True

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Returns the text after "Version = " when the line holds exactly one non-empty piece around
    ''' that marker, otherwise "". For "Version = Ver 15.1" the split gives one piece, "Ver 15.1".
    ''' For "x Version = Ver 15.1" it gives two pieces and the result is "". Spaces after the value
    ''' are kept, so "Version = Ver 15.1 " would not match Current_Toolbar_Version.
    ''' </summary>
    Public Shared Function ExtractVersionFromText(ByVal inText As String) As String

        Dim Seps() As String
        Dim SingleSepArray(0) As [String]
        Dim SplitResult() As String

        ExtractVersionFromText = ""
        ' The split compares ordinally, so the marker must match in case and in its exact spacing
        ' around the equals sign.
        SingleSepArray(0) = "Version = "
        Seps = SingleSepArray
        SplitResult = inText.Split(Seps, StringSplitOptions.RemoveEmptyEntries)
        ' A line with no separator comes back unchanged as SplitResult(0), so the result is "". A
        ' line that is empty or only "Version = " splits into an empty array, so the result is "".
        If SplitResult.Length > 0 AndAlso SplitResult(0) <> inText Then
            If UBound(SplitResult) = 0 Then
                ExtractVersionFromText = SplitResult(0)
            End If
        End If

    End Function

#End Region

End Class
