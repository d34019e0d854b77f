' Refreshes the Analysis and DesignRating ribbon tabs so that each item's enabled state, tooltip,
' panel title and image match the model state reported through CallBackObjectRibbon.
' SetBridgeRibbonAnalysis fills the load-case panel from a list filtered by
' CurrentAnalysisCaseType and retitles it for that type. It then enables the run, lock, bridge and
' shape-finding items from Boolean callbacks. SetBridgeRibbonDesignRating does the same for the
' load-combination list and the superstructure, seismic and rating panels. Both methods start
' their locals at empty or False, let the callbacks overwrite them inside a Try block, and only
' then touch the ribbon, so a failed callback leaves the defaults in force.
Option Strict Off
Option Explicit On

Imports ZENLELIXRibbon
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.DirectX


Imports zenlelix.v15
Imports CSIUSERINTERFACEFORMSCONSTANTS
Imports CSIGLOBALCONSTANTS
Imports MSFlexGridLib
Imports System.Security.Permissions

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Name of the load case selected in the LoadCases combo box; it is handed to the editing panel
    ''' on each refresh and stored again afterwards, so the selection carries over between calls.
    ''' </summary>
    Private CurrentAnalysisCase As String
    ''' <summary>
    ''' Name of the load combination selected in the DesignRating LoadCombinations combo box, handed
    ''' to the editing panel on each design refresh.
    ''' </summary>
    Private CurrentCombo As String

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds every Analysis-tab panel: load cases first, then schedule and tree buttons, bridge
    ''' response, model lock, the analyze buttons and shape finding.
    ''' </summary>
    Private Sub SetBridgeRibbonAnalysis(ByVal pw As Integer)
        Dim bExists As Boolean

        Dim PanelText As String

        Dim RibbonPanel As RibbonPanel
        Dim pig As RibbonItemGroup

        Dim EditButtonText As String = ""
        Dim CurrentCase As String = ""

        ' Fallback image: it stays in use only when CurrentAnalysisCaseType matches none of the
        ' type names tested below.
        Dim PanelImage As Image = My.Resources.miItemMaterial

        Dim Lock As String = ""
        ' Stays empty when the type is not recognised, so the panel title then ends in just a
        ' space after the translated prefix.
        Dim CurrentAnalysisCaseTypeText As String = ""

        'make sure current analysis case type is not blank
        If CurrentAnalysisCaseType = "" Then
            'Select all types
            CurrentAnalysisCaseType = "All"
        End If

        Dim NumberItems As Integer
        Dim ItemName() As String

        RibbonPanel = Me.Ribbon1.Tabs.Item("Analysis").Panels.Item("LoadCases")
        RibbonPanel.Items.Item("Type").Enabled = True

        ' A type made only of spaces gets past the first check, so this trimmed test also sends it
        ' to "All".
        If Trim(CurrentAnalysisCaseType) = "" Then
            'Select all types
            CurrentAnalysisCaseType = "All"
        End If

        'set enabled
        pig = RibbonPanel.Items.Item("Group")

        ' StrComp with CompareMethod.Text ignores case, so "all" or "ALL" count as the All filter
        ' too; New is disabled while that filter is active and enabled for any specific type.
        bExists = StrComp(CurrentAnalysisCaseType, "All", CompareMethod.Text) = 0
        pig.Items.Item("New").Enabled = Not bExists

        NumberItems = 0
        ' Starts the count at 0 and gives ItemName one element (index 0), so the callback always
        ' receives a valid array even when no cases exist.
        ReDim ItemName(NumberItems)
        Try
            ' The callback key is built from the filter, e.g. "AnalysisCases" & "Modal" gives
            ' "AnalysisCasesModal", so the list holds only cases of the selected type.
            CallBackObjectRibbon.RibbonCallBackStringArray("AnalysisCases" & CurrentAnalysisCaseType, NumberItems, ItemName)
        Catch ex As Exception
            ' Exceptions are shown only when ProgramForRelease is False; otherwise they are
            ' dropped and the defaults set above stay in use.
            If xApplication.ProgramForRelease = False Then
                PgmMsgBox(ex)
            End If
        End Try


        ' Copy, Modify and Delete need at least one listed case; with a count of 0, whether from
        ' an empty model or a failed callback, all three are disabled.
        pig.Items.Item("Copy").Enabled = NumberItems > 0
        pig.Items.Item("Modify").Enabled = NumberItems > 0
        pig.Items.Item("Delete").Enabled = NumberItems > 0

        EditButtonText = "AnalysisCasesComboBoxButton"

        CurrentCase = CurrentAnalysisCase

        ' With Option Strict Off, the Integer result of StrComp is stored in the Boolean bExists:
        ' a result of 0 (match) becomes False, which compares equal to 0. Each branch below is
        ' therefore taken only on a case-insensitive match; for example, "static" selects the
        ' Static branch.
        bExists = StrComp(CurrentAnalysisCaseType, "All", CompareMethod.Text)
        If bExists = 0 Then
            PanelImage = My.Resources.miItemLoadCase
            ' Each matched branch sets the same image, a translated type label, and translated
            ' tooltips for the four group buttons that name the type.
            CurrentAnalysisCaseTypeText = GetTranslation("All", "Ribbon")
            pig.Items.Item("New").ToolTip = GetTranslation("Add a new load case.", "Ribbon")
            pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified load case.", "Ribbon")
            pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified load case.", "Ribbon")
            pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified load case.", "Ribbon")


        Else
            bExists = StrComp(CurrentAnalysisCaseType, "Static", CompareMethod.Text)
            If bExists = 0 Then
                PanelImage = My.Resources.miItemLoadCase
                CurrentAnalysisCaseTypeText = GetTranslation("Static", "Ribbon")
                pig.Items.Item("New").ToolTip = GetTranslation("Add a new static load case.", "Ribbon")
                pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified static load case.", "Ribbon")
                pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified static load case.", "Ribbon")
                pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified static load case.", "Ribbon")

            Else
                bExists = StrComp(CurrentAnalysisCaseType, "NonlinearStagedConstruction", CompareMethod.Text)
                If bExists = 0 Then
                    PanelImage = My.Resources.miItemLoadCase
                    CurrentAnalysisCaseTypeText = GetTranslation("Nonlinear Staged Construction", "Ribbon")
                    pig.Items.Item("New").ToolTip = GetTranslation("Add a new nonlinear staged construction load case.", "Ribbon")
                    pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified nonlinear staged construction load case.", "Ribbon")
                    pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified nonlinear staged construction load case.", "Ribbon")
                    pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified nonlinear staged construction load case.", "Ribbon")

                Else
                    bExists = StrComp(CurrentAnalysisCaseType, "MultistepStatic", CompareMethod.Text)
                    If bExists = 0 Then
                        PanelImage = My.Resources.miItemLoadCase
                        CurrentAnalysisCaseTypeText = GetTranslation("Multistep Static", "Ribbon")
                        pig.Items.Item("New").ToolTip = GetTranslation("Add a new multistep static load case.", "Ribbon")
                        pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified multistep static load case.", "Ribbon")
                        pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified multistep static load case.", "Ribbon")
                        pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified multistep static load case.", "Ribbon")

                    Else
                        bExists = StrComp(CurrentAnalysisCaseType, "Modal", CompareMethod.Text)
                        If bExists = 0 Then
                            PanelImage = My.Resources.miItemLoadCase
                            CurrentAnalysisCaseTypeText = GetTranslation("Modal", "Ribbon")
                            pig.Items.Item("New").ToolTip = GetTranslation("Add a new modal load case.", "Ribbon")
                            pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified modal load case.", "Ribbon")
                            pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified modal load case.", "Ribbon")
                            pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified modal load case.", "Ribbon")


                        Else
                            bExists = StrComp(CurrentAnalysisCaseType, "ResponseSpectrum", CompareMethod.Text)
                            If bExists = 0 Then
                                PanelImage = My.Resources.miItemLoadCase
                                CurrentAnalysisCaseTypeText = GetTranslation("Response Spectrum", "Ribbon")
                                pig.Items.Item("New").ToolTip = GetTranslation("Add a new response spectrum load case.", "Ribbon")
                                pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified response spectrum load case.", "Ribbon")
                                pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified response spectrum load case.", "Ribbon")
                                pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified response spectrum load case.", "Ribbon")

                            Else
                                bExists = StrComp(CurrentAnalysisCaseType, "TimeHistory", CompareMethod.Text)
                                If bExists = 0 Then
                                    PanelImage = My.Resources.miItemLoadCase
                                    CurrentAnalysisCaseTypeText = GetTranslation("Time History", "Ribbon")
                                    pig.Items.Item("New").ToolTip = GetTranslation("Add a new time history load case.", "Ribbon")
                                    pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified time history load case.", "Ribbon")
                                    pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified time history load case.", "Ribbon")
                                    pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified time history load case.", "Ribbon")

                                Else
                                    bExists = StrComp(CurrentAnalysisCaseType, "MovingLoad", CompareMethod.Text)
                                    If bExists = 0 Then
                                        PanelImage = My.Resources.miItemLoadCase
                                        CurrentAnalysisCaseTypeText = GetTranslation("Moving Load", "Ribbon")
                                        pig.Items.Item("New").ToolTip = GetTranslation("Add a new moving load load case.", "Ribbon")
                                        pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified moving load load case.", "Ribbon")
                                        pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified moving load load case.", "Ribbon")
                                        pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified moving load load case.", "Ribbon")

                                    Else
                                        bExists = StrComp(CurrentAnalysisCaseType, "Buckling", CompareMethod.Text)
                                        If bExists = 0 Then
                                            PanelImage = My.Resources.miItemLoadCase
                                            CurrentAnalysisCaseTypeText = GetTranslation("Buckling", "Ribbon")
                                            pig.Items.Item("New").ToolTip = GetTranslation("Add a new buckling load case.", "Ribbon")
                                            pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified buckling load case.", "Ribbon")
                                            pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified buckling load case.", "Ribbon")
                                            pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified buckling load case.", "Ribbon")

                                        Else
                                            bExists = StrComp(CurrentAnalysisCaseType, "SteadyState", CompareMethod.Text)
                                            If bExists = 0 Then
                                                PanelImage = My.Resources.miItemLoadCase
                                                CurrentAnalysisCaseTypeText = GetTranslation("Steady State", "Ribbon")
                                                pig.Items.Item("New").ToolTip = GetTranslation("Add a new steady state load case.", "Ribbon")
                                                pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified steady state load case.", "Ribbon")
                                                pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified steady state load case.", "Ribbon")
                                                pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified steady state load case.", "Ribbon")

                                            Else
                                                bExists = StrComp(CurrentAnalysisCaseType, "PowerSpectralDensity", CompareMethod.Text)
                                                If bExists = 0 Then
                                                    PanelImage = My.Resources.miItemLoadCase
                                                    CurrentAnalysisCaseTypeText = GetTranslation("Power Spectral Density", "Ribbon")
                                                    pig.Items.Item("New").ToolTip = GetTranslation("Add a new power spectral density load case.", "Ribbon")
                                                    pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified power spectral density load case.", "Ribbon")
                                                    pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified power spectral density load case.", "Ribbon")
                                                    pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified power spectral density load case.", "Ribbon")
                                                Else
                                                    bExists = StrComp(CurrentAnalysisCaseType, "Hyperstatic", CompareMethod.Text)
                                                    If bExists = 0 Then
                                                        PanelImage = My.Resources.miItemLoadCase
                                                        CurrentAnalysisCaseTypeText = GetTranslation("Hyperstatic", "Ribbon")
                                                        pig.Items.Item("New").ToolTip = GetTranslation("Add a new hyperstatic load case.", "Ribbon")
                                                        pig.Items.Item("Copy").ToolTip = GetTranslation("Copy the specified hyperstatic load case.", "Ribbon")
                                                        pig.Items.Item("Modify").ToolTip = GetTranslation("Modify/show the specified hyperstatic load case.", "Ribbon")
                                                        pig.Items.Item("Delete").ToolTip = GetTranslation("Delete the specified hyperstatic load case.", "Ribbon")

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The title is the translated prefix, one space, then the type label; for "Modal" this
        ' gives "Load Cases - Modal" before translation.
        Lock = GetTranslation("Load Cases -", "Ribbon")
        CurrentAnalysisCaseTypeText = Space(1) & CurrentAnalysisCaseTypeText
        PanelText = Lock & CurrentAnalysisCaseTypeText

        Me.Ribbon1.Tabs.Item("Analysis").Panels.Item("LoadCases").Text = PanelText

        ' Fills the combo box with the filtered case names and the current selection, then sets
        ' the panel image chosen by the branch above.
        SetEditingPanelForCurrentItemType("Analysis", "LoadCases", NumberItems, ItemName, EditButtonText, CurrentCase, True, eMenuDropDownSortType.None, True)
        SetEditingPanelImagesForCurrentItemType("Analysis", "LoadCases", PanelImage)


        ' Stores whatever value CurrentCase holds after the editing panel call, so the field
        ' follows any change that call made to it.
        CurrentAnalysisCase = CurrentCase


        Dim OrbAppItem As RibbonButton

        Dim ConvertComboBox As Boolean = False

        ' Resets the count and array before reuse, so the ShowTree test below depends only on the
        ' unfiltered list fetched next.
        ConvertComboBox = False
        NumberItems = 0
        ReDim ItemName(NumberItems)
        Try
            CallBackObjectRibbon.RibbonCallBackBoolean("GetConvertCombos", ConvertComboBox)
            ' Asks for "AnalysisCasesAll" whatever the current filter is, so ShowTree stays
            ' enabled while any case exists, even if the filtered list is empty.
            CallBackObjectRibbon.RibbonCallBackStringArray("AnalysisCasesAll", NumberItems, ItemName)
        Catch ex As Exception
            ' If GetConvertCombos throws, the call after it is skipped, leaving ConvertCombos and
            ' ShowTree disabled through their False and 0 defaults.
            If xApplication.ProgramForRelease = False Then
                PgmMsgBox(ex)
            End If
        End Try


        RibbonPanel.Items.Item("ScheduleStages").Enabled = True
        ' ScheduleStages is always enabled here, while ConvertCombos follows the flag returned by
        ' the callback.
        RibbonPanel.Items.Item("ConvertCombos").Enabled = ConvertComboBox

        'set enabled
        RibbonPanel.Items.Item("ShowTree").Enabled = (NumberItems > 0)

        RibbonPanel = Nothing

        RibbonPanel = Me.Ribbon1.Tabs.Item("Analysis").Panels.Item("Bridge")
        RibbonPanel.Items.Item("BridgeResponse").Enabled = True
        RibbonPanel = Nothing

        ' The panel and its ModelLock button are given SetModelLockImage(True), while the
        ' quick-access button below uses SetModelLockImage(False).
        Me.Ribbon1.Tabs.Item("Analysis").Panels.Item("Lock").Image = Me.SetModelLockImage(True)

        RibbonPanel = Me.Ribbon1.Tabs.Item("Analysis").Panels.Item("Lock")
        RibbonPanel.Items.Item("ModelLock").Enabled = True
        RibbonPanel.Items.Item("ModelLock").Image = Me.SetModelLockImage(True)
        RibbonPanel = Nothing
        ' Looks up the quick-access lock button by key; the cast yields Nothing when no item is
        ' found, hence the check before setting its small image.
        OrbAppItem = CType(CType(Me.Ribbon1.QuickAccessToolbar.Items, RibbonItemCollection).Item("OrbQuickModelLock"), RibbonButton)

        If Not OrbAppItem Is Nothing Then
            OrbAppItem.SmallImage = Me.SetModelLockImage(False)
        End If

        Dim bNoRun As Boolean = False
        Dim bLastRunExists As Boolean = False
        Dim bModifyGeometry As Boolean = False
        Dim bResetGeometry As Boolean = False


        ' All four flags start False, and each callback overwrites one of them in order; if a call
        ' throws, that flag and the ones after it keep False.
        bNoRun = False
        bLastRunExists = False
        bModifyGeometry = False
        bResetGeometry = False
        Try
            CallBackObjectRibbon.RibbonCallBackBoolean("GetDisplayOnly", bNoRun)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetLastRunDetails", bLastRunExists)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetModifyGeometry", bModifyGeometry)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetResetGeometry", bResetGeometry)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                PgmMsgBox(ex)
            End If
        End Try

        RibbonPanel = Me.Ribbon1.Tabs.Item("Analysis").Panels.Item("Analyze")
        RibbonPanel.Items.Item("AnalysisOptions").Enabled = True
        ' RunAnalysis is the inverse of the display-only flag, so it stays enabled when
        ' GetDisplayOnly fails; LastRun, ModifyGeometry and ResetGeometry are disabled in that
        ' case.
        RibbonPanel.Items.Item("RunAnalysis").Enabled = Not bNoRun


        'set enabled
        RibbonPanel.Items.Item("LastRun").Enabled = bLastRunExists
        RibbonPanel = Nothing

        RibbonPanel = Me.Ribbon1.Tabs.Item("Analysis").Panels.Item("ShapeFinding")
        ' Shape-finding buttons follow their own callback flags independently; each can be enabled
        ' without the other.
        RibbonPanel.Items.Item("ModifyGeometry").Enabled = bModifyGeometry
        RibbonPanel.Items.Item("ResetGeometry").Enabled = bResetGeometry
        RibbonPanel = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilds the DesignRating tab: the load-combination combo box, then the Superstructure,
    ''' Seismic and Rating panels, using one list callback and ten Boolean callbacks.
    ''' </summary>
    Private Sub SetBridgeRibbonDesignRating(ByVal pw As Integer)

        Dim NumberItems As Integer
        Dim ItemName() As String

        NumberItems = 0
        ' Gives the callback a one-element array and a count of 0, so the combo box is filled with
        ' no names if the list call fails.
        ReDim ItemName(NumberItems)

        Dim bBridgeSuperDesignRequestsPossible As Boolean = False
        Dim bBridgeSuperDesignPossible As Boolean = False
        Dim bBridgeOptimizationPossible As Boolean = False
        Dim bBridgeSeismicDesignRequestsPossible As Boolean = False
        Dim bBridgeSeismicDesignPossible As Boolean = False
        Dim bBridgeSeismicReportPossible As Boolean = False
        Dim bBridgeRatingDesignRequestsPossible As Boolean = False
        Dim bBridgeRatingDesignPossible As Boolean = False
        Dim bBridgeRatingLicenseAvailable As Boolean = False
        Dim bBridgeRatingOptimizationPossible As Boolean = False

        ' Every flag starts False, so any panel button whose callback is not reached stays
        ' disabled.
        bBridgeSuperDesignRequestsPossible = False
        bBridgeSuperDesignPossible = False
        bBridgeOptimizationPossible = False
        bBridgeSeismicDesignRequestsPossible = False
        bBridgeSeismicDesignPossible = False
        bBridgeSeismicReportPossible = False
        bBridgeRatingDesignRequestsPossible = False
        bBridgeRatingDesignPossible = False
        bBridgeRatingLicenseAvailable = False
        bBridgeRatingOptimizationPossible = False


        Try
            ' The list call runs first in the same Try block; if it throws, none of the ten flag
            ' callbacks run and every flag-driven button below is disabled.
            CallBackObjectRibbon.RibbonCallBackStringArray("LoadCombinations", NumberItems, ItemName)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeSuperDesignRequestsPossible", bBridgeSuperDesignRequestsPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeSuperDesignPossible", bBridgeSuperDesignPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeOptimizationPossible", bBridgeOptimizationPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeSeismicDesignRequestsPossible", bBridgeSeismicDesignRequestsPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeSeismicDesignPossible", bBridgeSeismicDesignPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeSeismicDesignReportPossible", bBridgeSeismicReportPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeRatingDesignRequestsPossible", bBridgeRatingDesignRequestsPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeRatingDesignPossible", bBridgeRatingDesignPossible)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeRatingLicenseAvailable", bBridgeRatingLicenseAvailable)
            CallBackObjectRibbon.RibbonCallBackBoolean("GetBridgeRatingOptimizationPossible", bBridgeRatingOptimizationPossible)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                PgmMsgBox(ex)
            End If
        End Try


        ' CurrentCombo is passed as the current selection; AddDefaults is enabled regardless of
        ' how many combinations exist.
        SetEditingPanelForCurrentItemType("DesignRating", "LoadCombinations", NumberItems, ItemName, "LoadCombinationsComboBoxButton", CurrentCombo, True, eMenuDropDownSortType.None, True)
        Me.Ribbon1.Tabs.Item("DesignRating").Panels.Item("LoadCombinations").Items.Item("AddDefaults").Enabled = True

        Dim RibbonPanel As RibbonPanel

        RibbonPanel = Me.Ribbon1.Tabs.Item("DesignRating").Panels.Item("Superstructure")
        ' Preferences is always enabled for Superstructure and Seismic, while Requests, Run and
        ' Optimize or Report each follow one flag.
        RibbonPanel.Items.Item("Preferences").Enabled = True
        RibbonPanel.Items.Item("Requests").Enabled = bBridgeSuperDesignRequestsPossible
        RibbonPanel.Items.Item("RunSuper").Enabled = bBridgeSuperDesignPossible
        RibbonPanel.Items.Item("Optimize").Enabled = bBridgeOptimizationPossible
        RibbonPanel = Nothing

        RibbonPanel = Me.Ribbon1.Tabs.Item("DesignRating").Panels.Item("Seismic")
        RibbonPanel.Items.Item("Preferences").Enabled = True
        RibbonPanel.Items.Item("Requests").Enabled = bBridgeSeismicDesignRequestsPossible
        RibbonPanel.Items.Item("RunSeismic").Enabled = bBridgeSeismicDesignPossible
        RibbonPanel.Items.Item("Report").Enabled = bBridgeSeismicReportPossible
        RibbonPanel = Nothing

        RibbonPanel = Me.Ribbon1.Tabs.Item("DesignRating").Panels.Item("Rating")
        ' The license flag gates the whole Rating panel and its Preferences button. Requests and
        ' RunRating also need their own flags, e.g. license True and design requests False leaves
        ' Requests disabled.
        RibbonPanel.Enabled = bBridgeRatingLicenseAvailable
        RibbonPanel.Items.Item("Preferences").Enabled = bBridgeRatingLicenseAvailable
        RibbonPanel.Items.Item("Requests").Enabled = bBridgeRatingLicenseAvailable And bBridgeRatingDesignRequestsPossible
        RibbonPanel.Items.Item("RunRating").Enabled = bBridgeRatingLicenseAvailable And bBridgeRatingDesignPossible
        ' Optimize takes its state from the rating optimization flag alone, without being combined
        ' with the license flag.
        RibbonPanel.Items.Item("Optimize").Enabled = bBridgeRatingOptimizationPossible
        RibbonPanel = Nothing

    End Sub

#End Region

End Class
