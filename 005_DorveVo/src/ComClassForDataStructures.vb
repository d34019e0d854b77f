' Exposes to COM a class with two functions that take an SAP2000Form.DAXYARRAY. Each returns True
' without reading or changing its arguments, so callers always see success.
Imports System.Runtime.InteropServices

''' <summary>
''' These three GUIDs equal ClassId, InterfaceId and EventsId below, in that order.
''' </summary>
<ComClass("e446155f-7b35-4407-b443-181503142171", _
"a60faa56-9d59-4715-ac45-a5477ae0e5de", _
"21774918-2c8e-43ed-bb4f-ed4b8db256ae")> _
  <ComVisible(True)> _
  Public Class ComClassForDataStructures
    ' implements COM methods,events and properties
    Public Const ClassId As String = "e446155f-7b35-4407-b443-181503142171"
    Public Const InterfaceId As String = "a60faa56-9d59-4715-ac45-a5477ae0e5de"
    Public Const EventsId As String = "21774918-2c8e-43ed-bb4f-ed4b8db256ae"


    <ComVisible(True)> _
Function SetData(ByVal InData As SAP2000Form.DAXYARRAY) As Boolean

        Return True
    End Function

    <ComVisible(True)> _
Function DAXYInitialize(ByRef DAXY As SAP2000Form.DAXYARRAY, ByVal Size As Integer) As Boolean

        Return True
    End Function

    
End Class
