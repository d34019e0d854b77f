' The MainForm partial links a host, reached through Interop Forms Toolkit attributes, to its MDI
' child windows. The two drawing methods find each ChildForm whose Text converts to the window
' number ipw and paint straight onto its pic control. The public RaiseEvent_ wrappers re-raise
' child input, close and menu notifications as events with the same arguments. Every method that
' catches errors shows them through PgmMsgBox only when xApplication.ProgramForRelease is False,
' and otherwise drops them silently. The form also stores a window count and a read-only less
' flag, sets button captions from translations, and enables or disables Ribbon1.
#Region "Imports"
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports ZenleLixGlobal
Imports ZenleLixWindowManagement
Imports ZenleLixMSFlexGrid

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Variables"
    ''' <summary>
    ''' Backing store for NumberWindows; the setter takes any Integer, including zero or negative
    ''' values, without checks.
    ''' </summary>
    Private m_NumberWindows As Integer

    ''' <summary>
    ''' Exposed through IsLess; nothing in this file assigns it, so it reads False unless changed by
    ''' code outside this file.
    ''' </summary>
    Private m_IsLess As Boolean
#End Region

#Region "Controls"

    ''' <summary>
    ''' Caption comes from GetTranslation in InitializeStrings.
    ''' </summary>
    Friend WithEvents cmdRunCancel As System.Windows.Forms.Button
    Friend WithEvents cmdRunMoreLess As System.Windows.Forms.Button
#End Region

#Region "Drawing"
    ''' <summary>
    ''' The attribute applies only to ClearModalFormFromVB6. The color is one packed ARGB Integer
    ''' with alpha in the top byte, so &amp;HFF0000FF is opaque blue, while 255 has alpha 0 and its
    ''' fill adds nothing visible to the freshly repainted pic.
    ''' </summary>
    <Microsoft.InteropFormTools.InteropFormMethod()> _
    Public Sub ClearModalFormFromVB6(ByVal ipw As Integer, ByVal color As Integer)
        Dim frm As System.Windows.Forms.Form
        Dim child As ChildForm
        Dim brush As SolidBrush
        Dim gr As Graphics
        Dim rect As RectangleF
        Try
            For Each frm In MdiChildren
                If TypeOf frm Is ChildForm Then
                    Try
                        child = CType(frm, ChildForm)
                        ' CInt throws when a child's Text is not numeric; the inner Catch handles
                        ' that child and the loop moves on. The loop does not stop at the first
                        ' match, so every child with the same number gets filled.
                        If CInt(child.Text) = ipw Then
                            ' What is drawn through CreateGraphics is not kept by the control.
                            ' The next repaint of pic draws over it, so pic is repainted first.
                            child.pic.Refresh()
                            gr = child.pic.CreateGraphics()
                            gr.SmoothingMode = SmoothingMode.AntiAlias
                            brush = New SolidBrush(System.Drawing.Color.FromArgb(color))
                            ' The rectangle uses the full Width and Height of pic starting at its
                            ' origin, so the single color covers the whole picture.
                            rect = New RectangleF(0.0F, 0.0F, CSng(child.pic.Width), CSng(child.pic.Height))
                            gr.FillRectangle(brush, rect)
                        End If
                    Catch ex As Exception
                        If Not xApplication.ProgramForRelease Then
                            PgmMsgBox(ex)
                        End If
                    End Try
                End If
            Next
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the clear method, pic is not refreshed first, so the quad is added on top of whatever
    ''' is shown and vanishes at pic's next repaint. Points are pic pixel coordinates joined in the
    ''' order given: (0,0),(10,0),(10,10),(0,10) fills a 10 by 10 square, and swapping the last two
    ''' points gives a crossed bow-tie shape.
    ''' </summary>
    Public Sub DrawQuadOnModalFormFromVB6(ByVal ipw As Integer, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, _
        ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, _
        ByVal x3 As Integer, ByVal y3 As Integer, ByVal x4 As Integer, ByVal y4 As Integer)
        Dim frm As System.Windows.Forms.Form
        Dim child As ChildForm
        Dim gr As Graphics
        Dim brush As SolidBrush
        Dim p1, p2, p3, p4 As PointF
        Dim pts() As PointF
        Try
            For Each frm In MdiChildren
                If TypeOf frm Is ChildForm Then
                    Try
                        child = CType(frm, ChildForm)
                        If CInt(child.Text) = ipw Then
                            gr = child.pic.CreateGraphics()
                            ' FromArgb throws ArgumentException if a, r, g or b is outside 0 to
                            ' 255; the inner Catch handles it and nothing is drawn on that child.
                            brush = New SolidBrush(System.Drawing.Color.FromArgb(a, r, g, b))
                            p1 = New PointF(CSng(x1), CSng(y1))
                            p2 = New PointF(CSng(x2), CSng(y2))
                            p3 = New PointF(CSng(x3), CSng(y3))
                            p4 = New PointF(CSng(x4), CSng(y4))
                            ' ReDim with upper bound 3 gives exactly four elements, indices 0 to
                            ' 3.
                            ReDim pts(3)
                            pts(0) = p1
                            pts(1) = p2
                            pts(2) = p3
                            pts(3) = p4
                            gr.FillPolygon(brush, pts)
                        End If
                    Catch ex As Exception
                        If Not xApplication.ProgramForRelease Then
                            PgmMsgBox(ex)
                        End If
                    End Try
                End If
            Next
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Each InteropFormEvent attribute marks only the declaration directly below it; here that is
    ''' MainMenuClicked, StatusBarAction and ChildFormMouseDown.
    ''' </summary>
    <Microsoft.InteropFormTools.InteropFormEvent()> _
    Public Event MainMenuClicked As MainMenu_Click
    <Microsoft.InteropFormTools.InteropFormEvent()> _
    Public Event StatusBarAction As StatusBar_Action


    'Child Form Events
    <Microsoft.InteropFormTools.InteropFormEvent()> _
    Public Event ChildFormMouseDown As ChildForm_MouseDown
    ''' <summary>
    ''' From here on, the events carry no InteropFormEvent attribute.
    ''' </summary>
    Public Event ChildFormMouseMove As ChildForm_MouseMove
    Public Event ChildFormMouseUp As ChildForm_MouseUp
    Public Event ChildFormMouseDblClick As ChildForm_MouseDblClick
    Public Event MdiFormDisposed As MdiForm_Disposed
    Public Event MdiFormClosing As MdiForm_Closing
    Public Event ChildFormClicked As ChildForm_Clicked
    Public Event ChildFormClosed As ChildForm_Closed
    Public Event ChildFormMouseWheel As ChildForm_MouseWheel
    Public Event ChildFormKeyDown As ChildForm_KeyDown
    Public Event ChildFormKeyUp As ChildForm_KeyUp
    Public Event ChildFormKeyPress As ChildForm_KeyPress
    'MainForm
    Public Event CboUnitsSelectedIndexChanged As CboUnits_SelectedIndexChanged
    Public Event CboCSysSelectedIndexChanged As CboCsys_SelectedIndexChanged

    'RunForm
    Public Event cmdVectorDownClicked As cmdVectorDown_Clicked
    Public Event cmdVectorUpClicked As cmdVectorUp_Clicked
    Public Event cmdAnimationClicked As cmdAnimation_Clicked
    Public Event cmdRunCancelClicked As cmdRunCancel_Clicked

#End Region
    'Menu_Click
    Private Sub msMain_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles msMain.ItemClicked
        Try
            ' String.Format with only a format string returns the text unchanged, but text
            ' containing a brace such as "{x" throws FormatException, which the Catch handles. The
            ' "ddb" filter in RaiseEvent_MainMenuClicked is not applied on this path.
            RaiseEvent MainMenuClicked(String.Format(e.ClickedItem.Text))
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub

#Region "EventHandlers"
    'ForParent
    Public Sub RaiseEvent_ChildFormMouseDown(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, _
        ByVal Xsingle As Single, ByVal ysingle As Single)
        ' RaiseEvent runs handlers one after another on this thread, so an exception from a
        ' handler lands in this Catch and any handlers after it are skipped.
        Try
            RaiseEvent ChildFormMouseDown(ipw, Button, Shift, Xsingle, ysingle)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Same pass-through as MouseDown: arguments go out unchanged, with no coordinate conversion.
    ''' </summary>
    Public Sub RaiseEvent_ChildFormMouseMove(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, _
        ByVal Xsingle As Single, ByVal ysingle As Single)
        Try
            RaiseEvent ChildFormMouseMove(ipw, Button, Shift, Xsingle, ysingle)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub
    Public Sub RaiseEvent_ChildFormMouseUp(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, _
        ByVal Xsingle As Single, ByVal ysingle As Single)
        Try
            RaiseEvent ChildFormMouseUp(ipw, Button, Shift, Xsingle, ysingle)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try

    End Sub
    Public Sub RaiseEvent_ChildFormMouseDblClick(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, _
        ByVal Xsingle As Single, ByVal ysingle As Single)
        Try
            RaiseEvent ChildFormMouseDblClick(ipw, Button, Shift, Xsingle, ysingle)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Raises ChildFormClicked with only the window number, no button or position.
    ''' </summary>
    Public Sub RaiseEvent_MouseClicked(ByVal ipw As Integer)
        Try
            RaiseEvent ChildFormClicked(ipw)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The parameters are ByRef, so a handler's changes to the counts or arrays reach the caller
    ''' only as far as the ChildForm_Closed delegate also declares them ByRef.
    ''' </summary>
    Public Sub RaiseEvent_ChildFormClosed(ByRef PreviousNumberWindows As Integer, ByRef PreviousWindowsTags() As String, ByRef NumberWindows As Integer, ByRef WindowsTags() As String)
        Try
            RaiseEvent ChildFormClosed(PreviousNumberWindows, PreviousWindowsTags, NumberWindows, WindowsTags)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The wheel delta is passed on as a Double without scaling.
    ''' </summary>
    Public Sub RaiseEvent_ChildFormMouseWheel(ByVal ipw As Integer, ByVal shift As Integer, ByVal xsingle As Single, ByVal ysingle As Single, ByVal delta As Double)
        Try
            RaiseEvent ChildFormMouseWheel(ipw, shift, xsingle, ysingle, delta)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Key code and shift state arrive as Short and are passed through unchanged.
    ''' </summary>
    Public Sub RaiseEvent_ChildFormKeyDown(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
        Try
            RaiseEvent ChildFormKeyDown(Ipw, KeyCode, Shift)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub
    Public Sub RaiseEvent_ChildFormKeyUp(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
        Try
            RaiseEvent ChildFormKeyUp(Ipw, KeyCode, Shift)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same KeyCode and Shift signature as KeyDown and KeyUp rather than a character.
    ''' </summary>
    Public Sub RaiseEvent_ChildFormKeyPress(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
        Try
            RaiseEvent ChildFormKeyPress(Ipw, KeyCode, Shift)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub

    'ForMainMenu

    Public Sub RaiseEvent_MainMenuClicked(ByVal ToolName As String)
        Try
            ' The tool name "ddb" returns before the event is raised; every other name, including
            ' an empty string, is forwarded.
            Select Case ToolName
                Case "ddb"
                    Return
            End Select
            RaiseEvent MainMenuClicked(ToolName)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub


#End Region

#Region "Properties"
    ''' <summary>
    ''' Read-only to callers; backed by m_IsLess.
    ''' </summary>
    Public ReadOnly Property IsLess() As Boolean
        Get
            Return m_IsLess
        End Get
    End Property
    ''' <summary>
    ''' Plain get and set over m_NumberWindows, with no side effects on the child windows.
    ''' </summary>
    Public Property NumberWindows() As Integer
        Get
            NumberWindows = m_NumberWindows
        End Get
        Set(ByVal Value As Integer)
            m_NumberWindows = Value
        End Set
    End Property
#End Region

    Private Sub toolBarButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolBarButtonNew.Click

    End Sub

#Region "Initialize"
    ''' <summary>
    ''' Looks up keys "Less" and "Cancel" in section "MainForm"; the more/less caption is set to
    ''' Less without reading m_IsLess.
    ''' </summary>
    Public Sub InitializeStrings()
        Try
            cmdRunMoreLess.Text = GetTranslation("Less", "MainForm")
            cmdRunCancel.Text = GetTranslation("Cancel", "MainForm")
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try
    End Sub


#End Region

#Region "Enable/Disable"

    ''' <summary>
    ''' Enabling or disabling the Ribbon1 control also affects every item it hosts, since child
    ''' controls of a disabled WinForms control take no input.
    ''' </summary>
    Public Sub GUIEnable()
        Ribbon1.Enabled = True
    End Sub
    Public Sub GUIDisable()
        Ribbon1.Enabled = False
    End Sub

#End Region

End Class
