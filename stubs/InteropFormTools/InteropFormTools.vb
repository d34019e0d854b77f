' Stands in for the Interop Forms Toolkit runtime (Microsoft.InteropFormTools): the base class of
' the COM proxy that wraps a .NET form for a VB6 host, the attributes that mark the form's members
' for the proxy, and the toolbox object. Only the members the program uses.
Imports System.Windows.Forms

' Marks a form method that the proxy exposes to the host.
<AttributeUsage(AttributeTargets.Method, AllowMultiple:=False)>
Public NotInheritable Class InteropFormMethodAttribute
    Inherits Attribute
End Class

' Marks a form event that the proxy forwards to the host.
<AttributeUsage(AttributeTargets.Event, AllowMultiple:=False)>
Public NotInheritable Class InteropFormEventAttribute
    Inherits Attribute
End Class

' The base of a proxy class: it holds the wrapped form. The derived proxy creates the form, puts it
' in FormInstance and calls RegisterFormInstance, which hooks the form's events through
' HookCustomEvents so the proxy can raise them to its host.
Public MustInherit Class InteropFormProxyBase

    Private m_Form As Form

    ' The wrapped form.
    Protected Property FormInstance() As Form
        Get
            Return m_Form
        End Get
        Set(ByVal value As Form)
            m_Form = value
        End Set
    End Property

    ' Registers the form with the proxy: hooks the form's events through HookCustomEvents.
    Protected Sub RegisterFormInstance()
        HookCustomEvents()
    End Sub

    ' The derived proxy adds its handlers for the form's events here.
    Protected Overridable Sub HookCustomEvents()
    End Sub

    ' The host shows the wrapped form through the proxy.
    Public Overridable Sub Show()
        m_Form.Show()
    End Sub

End Class

' The toolbox object the program creates once for its forms (My.InteropToolbox).
Public NotInheritable Class InteropToolbox
End Class
