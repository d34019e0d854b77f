' Declares the event sink through which a main MDI window reports events to a listener: menu
' clicks, status bar actions, form closing and disposal, child-window mouse and keyboard input,
' and changes to toolbar controls.
Namespace Interop
''' <summary>
''' The interface is dispatch-only, so COM callers bind to its members by name through IDispatch
''' rather than through a vtable.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> _
<Runtime.InteropServices.InterfaceType(Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface ISAP2000MDIEventSink2

    Sub MainMenuClicked(ByVal MenuName As String)
    Sub StatusBarAction(ByVal Action As String, ByRef Value1 As Integer)
    Sub MdiFormDisposed()
    ''' <summary>
    ''' Cancel is ByRef, so the handler can write a value back to the closing form.
    ''' </summary>
    Sub MdiFormClosing(ByRef Cancel As Boolean)
    ''' <summary>
    ''' The child-window mouse events share one shape: the window number ipw, the button and shift
    ''' state, then the pointer position as two Singles.
    ''' </summary>
    Sub ChildFormMouseDown(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    Sub ChildFormMouseMove(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    Sub ChildFormMouseUp(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    Sub ChildFormMouseDblClick(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    Sub ChildFormClicked(ByVal ipw As Integer)
    ''' <summary>
    ''' The previous and current window counts and tag arrays are all passed ByRef.
    ''' </summary>
    Sub ChildFormClosed(ByRef PreviousNumberWindows As Integer, ByRef PreviousWindowsTags() As String, ByRef NumberWindows As Integer, ByRef WindowsTags() As String)
    Sub ChildFormMouseWheel(ByVal ipw As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single, ByVal delta As Double)
    Sub ChildFormKeyDown(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
    Sub ChildFormKeyUp(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
    Sub ChildFormKeyPress(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)

    Sub CboUnitsSelectedIndexChanged(ByVal index As Integer)
    Sub CboCsysSelectedIndexChanged(ByVal index As Integer)
    Sub CmdAnimationClicked()
    Sub CmdVectorUpClicked()
    Sub CmdVectorDownClicked()
    Sub CmdRunCancelClicked()

End Interface
End Namespace
