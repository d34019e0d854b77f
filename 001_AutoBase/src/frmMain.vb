' Declares the controls and shared state of the main window, which holds data grids, group boxes,
' buttons, picture boxes, menu items and a ZedGraph chart, along with a load flag, a connection
' object and Excel interop handles that other code can read because they are public. The
' constructor calls InitializeComponent before anything else. Dispose releases the components
' container and then always hands off to the base form.
Imports SAP2000v16
Imports ZedGraph
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field holds a control reference, so methods with a matching Handles clause
    ''' get that control's events, and assigning a new object to the field moves those handlers to
    ''' it.
    ''' </summary>
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridStiff As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents txtHcol As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Z1 is the only ZedGraphControl declared here, so it is the one chart surface on the form.
    ''' </summary>
    Friend WithEvents Z1 As ZedGraph.ZedGraphControl
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridFp As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnL As System.Windows.Forms.Button
    Friend WithEvents btnR As System.Windows.Forms.Button
    Friend WithEvents btnLBot As System.Windows.Forms.Button
    Friend WithEvents btnRBot As System.Windows.Forms.Button
    Friend WithEvents btnCBot As System.Windows.Forms.Button
    Friend WithEvents btnC As System.Windows.Forms.Button
    Friend WithEvents btnLTop As System.Windows.Forms.Button
    Friend WithEvents btnRTop As System.Windows.Forms.Button
    Friend WithEvents btnCTop As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PicDXF As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' VB allows Unicode letters in identifiers, so these menu item names are valid as they stand,
    ''' and renaming one also means updating any Handles clause that refers to it.
    ''' </summary>
    Friend WithEvents مدلسازیToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents تولیدمدلاجزاءمحدودToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents تحلیلتنشفشاریبتنToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ChkV As System.Windows.Forms.CheckBox
    Friend WithEvents اعتبارسنجیToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents NumRow As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label25 As System.Windows.Forms.Label

    ''' <summary>
    ''' A Boolean field starts as False, so any reader sees False until some code sets this flag.
    ''' </summary>
    Public AfterLoad As Boolean
    ''' <summary>
    ''' This field starts as Nothing, so it must be assigned before any member is called on it.
    ''' </summary>
    Public Connection As clsConnection

    ''' <summary>
    ''' These Excel objects are kept at form level so that one application, workbook and worksheet
    ''' stay reachable across calls. Each one is Nothing until assigned.
    ''' </summary>
    Public xlApp As Excel.Application
    Public xlWorkBook As Excel.Workbook
    Public xlWorkSheet As Excel.Worksheet

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor by default. The control
    ''' fields stay Nothing until InitializeComponent has run.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The disposing flag is True only for an explicit Dispose call, so managed objects are
            ' not touched during finalization. The components container can also be Nothing, which
            ' is why it is checked.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed on so that the base form releases its window
            ' handle and child controls in step with the container.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
