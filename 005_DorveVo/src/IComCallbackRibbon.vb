''' <summary>
''' Defines the COM-visible callback contract, under a fixed GUID, through which ribbon activity is
''' reported to an implementer. Button clicks arrive identified by tab, panel and button names, and
''' help requests arrive as a context number. The RibbonCallBack members let the caller ask for a
''' value, choosing the query with the CurrentType string.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> _
<Runtime.InteropServices.Guid("8FCEB730-101D-4a4a-803C-18E6FF85494A")> _
Public Interface IComCallBackRibbon

    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonButtonClicked(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)
    <Runtime.InteropServices.ComVisible(True)> _
    Sub HelpRequestedClicked(ByVal HelpContextID As Integer)


    ''' <summary>
    ''' The ByRef parameters carry the answer back: the implementer fills NumberItems and Item, and
    ''' the caller reads them after the call returns.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonCallBackStringArray(ByVal CurrentType As String, ByRef NumberItems As Integer, ByRef Item() As String)
    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonCallBackBoolean(ByVal CurrentType As String, ByRef Item As Boolean)
    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonCallBackBoolean2(ByVal CurrentType As String, ByVal pw As Integer, ByRef Item As Boolean)
    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonCallBackBoolean3(ByVal CurrentType As String, ByVal CurrentSubType As String, ByVal pw As Integer, ByRef Item As Boolean)
    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonCallBackInteger(ByVal CurrentType As String, ByRef Item As Integer)
    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonCallBackInteger2(ByVal CurrentType As String, ByVal pw As Integer, ByRef Item As Integer)
    <Runtime.InteropServices.ComVisible(True)> _
    Sub RibbonCallBackInteger3(ByVal CurrentType As String, ByVal CurrentString As String, ByRef Item As Integer)

End Interface
