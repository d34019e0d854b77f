Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Groups one adapter's details with its display modes and devices. ToString shows the adapter
''' description.
''' </summary>
Public Class clsGraphicsAdapterInfo

    ' Need to include this so toString call returns something intelligent.  
    Public AdapterOrdinal As Integer
    Public AdapterDetails As AdapterDetails
    Public DisplayModeList As New ArrayList()
    Public DeviceInfoList As New ArrayList()
    Public Overrides Function ToString() As String
        Return AdapterDetails.Description
    End Function
End Class
