#Region "Imports"


Imports Microsoft.InteropFormTools

#End Region

Namespace My

#Region "Interop Toolbox Handler"

    ''' <summary>
    ''' Provides a convenience name for InteropToolbox.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyInteropToolbox
        ''' <summary>
        ''' One InteropToolbox is created for the module and shared by every caller. The property
        ''' below always returns this same instance.
        ''' </summary>
        Private _toolbox As New InteropToolbox()
        ''' <summary>
        ''' Provides convenient methods for creating event sinks
        ''' for system forms that expose COM event interfaces,
        ''' such as the MS INet Transfer control, or Automation servers.
        ''' </summary>
        Public ReadOnly Property InteropToolbox() As InteropToolbox
            Get
                Return _toolbox
            End Get
        End Property

    End Module

#End Region

End Namespace
