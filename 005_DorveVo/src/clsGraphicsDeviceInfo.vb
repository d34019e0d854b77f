' Groups one adapter's device type, capabilities and combination list; ToString shows the device
' type name.
Imports Microsoft.DirectX.Direct3D

Public Class clsGraphicsDeviceInfo
    Public AdapterOrdinal As Integer
    Public DevType As DeviceType
    Public Caps As Caps
    Public DeviceComboList As New ArrayList()
    Public Overrides Function ToString() As String
        Return DevType.ToString()
    End Function
End Class
