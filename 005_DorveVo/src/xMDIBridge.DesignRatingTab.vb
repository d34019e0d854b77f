' Builds the design and rating part of the ribbon by appending four panels to the tab passed in,
' in this order: load combinations, superstructure design, seismic design and load rating. Every
' caption and tooltip goes through xForm.GetTranslation with the "Ribbon" context. Each element
' also gets a Name, an AltKey and an image from the project resources. The load combination panel
' receives its editing controls from AddEditingDataToPanel before its own separator and Add
' Defaults button are appended.
Option Strict Off
Option Explicit On

Imports ZENLELIXForm
Imports ZENLELIXRibbon

Partial Public Class xMDIBridge

    ''' <summary>
    ''' Adds panels to the caller's tab and returns True. No statement in the body sets the result
    ''' to False, so a caller only sees success unless an exception escapes.
    ''' </summary>
    Private Shared Function LoadTabDesignRating(ByVal tab As RibbonTab) As Boolean

        ' Indexes 1 through 6 receive the translated texts passed to AddEditingDataToPanel.
        ' Indexes 0 and 7 are left Nothing.
        Dim help(7) As String

        'Load combinations
        '---------------------------------------------------------------
        Dim pnl As New RibbonPanel
        ' The panel caption and the title of its more-button tooltip use the same translated text.
        pnl.Text = xForm.GetTranslation("Load Combinations", "Ribbon")
        pnl.Name = "LoadCombinations"
        ' Key tips start with a panel letter: EC here, and S, M and R as the first letter of every
        ' button key in the superstructure, seismic and rating panels.
        pnl.AltKey = "EC"
        ' Only this panel gives its more button a title and tooltip. The other three set
        ' ButtonMoreVisible to False.
        pnl.ButtonMoreToolTipTitle = xForm.GetTranslation("Load Combinations", "Ribbon")
        pnl.ButtonMoreToolTip = xForm.GetTranslation("Show the Load Combinations form.", "Ribbon")
        pnl.Image = My.Resources.miLoadCombination32

        ' Entries 1 to 4 describe add, copy, modify and delete. Entry 5 labels the current
        ' combination, and entry 6 says copy, modify and delete act on it. AddEditingDataToPanel
        ' receives them in this array order.
        help(1) = xForm.GetTranslation("Add a new load combination.", "Ribbon")
        help(2) = xForm.GetTranslation("Copy the specified load combination.", "Ribbon")
        help(3) = xForm.GetTranslation("Modify/show the specified load combination.", "Ribbon")
        help(4) = xForm.GetTranslation("Delete the specified load combination.", "Ribbon")
        help(5) = xForm.GetTranslation("Current Load Combination", "Ribbon")
        help(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the load combination specified here.", "Ribbon")
        ' The editing items go in before the separator and the Add Defaults button, so they come
        ' first in pnl.Items.
        AddEditingDataToPanel(pnl, help, "C", "B", My.Resources.miItemLoadCombination)

        Dim sep As New RibbonSeparator
        pnl.Items.Add(sep)

        Dim btn As New RibbonButton
        btn.Text = xForm.GetTranslation("Add Defaults", "Ribbon")
        btn.Name = "AddDefaults"
        btn.AltKey = "D"
        ' Medium is the smallest size this button may shrink to, and every button on the tab sets
        ' the same minimum.
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Image = My.Resources.miAddDefaultCombinations32
        btn.ToolTipTitle = xForm.GetTranslation("Add Defaults", "Ribbon")
        btn.ToolTip = xForm.GetTranslation("Add default load combinations.", "Ribbon")
        pnl.Items.Add(btn)
        ' The first panel is appended only after all its items are in place.
        tab.Panels.Add(pnl)

        'Superstructure Design
        '---------------------------------------------------------------
        pnl = New RibbonPanel
        ' pnl, btn and sep are reassigned to new instances for each element. Because of this,
        ' setting properties for the next item never alters one that was already added.
        pnl.Text = xForm.GetTranslation("Superstructure Design", "Ribbon")
        pnl.Name = "Superstructure"
        pnl.ButtonMoreVisible = False
        pnl.Image = My.Resources.miSuperstructureRunDesign32

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Preferences", "Ribbon")
        btn.Name = "Preferences"
        ' In this panel the Preferences, Requests, Run and Optimize keys share the S prefix and
        ' differ by their second letter.
        btn.AltKey = "SP"
        btn.Image = My.Resources.miSuperstructureDesignPreferences32
        btn.ToolTip = xForm.GetTranslation("Modify/show superstructure design preferences.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Design Requests", "Ribbon")
        btn.Name = "Requests"
        btn.AltKey = "SQ"
        btn.Image = My.Resources.miSuperstructureDesignRequests32
        btn.ToolTip = xForm.GetTranslation("Define superstructure design requests.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        ' This separator divides the two setup buttons from the run and optimize buttons.
        sep = New RibbonSeparator
        pnl.Items.Add(sep)

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Run Super", "Ribbon")
        btn.Name = "RunSuper"
        btn.AltKey = "SR"
        ' The Run Super button shows the same resource image as the panel itself.
        btn.Image = My.Resources.miSuperstructureRunDesign32
        btn.ToolTip = xForm.GetTranslation("Run the superstructure design requests.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        ' The name Optimize recurs in the Load Rating panel. Here it carries AltKey SO and a
        ' design tooltip rather than a rating one.
        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Optimize", "Ribbon")
        btn.Name = "Optimize"
        btn.AltKey = "SO"
        btn.Image = My.Resources.miOptimize32
        btn.ToolTip = xForm.GetTranslation("Interactively optimize steel girder design.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        tab.Panels.Add(pnl)

        'Seismic Design
        '---------------------------------------------------------------
        pnl = New RibbonPanel
        ' This panel has no Optimize button. Instead, a second separator sets a Report button
        ' apart after Run Seismic.
        pnl.Text = xForm.GetTranslation("Seismic Design", "Ribbon")
        pnl.Name = "Seismic"
        pnl.ButtonMoreVisible = False
        pnl.Image = My.Resources.miSeismicRunDesign32

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Preferences", "Ribbon")
        ' The names Preferences and Requests repeat across panels. Only the panel together with
        ' the button name tells such buttons apart.
        btn.Name = "Preferences"
        btn.AltKey = "MP"
        btn.Image = My.Resources.miSeismicDesignPreferences32
        btn.ToolTip = xForm.GetTranslation("Modify/show seismic design preferences.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Design Requests", "Ribbon")
        btn.Name = "Requests"
        btn.AltKey = "MQ"
        btn.Image = My.Resources.miSeismicDesignRequests32
        btn.ToolTip = xForm.GetTranslation("Define seismic design requests.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        sep = New RibbonSeparator
        pnl.Items.Add(sep)

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Run Seismic", "Ribbon")
        btn.Name = "RunSeismic"
        btn.AltKey = "MR"
        btn.Image = My.Resources.miSeismicRunDesign32
        btn.ToolTip = xForm.GetTranslation("Run the seismic design requests.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        ' The second separator places Report in its own group at the end of the seismic panel.
        sep = New RibbonSeparator
        pnl.Items.Add(sep)

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Report", "Ribbon")
        btn.Name = "Report"
        btn.AltKey = "MT"
        btn.Image = My.Resources.miSeismicReport32
        btn.ToolTip = xForm.GetTranslation("Create seismic design report.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        tab.Panels.Add(pnl)

        'Load Rating
        '--------------------------------------------------------------
        pnl = New RibbonPanel
        ' Load Rating repeats the superstructure layout: Preferences, Requests, separator, Run,
        ' Optimize, with keys starting with R.
        pnl.Text = xForm.GetTranslation("Load Rating", "Ribbon")
        pnl.Name = "Rating"
        pnl.ButtonMoreVisible = False
        pnl.Image = My.Resources.miLoadRatingRun32

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Preferences", "Ribbon")
        btn.Name = "Preferences"
        btn.AltKey = "RP"
        btn.Image = My.Resources.miLoadRatingPreferences32
        btn.ToolTip = xForm.GetTranslation("Modify/show load rating preferences.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Rating Requests", "Ribbon")
        btn.Name = "Requests"
        btn.AltKey = "RQ"
        btn.Image = My.Resources.miLoadRatingRequests32
        btn.ToolTip = xForm.GetTranslation("Define load rating requests.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        sep = New RibbonSeparator
        pnl.Items.Add(sep)

        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Run Rating", "Ribbon")
        btn.Name = "RunRating"
        btn.AltKey = "RR"
        btn.Image = My.Resources.miLoadRatingRun32
        btn.ToolTip = xForm.GetTranslation("Run the load rating requests.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        ' This Optimize button shares the miOptimize32 image with the superstructure one but has
        ' key RO and a rating tooltip.
        btn = New RibbonButton
        btn.MinSizeMode = RibbonElementSizeMode.Medium
        btn.Text = xForm.GetTranslation("Optimize", "Ribbon")
        btn.Name = "Optimize"
        btn.AltKey = "RO"
        btn.Image = My.Resources.miOptimize32
        btn.ToolTip = xForm.GetTranslation("Interactively optimize steel girder rating.", "Ribbon")
        btn.Style = RibbonButtonStyle.Normal
        pnl.Items.Add(btn)

        ' The fourth and last panel is appended, after which the function reports success.
        tab.Panels.Add(pnl)
        LoadTabDesignRating = True
    End Function

End Class
