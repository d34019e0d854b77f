' Relays events from an underlying instance to subscribers of this InteropFormProxyBase-derived
' proxy. Each private handler re-raises a matching event, passing its arguments on unchanged and
' in the same order. Every relay wraps its RaiseEvent in Try/Catch, so an exception thrown by a
' subscriber stops here instead of travelling back to whatever fired the original event. When
' xApplication.ProgramForRelease is False, the exception is shown through xGlobal.PgmMsgBox.
' Otherwise it is discarded without notice.
#Region "Imports"

Imports System
Imports Microsoft.InteropFormTools

#End Region

Namespace Interop

#Region "Event Sink Class"

    Partial Public Class MainForm
        Inherits InteropFormProxyBase

#Region "interop forms event handler delegates"

        ''' <summary>
        ''' Mouse relays pass ipw, Button, Shift and the two Single coordinates through untouched,
        ''' so any scaling or unit conversion is left to subscribers.
        ''' </summary>
        Private Sub castFromInstance_ChildFormMouseMove(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
            Try
                ' RaiseEvent runs subscribers synchronously, one after another. If one subscriber
                ' throws, the later subscribers for this event are skipped and control goes to the
                ' Catch.
                RaiseEvent ChildFormMouseMove(ipw, Button, Shift, Xsingle, ysingle)
            Catch ex As System.Exception
                ' The same guard appears in every relay: with ProgramForRelease set to True, the
                ' failure leaves no visible trace.
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        Private Sub castFromInstance_ChildFormMouseUp(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
            Try
                RaiseEvent ChildFormMouseUp(ipw, Button, Shift, Xsingle, ysingle)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        Private Sub castFromInstance_ChildFormMouseDblClick(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
            Try
                RaiseEvent ChildFormMouseDblClick(ipw, Button, Shift, Xsingle, ysingle)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        ''' <summary>
        ''' These parameters are ByRef and are handed straight to RaiseEvent. If the event also
        ''' declares them ByRef, a subscriber's changes to the counts or tag arrays reach back to
        ''' whoever called this handler.
        ''' </summary>
        Private Sub castFromInstance_ChildFormClosed(ByRef PreviousNumberWindows As Integer, ByRef PreviousWindowsTags() As String, ByRef NumberWindows As Integer, ByRef WindowsTags() As String)
            Try
                RaiseEvent ChildFormClosed(PreviousNumberWindows, PreviousWindowsTags, NumberWindows, WindowsTags)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Unlike the other mouse relays, this one carries no Button argument and adds a Double
        ''' wheel delta.
        ''' </summary>
        Private Sub CastFormInstance_ChildFormMouseWheel(ByVal ipw As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single, ByVal delta As Double)
            Try
                RaiseEvent ChildFormMouseWheel(ipw, Shift, Xsingle, ysingle, delta)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        ''' <summary>
        ''' The key relays take KeyCode and Shift as Short rather than Integer. Any event handler
        ''' that receives them must accept Short values.
        ''' </summary>
        Private Sub CastFormInstance_ChildFormKeyDown(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
            Try
                RaiseEvent ChildFormKeyDown(Ipw, KeyCode, Shift)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try

        End Sub

        Private Sub CastFormInstance_ChildFormKeyUp(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
            Try
                RaiseEvent ChildFormKeyUp(Ipw, KeyCode, Shift)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try

        End Sub
        Private Sub CastFormInstance_ChildFormKeyPress(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
            Try
                RaiseEvent ChildFormKeyPress(Ipw, KeyCode, Shift)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try

        End Sub

        ''' <summary>
        ''' The unit and coordinate-system relays forward only the new selected index. It is not
        ''' range-checked here, so subscribers must handle values such as -1 themselves.
        ''' </summary>
        Private Sub castFromInstance_CboUnitsSelectedIndexChanged(ByVal index As Integer)
            Try
                RaiseEvent CboUnitsSelectedIndexChanged(index)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        Private Sub castFromInstance_CboCsysSelectedIndexChanged(ByVal index As Integer)
            Try
                RaiseEvent CboCsysSelectedIndexChanged(index)
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Button-click relays carry no arguments, so subscribers must look up any state they need
        ''' elsewhere.
        ''' </summary>
        Private Sub castFormInstance_cmdAnimationClicked()
            Try
                RaiseEvent CmdAnimationClicked()
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        Private Sub castFormInstance_cmdVectorUpClicked()
            Try
                RaiseEvent CmdVectorUpClicked()
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        Private Sub castFormInstance_cmdVectorDownClicked()
            Try
                RaiseEvent CmdVectorDownClicked()
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub

        ''' <summary>
        ''' The run/cancel click is relayed like the other button clicks. This relay does not itself
        ''' tell a run apart from a cancel.
        ''' </summary>
        Private Sub castFormInstance_cmdRunCancelClicked()
            Try
                RaiseEvent CmdRunCancelClicked()
            Catch ex As System.Exception
                If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            End Try
        End Sub
#End Region

    End Class

#End Region

End Namespace
