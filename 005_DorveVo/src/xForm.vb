' Shared helpers for the program's Windows Forms dialogs: scaling layouts designed at 96 dpi to
' the screen's DPI, centering and styling dialogs, wiring keyboard, close and help handlers, and
' disabling controls for view-only use. InitializeDPIScale fills the shared scale factors that
' CenterForm and StandardForm multiply into every size and position, so it must run first;
' xApplication.InitializeProgram calls it at start-up. CenterForm sets the shared CloseButton
' flag. DoFormOK and DoFormCancelled clear that flag and Form_FormClosed reads it, which decides
' whether closing a dialog runs its cancel handler, while FormCancelled carries the outcome back
' to the caller. Other helpers translate UI text from an XML resource file beside the executable,
' change property-grid attributes by reflection, and build bitmaps by screen copy, overlay and
' color-keyed transparency.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Xml

Public Class xForm

    ''' <summary>
    ''' Equals the screen DPI divided by 96 and stays 0 until InitializeDPIScale runs, so a form
    ''' scaled before then would have every scaled size and position multiplied by zero.
    ''' </summary>
    Private Shared m_dpi_ScaleX As Double
    Private Shared m_dpi_ScaleY As Double
    ''' <summary>
    ''' Outcome of the latest close made through DoFormOK (False) or DoFormCancelled (True). There
    ''' is one shared value for all forms, so it reflects only the most recent such close.
    ''' </summary>
    Private Shared m_FormCancelled As Boolean
    ''' <summary>
    ''' True from CenterForm until DoFormOK or DoFormCancelled clears it. Form_FormClosed treats a
    ''' close that finds it still True as a cancel and runs the form's cmdCancel_Click. One flag
    ''' serves every open dialog.
    ''' </summary>
    Private Shared m_CloseButton As Boolean

    Public Const SortChar As String = ChrW(31) + " "


    Declare Function GetDC Lib "USER32" (ByVal hWnd As Integer) As Integer
    Declare Function GetDeviceCaps Lib "gdi32" (ByVal hDC As Integer, ByVal iCapabilitiy As Integer) As Integer
    Declare Function ReleaseDC Lib "USER32" (ByVal hWnd As Integer, ByVal hDC As Integer) As Integer
    ''' <summary>
    ''' Copies a rectangle of pixels from one device context to another. GetImageFromGraphicsDirect
    ''' uses it to grab part of a Graphics surface into a bitmap.
    ''' </summary>
    Declare Auto Function BitBlt Lib "GDI32.DLL" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

    ''' <summary>
    ''' Set by InitializeDPIScale. A value written through this setter applies to every form that
    ''' CenterForm scales afterwards.
    ''' </summary>
    Public Shared Property dpi_ScaleX As Double
        Get
            Return m_dpi_ScaleX
        End Get
        Set(value As Double)
            m_dpi_ScaleX = value
        End Set
    End Property

    Public Shared Property dpi_ScaleY As Double
        Get
            Return m_dpi_ScaleY
        End Get
        Set(value As Double)
            m_dpi_ScaleY = value
        End Set
    End Property

    Public Shared Property FormCancelled As Boolean
        Get
            Return m_FormCancelled
        End Get
        Set(value As Boolean)
            m_FormCancelled = value
        End Set
    End Property

    Public Shared Property CloseButton As Boolean
        Get
            Return m_CloseButton
        End Get
        Set(value As Boolean)
            m_CloseButton = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the full text as a tool tip only when it does not fit. For example, a 120-pixel-wide
    ''' box holding text that measures 130 pixels gets the tool tip, while text measuring 100 pixels
    ''' clears it. Exceptions, such as a missing tool tip or combo box, are swallowed.
    ''' </summary>
    Public Shared Function ToolTipComboBox(ByRef MyToolTip As ToolTip, ByRef cboBox As ComboBox) As Boolean
        Dim size As Size

        Try
            size = TextRenderer.MeasureText(cboBox.Text, cboBox.Font)
            ' Text is treated as fitting only when it is at most one pixel narrower than the
            ' control; an empty string clears any previous tool tip.
            If size.Width > (cboBox.Width - 1) Then
                MyToolTip.SetToolTip(cboBox, cboBox.Text)
            Else
                MyToolTip.SetToolTip(cboBox, "")
            End If
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Same fit test and clearing rule as ToolTipComboBox, applied to a TextBox.
    ''' </summary>
    Public Shared Function ToolTipTextBox(ByRef MyToolTip As ToolTip, ByRef txtBox As TextBox) As Boolean
        Dim size As Size

        Try
            size = TextRenderer.MeasureText(txtBox.Text, txtBox.Font)
            If size.Width > (txtBox.Width - 1) Then
                MyToolTip.SetToolTip(txtBox, txtBox.Text)
            Else
                MyToolTip.SetToolTip(txtBox, "")
            End If
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Looks InText up under the MainNode section of the language XML file.
    ''' GetTranslationFromXMLFile returns InText unchanged whenever no usable translation is found.
    ''' </summary>
    Public Shared Function GetTranslation(ByVal InText As String, ByVal MainNode As String) As String
        Return GetTranslationFromXMLFile(InText, MainNode)
    End Function

    ''' <summary>
    ''' For non-string input the value is converted to String by late binding and returned with no
    ''' lookup at all, so text arriving through this overload is never translated.
    ''' </summary>
    Public Shared Function GetTranslation(ByVal InText As Object, ByVal MainNode As String) As String
        Dim x As String
        x = InText
        Return x
    End Function

    ''' <summary>
    ''' Scales, centers and styles a dialog and hooks the shared handlers. It must be called once
    ''' per form, because each call multiplies the current size again: a 400-pixel width at factor
    ''' 1.25 becomes 500, and then 625 on a second call.
    ''' </summary>
    Public Shared Function CenterForm(ByRef X As System.Windows.Forms.Form, Optional ByVal KeepInvisible As Boolean = False, Optional ByVal AddKeyPressHandler As Boolean = True _
                                      , Optional ByVal AddFormClosedHandler As Boolean = True, Optional ByVal AddHelpButtonClickedHandler As Boolean = True) As Boolean

        ' The form stays hidden while it and its controls are resized and moved, and it is shown
        ' again only when KeepInvisible is False.
        X.Visible = False
        X.Width = X.Width * dpi_ScaleX
        X.Height = X.Height * dpi_ScaleY
        ' Centering uses the primary screen's working area after scaling. Example: a
        ' 1920-pixel-wide area and a 500-pixel form give Left = (1920 - 500) / 2 = 710.
        X.Left = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - X.Width) / 2
        X.Top = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - X.Height) / 2

        ' The icon follows the program name reported by the main form; the second branch and the
        ' fallback use the same resource.
        If xApplication.MDIMe.ProgramName = "ZenleLixBridge" Then
            X.Icon = My.Resources.ZenleLixBridge
        ElseIf xApplication.MDIMe.ProgramName = "SAP2000" Then
            X.Icon = My.Resources.Sap2k1
        Else
            X.Icon = My.Resources.Sap2k1
        End If


        ' Arms the shared flag so that any close not made through DoFormOK or DoFormCancelled is
        ' handled as a cancel by Form_FormClosed.
        xForm.CloseButton = True
        X.ControlBox = True
        X.MaximizeBox = False
        X.MinimizeBox = False
        ' Windows Forms shows the help button only when both the maximize and minimize boxes are
        ' off, which the two lines above ensure.
        X.HelpButton = True

        ' Scales and restyles every child control recursively, using the same DPI factors as the
        ' form itself.
        xForm.StandardForm(CType(X, Control))

        If KeepInvisible = False Then
            X.Visible = True
        End If

        ' Handlers are added on each call, so a second CenterForm call on the same form makes each
        ' event run its handler twice.
        If AddKeyPressHandler = True Then AddHandler X.KeyPress, AddressOf xForm.Form_KeyPress
        If AddFormClosedHandler = True Then AddHandler X.FormClosed, AddressOf xForm.Form_FormClosed
        If AddHelpButtonClickedHandler = True Then AddHandler X.HelpButtonClicked, AddressOf xForm.Form_HelpButtonClicked


    End Function

    ''' <summary>
    ''' Walks a container's controls and multiplies sizes and positions by the DPI factors, type by
    ''' type, also setting colors and a few per-type options. Positions are relative to the
    ''' container, so each call scales only its direct children and recursion handles deeper levels.
    ''' </summary>
    Private Shared Function StandardForm(ByRef parent As Control) As Boolean

        ' Resizes the form from 96 dpi (how SAP2000 is formatted) to the current
        ' system DPI.

        Dim mCommandName As Button
        ' Height of a single-line control in the 96-dpi designs. Buttons and bordered labels of
        ' exactly this height receive the height of a DropDownList combo box created at the
        ' current DPI instead of a scaled height.
        Dim DefaultItemHeight As Integer = 22

        ' Height of the comboboxes is set at design time.  I would like to use whatever
        ' the design DPI height is, but I'm forcing it to be a particular number or what
        ' is desired at the system DPI.

        Dim cboDefault As New ComboBox
        Dim panel As Panel
        ' A DropDownList combo box sizes itself from its font, so cboDefault.Size.Height is the
        ' reference height for 22-pixel buttons, bordered labels and grid rows.
        cboDefault.DropDownStyle = ComboBoxStyle.DropDownList
        Dim textBox1 As Control
        Dim mDataGridName As DataGrid
        Dim mDataGridView As DataGridView
        Dim mGroupBoxName As GroupBox
        Dim SDHscrollBar As HScrollBar
        Dim numItems As Integer
        Dim mLabelName As Label, mlstbox As ListBox, numInTab As NumericUpDown
        Dim mOptionName As RadioButton
        Dim mPictureBox As PictureBox
        Dim txtBox As RichTextBox
        Dim SDTab As TabControl
        Dim tbar As TrackBar
        Dim tView As TreeView, txtName As TextBox
        Dim sdVscrollBar As VScrollBar
        Dim mChkbxName As CheckBox
        Dim mNavigator As BindingNavigator
        Dim mCboName As ComboBox
        Dim myPadding As System.Windows.Forms.Padding

        ' Each TryCast below matches its type and any type derived from it; a TabPage, for
        ' instance, is a Panel, so it is handled by the Panel branch.
        For Each textBox1 In parent.Controls           ' Loop over all controls

            mGroupBoxName = TryCast(textBox1, GroupBox)         ' Find the GroupBoxes
            If Not mGroupBoxName Is Nothing Then
                With mGroupBoxName
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .ForeColor = Color.DarkBlue
                End With
            End If

            panel = TryCast(textBox1, Panel)         ' Find the Panels
            If Not panel Is Nothing Then
                With panel
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .ForeColor = Color.DarkBlue
                End With
            End If

            mCommandName = TryCast(textBox1, Button)      ' Find the Button
            If Not mCommandName Is Nothing Then
                With mCommandName
                    .Width = .Width * dpi_ScaleX
                    ' Example at factor 1.25 with a 26-pixel reference height: a 22-pixel button
                    ' becomes 26, a button already 26 high is left alone, and a 30-pixel button
                    ' becomes 37.5, which is stored as 38.
                    If .Height = DefaultItemHeight Then
                        .Height = cboDefault.Size.Height
                    ElseIf .Height <> cboDefault.Size.Height Then
                        .Height = .Height * dpi_ScaleY
                    End If
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .UseVisualStyleBackColor = True
                    .ForeColor = SystemColors.ControlText
                End With
            End If

            mOptionName = TryCast(textBox1, RadioButton)   ' Find the RadioButtons
            If Not mOptionName Is Nothing Then
                With mOptionName
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .ForeColor = SystemColors.ControlText
                End With
            End If

            mChkbxName = TryCast(textBox1, CheckBox)       ' Find the CheckBoxes
            If Not mChkbxName Is Nothing Then
                With mChkbxName
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .ForeColor = SystemColors.ControlText
                End With
            End If

            mCboName = TryCast(textBox1, ComboBox)   ' Find the Comboboxes
            If Not mCboName Is Nothing Then
                ' Height is not changed here; the combo box derives it from its font.
                With mCboName
                    .Width = .Width * dpi_ScaleX
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .ForeColor = SystemColors.ControlText
                End With
            End If

            mLabelName = TryCast(textBox1, Label)    ' Find the Label
            If Not mLabelName Is Nothing Then
                With mLabelName
                    .Width = .Width * dpi_ScaleX
                    ' Bordered labels follow the button height rule except that one already at the
                    ' reference height is still scaled. Borderless labels always have their height
                    ' scaled.
                    If .BorderStyle <> BorderStyle.None Then
                        If .Height = DefaultItemHeight Then
                            .Height = cboDefault.Size.Height
                        Else
                            .Height = .Height * dpi_ScaleY
                        End If
                    Else
                        .Height = .Height * dpi_ScaleY
                    End If
                    If .BorderStyle <> BorderStyle.None Then
                        .Left = .Left * dpi_ScaleX
                    Else
                        ' A borderless, top-left-aligned label keeps its design Left unless its
                        ' trimmed Tag equals Align_Me in any letter case; every other label has
                        ' its Left scaled.
                        If .TextAlign = ContentAlignment.TopLeft Then
                            If StrComp(Trim(.Tag), "Align_Me", vbTextCompare) = 0 Then
                                .Left = .Left * dpi_ScaleX
                            End If
                        Else
                            .Left = .Left * dpi_ScaleX
                        End If
                    End If
                    .Top = .Top * dpi_ScaleY
                End With
            End If

            txtName = TryCast(textBox1, TextBox)     ' Find the TextBoxes
            If Not txtName Is Nothing Then
                With txtName
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .ForeColor = SystemColors.ControlText
                End With
            End If

            txtBox = TryCast(textBox1, RichTextBox)     ' Find the RichTextBoxes
            If Not txtBox Is Nothing Then
                With txtBox
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .ForeColor = SystemColors.ControlText
                End With
            End If

            mDataGridView = TryCast(textBox1, DataGridView)       ' Find the DataGridView
            If Not mDataGridView Is Nothing Then
                With mDataGridView
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    ' Column widths are fixed pixel values, so they are scaled one by one. The row
                    ' template then takes the reference combo height for rows created afterwards.
                    For numItems = 0 To .Columns.Count - 1       ' Adjust the column widths
                        .Columns(numItems).Width = .Columns(numItems).Width * dpi_ScaleX
                    Next
                    .RowTemplate.Height = cboDefault.Size.Height
                End With
            End If

            mDataGridName = TryCast(textBox1, DataGrid)       ' Find the DataGrid
            If Not mDataGridName Is Nothing Then
                With mDataGridName
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                End With
            End If

            ' Only the size is scaled here; Left and Top keep their design values.
            SDTab = TryCast(textBox1, TabControl)        ' Tab
            If Not SDTab Is Nothing Then
                With SDTab
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                End With
            End If

            mPictureBox = TryCast(textBox1, PictureBox)        ' Picture
            If Not mPictureBox Is Nothing Then
                With mPictureBox
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                End With
            End If

            mlstbox = TryCast(textBox1, ListBox)        ' listBox
            If Not mlstbox Is Nothing Then
                With mlstbox
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    .HorizontalScrollbar = True
                End With
            End If

            tView = TryCast(textBox1, TreeView)        ' treeView
            If Not tView Is Nothing Then
                With tView
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY

                End With
            End If

            numInTab = TryCast(textBox1, NumericUpDown)       ' UpDown
            If Not numInTab Is Nothing Then
                With numInTab
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                End With
            End If

            SDHscrollBar = TryCast(textBox1, HScrollBar)       ' Hscroll Bar
            If Not SDHscrollBar Is Nothing Then
                With SDHscrollBar
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                End With
            End If

            sdVscrollBar = TryCast(textBox1, VScrollBar)       ' Vscroll Bar
            If Not sdVscrollBar Is Nothing Then
                With sdVscrollBar
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                End With
            End If

            ' Height is left to the track bar; only width and position are scaled.
            tbar = TryCast(textBox1, TrackBar)       ' TrackBar
            If Not tbar Is Nothing Then
                With tbar
                    .Width = .Width * dpi_ScaleX
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                End With
            End If

            mNavigator = TryCast(textBox1, BindingNavigator)       ' BindingNavigator
            If Not mNavigator Is Nothing Then
                With mNavigator
                    .Width = .Width * dpi_ScaleX
                    .Height = .Height * dpi_ScaleY
                    .Left = .Left * dpi_ScaleX
                    .Top = .Top * dpi_ScaleY
                    ' On a screen scaled above 1.01, the record-count item gets a left padding of
                    ' 28 pixels while keeping the navigator's other padding values.
                    If dpi_ScaleX > 1.01 Then
                        myPadding = .Padding
                        myPadding.Left = 28
                        .CountItem.Padding = myPadding
                    End If
                End With
            End If

            ' Containers such as group boxes, panels and tab controls are descended into after
            ' their own size is set.
            If textBox1.Controls.Count > 0 Then StandardForm(textBox1) ' For controls with subitems

        Next textBox1
    End Function

    ''' <summary>
    ''' Disables check boxes, radio buttons, combo boxes, text boxes, buttons and DataGridViews at
    ''' every nesting level, leaving other control types untouched. The exceptions are a combo box
    ''' named cboUnits and any button or DataGridView that has the same Name as skip.
    ''' </summary>
    Public Shared Function DisableForm(ByRef parent As Control, ByVal skip As Control) As Boolean

        ' Disables all controls on form except "skip"
        ' Use on "View" form.

        Dim textBox1 As Control
        Dim txtBox As TextBox
        Dim mChkbxName As CheckBox, mCboName As ComboBox, mOptionName As RadioButton
        Dim mCommandName As Button
        Dim mDataGridViewName As DataGridView

        For Each textBox1 In parent.Controls           ' Loop over all controls

            mChkbxName = TryCast(textBox1, CheckBox)       ' Find the CheckBoxes
            If Not mChkbxName Is Nothing Then
                With mChkbxName
                    .Enabled = False
                End With
            End If
            mOptionName = TryCast(textBox1, RadioButton)       ' Find the RadioButtons
            If Not mOptionName Is Nothing Then
                With mOptionName
                    .Enabled = False
                End With
            End If
            mCboName = TryCast(textBox1, ComboBox)   ' Find the Comboboxes
            If Not mCboName Is Nothing Then
                ' The Name comparison ignores letter case, so cboUnits stays usable on every form.
                If StrComp("cboUnits", mCboName.Name, vbTextCompare) <> 0 Then
                    With mCboName
                        .Enabled = False
                    End With
                End If
            End If
            txtBox = TryCast(textBox1, TextBox)     ' Find the TextBoxes
            If Not txtBox Is Nothing Then
                With txtBox
                    .Enabled = False
                    ' Each disabled text box takes the back color of its immediate container,
                    ' because recursion passes the nested container as parent.
                    .BackColor = parent.BackColor
                End With
            End If
            mCommandName = TryCast(textBox1, Button)      ' Find the Buttons
            If Not mCommandName Is Nothing Then
                ' Matching is by Name, not by reference, so a control in a nested container that
                ' shares skip's name also stays enabled.
                If mCommandName.Name <> skip.Name Then
                    With mCommandName
                        .Enabled = False
                    End With
                End If
            End If
            mDataGridViewName = TryCast(textBox1, DataGridView)      ' Find the DataGridViews
            If Not mDataGridViewName Is Nothing Then
                If mDataGridViewName.Name <> skip.Name Then
                    With mDataGridViewName
                        .Enabled = False
                    End With
                End If
            End If
            ' skip is passed down unchanged, so the exceptions hold at every level.
            If textBox1.Controls.Count > 0 Then DisableForm(textBox1, skip) ' For controls with subitems

        Next textBox1
    End Function

    ''' <summary>
    ''' Closes a dialog as accepted. CloseButton is cleared before Close so that Form_FormClosed
    ''' does not run the form's cancel handler.
    ''' </summary>
    Public Shared Function DoFormOK(ByRef FormName As System.Windows.Forms.Form) As Boolean

        xForm.CloseButton = False
        FormName.Close()
        xForm.FormCancelled = False

    End Function

    ''' <summary>
    ''' Mirror of DoFormOK that records a cancelled result in FormCancelled.
    ''' </summary>
    Public Shared Function DoFormCancelled(ByRef FormName As System.Windows.Forms.Form) As Boolean

        xForm.CloseButton = False
        FormName.Close()
        xForm.FormCancelled = True

    End Function

    Public Shared Function ValidationErrorMessageForDataGridView(ByRef sender As Object, ByVal msg As String) As Boolean


    End Function

    ''' <summary>
    ''' Fills the shared factors that CenterForm and StandardForm use. Graphics.FromHwnd with a zero
    ''' handle measures the desktop, and the Using block releases it at once.
    ''' </summary>
    Public Shared Function InitializeDPIScale() As Boolean

        Using dc As Graphics = Graphics.FromHwnd(IntPtr.Zero)  ' the desktop's pixels per inch
            ' 96 dpi is the layout the dialogs are designed at, so a 96 dpi screen gives 1.0.
            m_dpi_ScaleX = dc.DpiX / 96   ' 120/96 = 1.25
            m_dpi_ScaleY = dc.DpiY / 96   ' 120/96 = 1.25
        End Using

    End Function


    ''' <summary>
    ''' Handles Enter as a jump to the dialog's main button. It relies on late binding, so
    ''' EventSender must expose Controls and, for Enter, cmdOK and cmdCancel.
    ''' </summary>
    Public Shared Function Form_KeyPress(ByVal EventSender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) As Boolean

        ' This function intercepts the key press events of the
        ' control and the form.  It checks and converts the enter
        ' key to a tab, which is really what most users
        ' expect to happen when they press the enter key.

        If e.KeyChar = Chr(13) And My.Computer.Keyboard.ShiftKeyDown Then
            Dim mCtl As Control
            Dim mtxtName As TextBox
            For Each mCtl In EventSender.Controls
                Dim mGroupBoxName As GroupBox
                mGroupBoxName = TryCast(mCtl, GroupBox)
                If Not mGroupBoxName Is Nothing Then
                    If SearchForCurrentTextBox(mGroupBoxName, mtxtName) Then
                        TextBoxDoubleClick(mtxtName, True)
                        e.Handled = True
                        Return True
                    End If
                End If
            Next
        End If

        ' Plain Enter moves focus to cmdOK when it is enabled, otherwise to cmdCancel; it does not
        ' press either button.
        If e.KeyChar = Chr(13) Then
            Try
                If EventSender.cmdOK.Enabled Then
                    EventSender.cmdOK.Focus()
                ElseIf EventSender.cmdCancel.Enabled Then
                    EventSender.cmdCancel.Focus()
                End If
                ' Handled is set only when both members resolve. On a form without cmdOK or
                ' cmdCancel the late-bound call throws, the Catch swallows it, and the key passes
                ' through.
                e.Handled = True
            Catch ex As Exception
            End Try
        End If

    End Function


    Private Shared Function SearchForCurrentTextBox(ByVal grp As GroupBox, ByRef txt As TextBox) As Boolean

    End Function


    Public Shared Function TextBox_DoubleClick(ByVal EventSender As Object, ByVal e As System.EventArgs) As Boolean

        TextBoxDoubleClick(CType(EventSender, TextBox))

    End Function


    Public Shared Function TextBoxDoubleClick(ByRef EventSender As System.Windows.Forms.TextBox, Optional ByVal SkipShiftKeyDownCheck As Boolean = False) As Boolean

    End Function


    ''' <summary>
    ''' Copies every value of EnumType into EnumItems in the order Enum.GetValues returns them,
    ''' growing the array by one element per value. A type that is not an Enum makes GetValues
    ''' throw, which gives False. For an enum with no members, the loop never runs and EnumItems is
    ''' left as passed.
    ''' </summary>
    Public Shared Function GetEnumItems(ByVal EnumType As Type, ByRef EnumItems() As Object) As Boolean
        Dim nItems As Integer
        Dim nAdded As Boolean
        Dim EnumItem As Object
        Try
            nItems = -1
            nAdded = False
            nItems = -1
            ' With three members the array ends with bounds 0 to 2, because nItems starts at -1
            ' and rises before each ReDim Preserve.
            For Each EnumItem In [Enum].GetValues(EnumType)
                nItems = nItems + 1
                ReDim Preserve EnumItems(nItems)
                EnumItems(nItems) = EnumItem
            Next
            GetEnumItems = True
        Catch ex As Exception
            GetEnumItems = False
        End Try
    End Function

    ''' <summary>
    ''' Attached by CenterForm. Name and cmdCancel_Click are reached by late binding, so a form
    ''' closed while CloseButton is still True must have a cmdCancel_Click that late binding can
    ''' find.
    ''' </summary>
    Public Shared Function Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) As Boolean
        ClearListBoxEditorData(sender.name)
        ' A True flag means the close did not come through DoFormOK or DoFormCancelled, so the
        ' form's cancel handler runs with a fresh EventArgs.
        If xForm.CloseButton Then sender.cmdCancel_Click(sender, New System.EventArgs)

    End Function

    ''' <summary>
    ''' Cancelling the event suppresses the built-in help mode, and F1 is then sent to the active
    ''' window so its F1 help handling runs instead.
    ''' </summary>
    Public Shared Function Form_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) As Boolean
        e.Cancel = True
        SendKeys.Send("{f1}")
    End Function


    ''' <summary>
    ''' Copies the part of the surface under rect into a new bitmap whose size is rect's width and
    ''' height rounded by CInt. The caller owns the returned bitmap and should dispose it.
    ''' </summary>
    Public Shared Function GetImageFromGraphicsDirect(ByVal grap As Graphics, ByVal rect As RectangleF) As Bitmap

        ' http://stackoverflow.com/questions/6069104/how-do-i-draw-winforms-graphics-to-an-image-and-controlling-the-region-y-that-is

        With grap
            Dim TempImage As New Bitmap(CInt(rect.Width), CInt(rect.Height))
            Dim TempGraphics As Graphics = Graphics.FromImage(TempImage)
            Dim hdc1 As IntPtr = .GetHdc
            Dim hdc2 As IntPtr = TempGraphics.GetHdc
            ' Source origin is rect.X and rect.Y rounded by CInt; the copied block lands at 0,0 of
            ' the temporary bitmap.
            Xform.BitBlt(hdc2, 0, 0, CInt(rect.Width), CInt(rect.Height), hdc1,
                         CInt(rect.X), CInt(rect.Y), 13369376)
            Dim FinalImage As Bitmap = CType(TempImage.Clone, Bitmap)
            .ReleaseHdc(hdc1)
            TempGraphics.ReleaseHdc(hdc2)
            TempGraphics.Dispose()
            TempImage.Dispose()
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
            Return FinalImage
        End With
    End Function


    ''' <summary>
    ''' Switches a property's Browsable setting at run time, for example to show or hide it in a
    ''' property grid. It returns True once the named property's attribute has been changed and
    ''' False otherwise.
    ''' </summary>
    Public Shared Function ModifyAttributeBrowsable(ByRef ClassObj As Object, ByVal PropertyName As String, ByVal Value As Boolean) As Boolean
        Dim oThisClassType As Type = ClassObj.GetType
        Dim oPi As System.Reflection.PropertyInfo
        Dim oPropertyDescriptor As System.ComponentModel.PropertyDescriptor
        Dim oBrowsableAttribute As System.ComponentModel.BrowsableAttribute

        For Each oPi In ClassObj.GetType.GetProperties
            ' The descriptor comes from the type rather than the instance, so the attribute
            ' changed here is not limited to ClassObj.
            oPropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(oThisClassType)(oPi.Name)

            ' Property names are compared without regard to letter case.
            If oPropertyDescriptor IsNot Nothing AndAlso StrComp(oPropertyDescriptor.Name, PropertyName, vbTextCompare) = 0 Then
                oBrowsableAttribute = oPropertyDescriptor.Attributes(GetType(System.ComponentModel.BrowsableAttribute))
                ' The collection returns the shared Default instance when the property declares no
                ' Browsable attribute. Skipping it keeps the change from spreading to every such
                ' property, so only a property with its own attribute can be changed.
                If oBrowsableAttribute IsNot Nothing AndAlso Not Object.ReferenceEquals(oBrowsableAttribute, System.ComponentModel.BrowsableAttribute.Default) Then
                    ' Access the private field - need to fetch it at runtime to 
                    ' comply with rules that BrowsableAttribute is immutable:
                    Dim oFieldInfo As Reflection.FieldInfo = oBrowsableAttribute.[GetType]().GetField("Browsable", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
                    ' IgnoreCase lets the non-public field be found whatever its casing; if it is
                    ' not found, the search moves on and may end with False.
                    If oFieldInfo IsNot Nothing Then
                        ' Set the value now if visible:
                        oFieldInfo.SetValue(oBrowsableAttribute, Value)
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same steps and return rule as ModifyAttributeBrowsable, applied to ReadOnlyAttribute and its
    ''' IsReadOnly field.
    ''' </summary>
    Public Shared Function ModifyAttributeReadOnly(ByRef ClassObj As Object, ByVal PropertyName As String, ByVal Value As Boolean) As Boolean
        Dim oThisClassType As Type = ClassObj.GetType
        Dim oPi As System.Reflection.PropertyInfo
        Dim oPropertyDescriptor As System.ComponentModel.PropertyDescriptor
        Dim oDescriptorAttribute As System.ComponentModel.ReadOnlyAttribute

        For Each oPi In ClassObj.GetType.GetProperties
            oPropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(oThisClassType)(oPi.Name)

            If oPropertyDescriptor IsNot Nothing AndAlso StrComp(oPropertyDescriptor.Name, PropertyName, vbTextCompare) = 0 Then
                oDescriptorAttribute = oPropertyDescriptor.Attributes(GetType(System.ComponentModel.ReadOnlyAttribute))
                If oDescriptorAttribute IsNot Nothing AndAlso Not Object.ReferenceEquals(oDescriptorAttribute, System.ComponentModel.ReadOnlyAttribute.Default) Then
                    ' Access the private field - need to fetch it at runtime to 
                    ' comply with rules that Attribute is immutable:
                    Dim oFieldInfo As Reflection.FieldInfo = oDescriptorAttribute.[GetType]().GetField("IsReadOnly", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
                    If oFieldInfo IsNot Nothing Then
                        ' Set the value now if visible:
                        oFieldInfo.SetValue(oDescriptorAttribute, Value)
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function


    Public Shared Function ClearListBoxEditorData(ByVal FormName As String) As Boolean

    End Function

    ''' <summary>
    ''' Draws b1 at the top-left of a new RequiredSizeX by RequiredSizeY bitmap and b2 at the
    ''' insertion point. b2 covers b1 where they overlap, and anything outside the canvas is
    ''' clipped.
    ''' </summary>
    Public Shared Function CombineTwoImages(ByVal b1 As Image, ByVal b2 As Image, ByVal RequiredSizeX As Integer, ByVal RequiredSizeY As Integer,
                                             ByVal B2InsertionX As Integer, ByVal B2InsertionY As Integer) As Image

        ' A new Bitmap starts fully transparent, so canvas areas covered by neither image stay
        ' transparent.
        Dim b As Image = New Bitmap(RequiredSizeX, RequiredSizeY), t As Graphics

        t = Graphics.FromImage(b)
        t.DrawImage(b1, 0, 0)
        t.DrawImage(b2, B2InsertionX, B2InsertionY)
        t.Dispose()

        Return b

    End Function

    ''' <summary>
    ''' Makes the background color transparent and applies Alpha to every other pixel, returning a
    ''' new bitmap that the caller owns.
    ''' </summary>
    Public Shared Function GetTransparentImage(ByVal InImageO As Image, ByVal Alpha As Integer) As Image

        ' When Alpha is zero or below, the same image object is returned, not a copy.
        If Alpha <= 0 Then
            Return InImageO
        End If

        Dim InImage As Bitmap = InImageO.Clone
        Dim SourceColor As Color, FirstColor As Color
        Dim SourceImage As Bitmap = InImageO.Clone
        Dim X As Integer, Y As Integer

        For Y = 0 To SourceImage.Height - 1
            For X = 0 To SourceImage.Width - 1
                ' The top-left pixel is read on the first pass, before any comparison, and serves
                ' as the background key.
                If X = 0 And Y = 0 Then
                    FirstColor = SourceImage.GetPixel(X, Y)
                End If

                SourceColor = SourceImage.GetPixel(X, Y)

                ' A pixel counts as background when each of R, G and B differs from the key by
                ' less than 10. With a key of (255,255,255), (248,250,255) becomes fully
                ' transparent, while (240,255,255) differs by 15 in red and keeps its color at
                ' Alpha.
                If Math.Abs(CInt(SourceColor.R) - FirstColor.R) < 10 And Math.Abs(CInt(SourceColor.G) - FirstColor.G) < 10 And Math.Abs(CInt(SourceColor.B) - FirstColor.B) < 10 Then
                    InImage.SetPixel(X, Y, Color.FromArgb(0, SourceColor.R, SourceColor.G, SourceColor.B))
                Else
                    ' Color.FromArgb throws for an Alpha above 255, so the valid range for Alpha
                    ' is 1 to 255.
                    InImage.SetPixel(X, Y, Color.FromArgb(Alpha, SourceColor.R, SourceColor.G, SourceColor.B))
                End If
            Next
        Next

        SourceImage.Dispose()
        Return InImage

    End Function

    ''' <summary>
    ''' Reads the language name from the resource XML file beside the executable. A missing file, a
    ''' file without a Language element, or any read error gives an empty string.
    ''' </summary>
    Public Shared Function GetAlternativeLanguageName() As String

        Dim myfilename As String
        Dim myLang As String = ""

        Try

            ' The file name depends on the program name; every name other than the first one
            ' checked uses the second file.
            If xApplication.MDIMe.ProgramName = "SAP2000" Then
                myfilename = xGlobal.GetFilePath(System.Windows.Forms.Application.ExecutablePath) & "SAP2000LanguageResource.xml"
            Else
                myfilename = xGlobal.GetFilePath(System.Windows.Forms.Application.ExecutablePath) & "ZENLELIXBridgeLanguageResource.xml"
            End If

            If Not IO.File.Exists(myfilename) Then
                GetAlternativeLanguageName = myLang
                Exit Function
            End If

            Using reader As XmlReader = XmlReader.Create(myfilename)

                ' After the Language element is found, the reader steps to the next content node
                ' and returns the value of that node's first attribute. Exit Function inside Using
                ' still disposes the reader.
                If reader.ReadToFollowing("Language") Then      ' <root> into xml
                    reader.Read()
                    reader.MoveToContent()                      ' Take the current node as the next node if it is a content node
                    reader.MoveToFirstAttribute()               'Language name

                    myLang = reader.Value
                    GetAlternativeLanguageName = myLang
                    Exit Function

                Else
                    GetAlternativeLanguageName = myLang
                    Exit Function
                End If
            End Using


        Catch ex As Exception

            GetAlternativeLanguageName = myLang

        End Try
    End Function

    ''' <summary>
    ''' Returns the translation of InText from the MainNode section of the language file. InText
    ''' comes back unchanged when external resources are off, the file or section is missing, no
    ''' entry matches, the match has an empty translation, or reading fails.
    ''' </summary>
    Public Shared Function GetTranslationFromXMLFile(ByVal InText As String, ByVal MainNode As String) As String

        Dim myfilename As String, mfound As Boolean

        Try
            ' External resources switched off skips the file entirely.
            If xGlobal.UseExternalResourceFile = False Then
                GetTranslationFromXMLFile = InText
                Exit Function
            End If


            If xApplication.MDIMe.ProgramName = "SAP2000" Then
                myfilename = xGlobal.GetFilePath(System.Windows.Forms.Application.ExecutablePath) & "SAP2000LanguageResource.xml"
            Else
                myfilename = xGlobal.GetFilePath(System.Windows.Forms.Application.ExecutablePath) & "ZENLELIXBridgeLanguageResource.xml"
            End If

            If Not IO.File.Exists(myfilename) Then
                GetTranslationFromXMLFile = InText
                Exit Function
            End If

            Using reader As XmlReader = XmlReader.Create(myfilename)

                ' Each call opens the file and scans it from the start, so the cost grows with
                ' both the file size and the number of lookups.
                If reader.ReadToFollowing(MainNode) Then   ' <root> into xml
                    reader.Read()
                    reader.MoveToContent()              ' Take the current node as the next node if it is a content node

                    Try

                        ' Each pass reads the source text from the first attribute of one element
                        ' and the candidate translation from the first attribute of the element
                        ' after it, then steps past two more nodes. Scanning stops at a node named
                        ' Texts.
                        Do While reader.Read
                            mfound = False
                            reader.MoveToContent()
                            If reader.Name = "Texts" Then
                                Exit Do
                            End If
                            reader.MoveToFirstAttribute()       'Text
                            ' The source text must equal InText exactly with =; surrounding spaces
                            ' or a different spelling will not match.
                            If InText = reader.Value Then mfound = True
                            reader.Read()                       'Translation
                            reader.MoveToContent()
                            reader.MoveToFirstAttribute()
                            If mfound Then                      'Found the text
                                ' An entry that has its Translation attribute present but empty
                                ' makes the call return InText itself.
                                If Len(reader.Value) = 0 Then
                                    GetTranslationFromXMLFile = InText
                                    Exit Function
                                End If
                                GetTranslationFromXMLFile = reader.Value
                                Exit Function
                            End If
                            reader.Read()                       ' Remark
                            reader.MoveToContent()
                            reader.Read()                       ' Text
                            reader.MoveToContent()
                        Loop

                        GetTranslationFromXMLFile = InText       ' Return the inText as the translated text because it can't find a matching InText

                    Catch ex As Exception

                        GetTranslationFromXMLFile = InText

                    End Try

                Else

                    GetTranslationFromXMLFile = InText

                End If
            End Using


        Catch ex As Exception

            GetTranslationFromXMLFile = InText

        End Try

    End Function


End Class
