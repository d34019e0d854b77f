' Declares the controls of the main application window, a Form subclass, as fields: a menu strip
' with its top-level items, several tool strips, a ribbon with its tabs, a docking panel, a help
' provider and an image list. Every field is declared WithEvents, so any method of the class can
' handle its events with a Handles clause. The Friend fields can be reached from elsewhere in the
' assembly, while the Private ones stay inside the class.
Imports System.Windows.Forms


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Being Private, the image list and the toolbar buttons can only be reached from inside
    ''' MainForm.
    ''' </summary>
    Private WithEvents imageList As System.Windows.Forms.ImageList

    ''' <summary>
    ''' The main tool strip holds the ToolStripButton and ToolStripSeparator fields declared just
    ''' below it.
    ''' </summary>
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Private WithEvents toolBarButtonNew As System.Windows.Forms.ToolStripButton
    Private WithEvents toolBarButtonOpen As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The two separators split the buttons into three groups: new and open, the window buttons,
    ''' and the two layout buttons.
    ''' </summary>
    Private WithEvents toolBarButtonSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents toolBarButtonSolutionExplorer As System.Windows.Forms.ToolStripButton
    Private WithEvents toolBarButtonPropertyWindow As System.Windows.Forms.ToolStripButton
    Private WithEvents toolBarButtonToolbox As System.Windows.Forms.ToolStripButton
    Private WithEvents toolBarButtonOutputWindow As System.Windows.Forms.ToolStripButton
    Private WithEvents toolBarButtonTaskList As System.Windows.Forms.ToolStripButton
    Private WithEvents toolBarButtonSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents toolBarButtonLayoutByCode As System.Windows.Forms.ToolStripButton
    Private WithEvents toolBarButtonLayoutByXml As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' The dock panel is typed from the CSIForm library and the ribbon from CSIRibbon, not from
    ''' Windows Forms.
    ''' </summary>
    Friend WithEvents dockPanel As CSIForm.DockPanel
    Friend WithEvents Ribbon1 As CSIRibbon.Ribbon

    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Each of these tool strips is a separate ToolStrip, so each one can be shown, hidden or
    ''' placed on its own.
    ''' </summary>
    Friend WithEvents tsDesign As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAssignPoint As System.Windows.Forms.ToolStrip

    Friend WithEvents ddb As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsAssignLine As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAssignArea As System.Windows.Forms.ToolStrip
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Each top-level menu item, from File to Help, is a ToolStripMenuItem belonging to msMain.
    ''' </summary>
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAnalyze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents r As CSIRibbon.RibbonTab
    ''' <summary>
    ''' tabEdit through tabHelp use the same names as mnuEdit through mnuHelp, so each ribbon tab
    ''' matches a menu item.
    ''' </summary>
    Friend WithEvents tabEdit As CSIRibbon.RibbonTab
    Friend WithEvents tabView As CSIRibbon.RibbonTab
    Friend WithEvents tabDefine As CSIRibbon.RibbonTab
    Friend WithEvents tabDraw As CSIRibbon.RibbonTab
    Friend WithEvents tabSelect As CSIRibbon.RibbonTab
    Friend WithEvents tabAssign As CSIRibbon.RibbonTab
    Friend WithEvents tabAnalyze As CSIRibbon.RibbonTab
    Friend WithEvents tabDisplay As CSIRibbon.RibbonTab
    Friend WithEvents tabDesign As CSIRibbon.RibbonTab
    Friend WithEvents tabOptions As CSIRibbon.RibbonTab
    Friend WithEvents tabTools As CSIRibbon.RibbonTab
    Friend WithEvents tabHelp As CSIRibbon.RibbonTab
    ''' <summary>
    ''' The Bridge menu item, ribbon tab and tool strip are declared together and follow the same
    ''' menu, tab and strip naming as the rest.
    ''' </summary>
    Friend WithEvents mnuBridge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabBridge As CSIRibbon.RibbonTab
    Friend WithEvents tsBridge As System.Windows.Forms.ToolStrip
End Class
