' Lets a VB6 host drive the .NET main window through this COM-visible proxy: it pushes settings
' (resource path, program name, help file, release flag, ribbon colour, quick access toolbar,
' recent files), writes status-bar and coordinate text, runs the percent-progress display, plays
' sounds and fills or reads the units and coordinate-system combo boxes. Most members cast the
' proxy's FormInstance to DorveVo.MainForm and forward to a same-named method or control. Others
' call the shared helpers xApplication, xMdi or cMidi instead. Almost every member catches its own
' exceptions and shows them through xGlobal.PgmMsgBox only while xApplication.ProgramForRelease is
' False, so in a release build failures are silent and the caller gets a default value.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.InteropFormTools

Namespace Interop
Partial Public Class MainForm
    Inherits InteropFormProxyBase
	#Region " Event Forwarders for Interface: IOLEForm_Events "
#End Region ' Event Forwarders for Interface: IOLEForm_Events


#Region " Properties for Interface: IOLEForm2 "

    ''' <summary>
    ''' Exposed to COM explicitly. It reads the loading flag from xApplication.MDIMe() instead of
    ''' FormInstance, and has no Try, so any exception here reaches the VB6 caller.
    ''' </summary>
    <ComVisible(True)>
    Public ReadOnly Property FormLoading() As Boolean
        Get
            Return xApplication.MDIMe().FormLoading
        End Get
    End Property

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this wrapper; the same attribute on the
    ''' members below has the same effect. The path itself is handed on untouched, and MainForm
    ''' decides how it is used.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Overridable Sub SetResourcePathFromVB6(ByVal inResourceDirectory As System.String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.SetResourcePathFromVB6(inResourceDirectory)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    <DebuggerStepThrough()>
    Public Overridable Sub ApplicationCloseFromVB6()
        ' Unlike its neighbours, this member ignores every error regardless of ProgramForRelease.
        ' If the cast fails, g stays Nothing, the ExitApplication call then fails too, and that
        ' failure is skipped as well, so the VB6 caller never learns that the close did not
        ' happen.
        On Error Resume Next
        Dim g As DorveVo.MainForm
        g = CType(FormInstance, DorveVo.MainForm)

        g.ExitApplication()
    End Sub

    ''' <summary>
    ''' Has no DebuggerStepThrough, so the debugger can step into it. The arguments arrive as
    ''' height, width, left, top but are stored top-first. This method only stores them in the
    ''' Current* properties; it does not move or resize anything itself.
    ''' </summary>
    Public Overridable Sub SetMdiFormSizeAndLocationFromVB6(ByVal inHeight As Integer, ByVal inWidth As Integer, ByVal inLeft As Integer, ByVal inTop As Integer)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.CurrentTop = inTop
            g.CurrentLeft = inLeft
            g.CurrentWidth = inWidth
            g.CurrentHeight = inHeight
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    <DebuggerStepThrough()>
    Public Overridable Sub SetProgramNameFromVB6(ByVal ProgramName As String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.SetProgramNameFromVB6(ProgramName)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub SetHelpFilePathFromVB6(ByVal HelpFilePath As String, ByVal HelpFileName As String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.SetHelpFilePathFromVB6(HelpFilePath, HelpFileName)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    <DebuggerStepThrough()>
    Public Overridable Sub SetProgramForReleaseFromVB6(ByVal ProgramForRelease As Boolean)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.SetProgramForReleaseFromVB6(ProgramForRelease)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' If an exception is caught, the function leaves the Catch without a Return and so yields
    ''' False, the default Boolean, just as it would on a reported failure.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Overridable Function SetQuickAccessToolbarButtonVisibilityFlagFromVB6(ByVal ButtonName As System.String, ByVal Visible As Boolean) As System.Boolean
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            Return g.SetQuickAccessToolbarButtonVisibilityFlagFromVB6(ButtonName, Visible)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Applies the stored visibility flags in one call. On an exception it returns False by falling
    ''' off the end of the Catch.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Overridable Function SetQuickAccessToolbarButtonVisibilityFromVB6() As System.Boolean
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            Return g.SetQuickAccessToolbarButtonVisibilityFromVB6()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Visible is ByRef, so the value MainForm writes goes back to the VB6 variable. If MainForm
    ''' throws before writing, the caller's variable keeps whatever it held on entry, and the
    ''' function returns False.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Overridable Function GetQuickAccessToolbarButtonVisibilityFromVB6(ByVal ButtonName As System.String, ByRef Visible As System.Boolean) As System.Boolean
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            Return g.GetQuickAccessToolbarButtonVisibilityFromVB6(ButtonName, Visible)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Function

    <DebuggerStepThrough()>
    Public Overridable Function GetRibbonColorFromVB6(ByRef RibbonColor As System.String) As System.Boolean
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            Return g.GetRibbonColorFromVB6(RibbonColor)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Function

    <DebuggerStepThrough()>
    Public Overridable Function SetRibbonColorFromVB6(ByVal RibbonColor As System.String) As System.Boolean
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            Return g.SetRibbonColorFromVB6(RibbonColor)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Function


    ''' <summary>
    ''' Being the Default property, it lets VB6 write proxy(tab, panel, button) = True and read the
    ''' checked state back through MainForm's own three-key default property. A failed read returns
    ''' False, which the caller cannot tell apart from an unchecked button.
    ''' </summary>
    Default Public Property BridgeRibbonButtonCheckedFromVB6(ByVal TabName As System.String, ByVal PanelName As System.String, ByVal ButtonName As System.String) As System.Boolean
        Get
            Try
                Dim g As DorveVo.MainForm
                g = CType(FormInstance, DorveVo.MainForm)

                Return g(TabName, PanelName, ButtonName)
            Catch e As System.Exception
                If xApplication.ProgramForRelease = False Then
                    xGlobal.PgmMsgBox(e)
                End If
                Return False
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                Dim g As DorveVo.MainForm
                g = CType(FormInstance, DorveVo.MainForm)

                g(TabName, PanelName, ButtonName) = Value
            Catch e As System.Exception
                If xApplication.ProgramForRelease = False Then
                    xGlobal.PgmMsgBox(e)
                End If
            End Try
        End Set
    End Property
    ''' <summary>
    ''' pw and Tab are passed on unchanged; their meaning is decided inside
    ''' MainForm.SetRibbonItemsFromVB6. This member is not marked DebuggerStepThrough.
    ''' </summary>
    Public Overridable Sub SetRibbonItemsFromVB6(ByVal pw As Integer, ByVal Tab As String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.SetRibbonItemsFromVB6(pw, Tab)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    <DebuggerStepThrough()>
    Public Overridable Sub SetChildFromBackGroundColorFromVB6(ByVal Color As Integer)
        Try
            ' Goes through xApplication rather than FormInstance, so no cast to MainForm is needed
            ' here.
            xApplication.SetChildFormBackGroundColor(Color)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub SetPreviousFilesFromVB6(ByVal NumberPreviousFiles As Integer, ByRef PreviousFiles() As String)
        Try
            Dim g As DorveVo.MainForm

            g = CType(FormInstance, DorveVo.MainForm)
            g.SetPreviousFilesFromVB6(NumberPreviousFiles, PreviousFiles)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' CurrentItemName is a ByRef so the value is returned to VB6
    ''' </summary>
    <DebuggerStepThrough()>
    Public Overridable Sub GetCurrentItemNameFromVB6(ByVal CurrentType As String, ByRef CurrentItemName As String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' CurrentItemName is passed on ByRef, so MainForm's assignment flows straight back
            ' through this method to VB6.
            g.GetCurrentItemNameFromVB6(CurrentType, CurrentItemName)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub StatusBarMessageFromVB6(ByRef InText As String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.lblStatus.Text = InText
            g.lblStatus.Refresh()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub XYZCoordinateMessageFromVB6(ByRef InText As String, ByVal currentgraphicsmode As Integer)
        Try
            ' In DirectX mode the text is not put on lblXY. It is stored in MDIMe.CurrentLblText
            ' for code elsewhere to show, and no repaint is forced in either branch.
            If currentgraphicsmode <> GraphicType.DirectX Then
                Dim g As DorveVo.MainForm
                g = CType(FormInstance, DorveVo.MainForm)

                g.lblXY.Text = InText
            Else
                xApplication.MDIMe.CurrentLblText = InText
            End If
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    <DebuggerStepThrough()>
    Public Overridable Sub SetStatusBarContolsFromVB6(ByVal StatusBarType As Integer, ByVal OCXModelViewerIsOpen As Boolean, ByVal Animate As Boolean, ByVal WaveAnimationOn As Boolean, ByVal Speed As System.Int32, ByVal AnalysisFormVisible As Boolean, ByVal ModelOpen As Boolean)
        Try
            ' All seven status-bar arguments go to xMdi in the same order they arrive, with no
            ' checking in this wrapper.
            xMdi.SetStatusBarContols(StatusBarType, OCXModelViewerIsOpen, Animate, WaveAnimationOn, Speed, AnalysisFormVisible, ModelOpen)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    <DebuggerStepThrough()>
    Public Overridable Sub SetAniControlsFromVB6(ByVal ipw As Integer)
        Try
            ' ipw is handed to xMdi.SetAniControls as is.
            xMdi.SetAniControls(ipw)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub

    <DebuggerStepThrough()>
    Public Overridable Function PlaySoundFromVB6(ByVal SoundName As String, ByVal Flag As Int32) As System.Boolean
        ' Retval defaults to False. It keeps that value only if PlaySound throws, because the
        ' Catch then also sets False explicitly.
        Dim Retval As Boolean
        Try
            Retval = cMidi.PlaySound(SoundName, Flag)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
            Retval = False
        End Try

        Return Retval
    End Function
    <DebuggerStepThrough()>
    Public Overridable Sub PercentStartFromVB6(ByVal DisplayPercent As Boolean, ByVal TotalToBeDoneValue As Integer, ByVal PercentCaption As String)
        Try
            ' DisplayPercent is assigned before PercentStart runs, so the start call already sees
            ' the caller's choice. TotalToBeDoneValue and the caption go to xMdi unchanged.
            xMdi.DisplayPercent = DisplayPercent
            xMdi.PercentStart(TotalToBeDoneValue, PercentCaption)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub PercentUpdateFromVB6()
        Try
            ' Each call asks xMdi to advance the progress display once; this wrapper keeps no
            ' count of its own.
            xMdi.PercentUpdate()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub PercentEndFromVB6()
        Try
            ' Closes the progress display on xMdi. An error here is reported only in non-release
            ' builds.
            xMdi.PercentEnd()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub SetBasicToolbar()
        Try
            ' The lowercase b in this member's name differs from the xMdi method it calls.
            xMdi.SetBasicToolBar()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Function PgmMsgBoxFromVB6(ByVal msg As System.String, ByVal buttons As System.Int32, ByVal ProgramName As System.String) As System.Int32
        ' Has no Try, so errors reach the caller. With Option Strict Off, the Int32 buttons value
        ' converts implicitly to MsgBoxStyle, and the MsgBoxResult comes back as its Int32 value,
        ' for example 1 for OK.
        Return MsgBox(msg, buttons, ProgramName)
    End Function
    <DebuggerStepThrough()>
    Public Overridable Function CboUnits() As System.Windows.Forms.ComboBox
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            Return g.cboUnits

        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Function
    ''' <summary>
    ''' An index outside the list makes SelectedIndex throw ArgumentOutOfRangeException, which is
    ''' caught here, and -1 clears the selection. The method is not marked DebuggerStepThrough.
    ''' </summary>
    Public Overridable Sub CboUnitsSelectedIndex(ByVal NewIndex As System.Int32)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            g.cboUnits.SelectedIndex = NewIndex
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub CboUnitsClear()
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Clearing the list also clears the selection, so SelectedIndex becomes -1.
            g.cboUnits.Items.Clear()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub CboUnitsAddItem(ByVal Item As String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Items are appended at the end, so the order of calls from VB6 decides each item's
            ' index.
            g.cboUnits.Items.Add(Item)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    Public Overridable Sub SetFocusToMdiMainForm()
        Try
            ' Focus is passed through MDIMe to the currently active child form instead of being
            ' set on FormInstance.
            xApplication.MDIMe.FocuspresentChildForm()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Function CboUnitsItems(ByVal index As System.Int32) As System.String
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Items(index) returns Object; with Option Strict Off it is converted implicitly to
            ' String. A bad index throws, and the Catch then returns an empty string.
            Return g.cboUnits.Items(index)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
            Return ""
        End Try
    End Function
    <DebuggerStepThrough()>
    Public Overridable Function CboUnitsItemsCount() As System.Int32
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Together with CboUnitsItems this lets VB6 walk the list by index from 0 to Count -
            ' 1; a failure returns 0, which looks like an empty list.
            Return g.cboUnits.Items.Count
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
            Return 0
        End Try
    End Function
    <DebuggerStepThrough()>
    Public Overridable Function CboCSys() As System.Windows.Forms.ComboBox
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Like CboUnits, returns the live control, and Nothing on an exception.
            Return g.cboCSys

        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Function

    Public Overridable Sub CboCsysSelectedIndex(ByVal NewIndex As System.Int32)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Same range rule as CboUnitsSelectedIndex: -1 clears the selection, and any other
            ' out-of-range value throws and is caught.
            g.cboCSys.SelectedIndex = NewIndex
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub CboCsysClear()
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Empties the coordinate-system list; a following CboCsysAddItem starts again at index
            ' 0.
            g.cboCSys.Items.Clear()
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Sub CboCsysAddItem(ByVal Item As String)
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Appends to the end of the coordinate-system list.
            g.cboCSys.Items.Add(Item)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
        End Try
    End Sub
    <DebuggerStepThrough()>
    Public Overridable Function CboCsysItems(ByVal index As System.Int32) As System.String
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Implicit Object-to-String conversion under Option Strict Off. A bad index yields an
            ' empty string after the error is handled.
            Return g.cboCSys.Items(index)
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
            Return ""
        End Try
    End Function
    <DebuggerStepThrough()>
    Public Overridable Function CboCsysItemsCount() As System.Int32
        Try
            Dim g As DorveVo.MainForm
            g = CType(FormInstance, DorveVo.MainForm)

            ' Returns 0 if the count cannot be read.
            Return g.cboCSys.Items.Count
        Catch e As System.Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(e)
            End If
            Return 0
        End Try
    End Function

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//
    '// Wrapper TitleText property so we can get and set the text and caption of the MDIContainer form
    '//
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Overridable Property TitleText() As System.String
        Get
            ' Reads the form's Text, which is also the window caption. A failure returns an empty
            ' string, the same as an untitled window.
            Try
                Dim g As DorveVo.MainForm
                g = CType(FormInstance, DorveVo.MainForm)

                Return g.Text
            Catch e As System.Exception
                If xApplication.ProgramForRelease = False Then
                    xGlobal.PgmMsgBox(e)
                End If
                Return ""
            End Try
        End Get
        Set(ByVal Value As System.String)
            ' Setting Text changes the caption at once. A failed set leaves the old title in
            ' place.
            Try
                Dim g As DorveVo.MainForm
                g = CType(FormInstance, DorveVo.MainForm)

                g.Text = Value
            Catch e As System.Exception
                If xApplication.ProgramForRelease = False Then
                    xGlobal.PgmMsgBox(e)
                End If
            End Try
        End Set
    End Property

#End Region ' Properties for Interface: IOLEForm2
End Class
End Namespace
