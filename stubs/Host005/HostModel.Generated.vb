' Stands in for the host program's callback object (IComCallBack): an in-memory model store.
' Every Get*/Set* pair and property reads and writes one entry of the store, keyed by its name and
' indices; HostModel.vb loads the store from the model file and answers the host's actions.
Imports DorveVo
Imports DorveVo.SAP2000Form

Partial Public Class HostModel

    Public ReadOnly Property ProgramLevel() As Integer Implements IComCallBack.ProgramLevel
        Get
            Return GetV(Of Integer)("ProgramLevel")
        End Get
    End Property
    Public ReadOnly Property LEVELEDUCATIONAL() As Integer Implements IComCallBack.LEVELEDUCATIONAL
        Get
            Return GetV(Of Integer)("LEVELEDUCATIONAL")
        End Get
    End Property
    Public ReadOnly Property LEVELADVANCED() As Integer Implements IComCallBack.LEVELADVANCED
        Get
            Return GetV(Of Integer)("LEVELADVANCED")
        End Get
    End Property
    Public ReadOnly Property LEVELADVANCEDC() As Integer Implements IComCallBack.LEVELADVANCEDC
        Get
            Return GetV(Of Integer)("LEVELADVANCEDC")
        End Get
    End Property
    Public ReadOnly Property LEVELADVANCEDI() As Integer Implements IComCallBack.LEVELADVANCEDI
        Get
            Return GetV(Of Integer)("LEVELADVANCEDI")
        End Get
    End Property
    Public ReadOnly Property LEVELPLUS() As Integer Implements IComCallBack.LEVELPLUS
        Get
            Return GetV(Of Integer)("LEVELPLUS")
        End Get
    End Property
    Public ReadOnly Property LEVELPLUSC() As Integer Implements IComCallBack.LEVELPLUSC
        Get
            Return GetV(Of Integer)("LEVELPLUSC")
        End Get
    End Property
    Public ReadOnly Property LEVELSTANDARD() As Integer Implements IComCallBack.LEVELSTANDARD
        Get
            Return GetV(Of Integer)("LEVELSTANDARD")
        End Get
    End Property
    Public ReadOnly Property LEVELSTANDARDC() As Integer Implements IComCallBack.LEVELSTANDARDC
        Get
            Return GetV(Of Integer)("LEVELSTANDARDC")
        End Get
    End Property
    Public ReadOnly Property DBRegenerateHingeAfterImport() As Boolean Implements IComCallBack.DBRegenerateHingeAfterImport
        Get
            Return GetV(Of Boolean)("DBRegenerateHingeAfterImport")
        End Get
    End Property
    Public ReadOnly Property NumberDevElevs() As Integer Implements IComCallBack.NumberDevElevs
        Get
            Return GetV(Of Integer)("NumberDevElevs")
        End Get
    End Property
    Public ReadOnly Property BridgeModelerOption() As Boolean Implements IComCallBack.BridgeModelerOption
        Get
            Return GetV(Of Boolean)("BridgeModelerOption")
        End Get
    End Property
    Public ReadOnly Property CheckAnyLinkedBridgeObjectsExist() As Boolean Implements IComCallBack.CheckAnyLinkedBridgeObjectsExist
        Get
            Return GetV(Of Boolean)("CheckAnyLinkedBridgeObjectsExist")
        End Get
    End Property
    Public ReadOnly Property CheckAnyVirtualWorkCases() As Boolean Implements IComCallBack.CheckAnyVirtualWorkCases
        Get
            Return GetV(Of Boolean)("CheckAnyVirtualWorkCases")
        End Get
    End Property
    Public ReadOnly Property CheckAnyRSCcases() As Boolean Implements IComCallBack.CheckAnyRSCcases
        Get
            Return GetV(Of Boolean)("CheckAnyRSCcases")
        End Get
    End Property
    Public ReadOnly Property CheckAnyHingeCases() As Boolean Implements IComCallBack.CheckAnyHingeCases
        Get
            Return GetV(Of Boolean)("CheckAnyHingeCases")
        End Get
    End Property
    Public Function GetX3dE(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetX3dE
        Return GetV(Of Double)(K("x3de", i, r))
    End Function
    Public Sub SetX3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetX3dE
        SetV(K("x3de", i, r), Value)
    End Sub
    Public Function GetY3dE(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetY3dE
        Return GetV(Of Double)(K("y3de", i, r))
    End Function
    Public Sub SetY3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetY3dE
        SetV(K("y3de", i, r), Value)
    End Sub
    Public Function GetZ3dE(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetZ3dE
        Return GetV(Of Double)(K("z3de", i, r))
    End Function
    Public Sub SetZ3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetZ3dE
        SetV(K("z3de", i, r), Value)
    End Sub
    Public Function GetH3dE(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetH3dE
        Return GetV(Of Double)(K("h3de", i, r))
    End Function
    Public Sub SetH3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetH3dE
        SetV(K("h3de", i, r), Value)
    End Sub
    Public Function GetX3d(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetX3d
        Return Projected(K("x3d", i, r), i, r, "CT")
    End Function
    Public Sub SetX3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetX3d
        SetV(K("x3d", i, r), Value)
    End Sub
    Public Function GetY3d(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetY3d
        Return Projected(K("y3d", i, r), i, r, "st")
    End Function
    Public Sub SetY3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetY3d
        SetV(K("y3d", i, r), Value)
    End Sub
    Public Function GetZ3d(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetZ3d
        Return GetV(Of Double)(K("z3d", i, r))
    End Function
    Public Sub SetZ3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetZ3d
        SetV(K("z3d", i, r), Value)
    End Sub
    Public Function GetH3d(ByVal i As Integer, ByVal r As Integer) As Double Implements IComCallBack.GetH3d
        Return GetV(Of Double)(K("h3d", i, r))
    End Function
    Public Sub SetH3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double) Implements IComCallBack.SetH3d
        SetV(K("h3d", i, r), Value)
    End Sub
    Public Property xa() As Double Implements IComCallBack.xa
        Get
            Return GetV(Of Double)("xa")
        End Get
        Set(ByVal value As Double)
            SetV("xa", value)
        End Set
    End Property
    Public Property ya() As Double Implements IComCallBack.ya
        Get
            Return GetV(Of Double)("ya")
        End Get
        Set(ByVal value As Double)
            SetV("ya", value)
        End Set
    End Property
    Public Property za() As Double Implements IComCallBack.za
        Get
            Return GetV(Of Double)("za")
        End Get
        Set(ByVal value As Double)
            SetV("za", value)
        End Set
    End Property
    Public Property ha2() As Double Implements IComCallBack.ha2
        Get
            Return GetV(Of Double)("ha2")
        End Get
        Set(ByVal value As Double)
            SetV("ha2", value)
        End Set
    End Property
    Public Property xb() As Double Implements IComCallBack.xb
        Get
            Return GetV(Of Double)("xb")
        End Get
        Set(ByVal value As Double)
            SetV("xb", value)
        End Set
    End Property
    Public Property yb() As Double Implements IComCallBack.yb
        Get
            Return GetV(Of Double)("yb")
        End Get
        Set(ByVal value As Double)
            SetV("yb", value)
        End Set
    End Property
    Public Property zb() As Double Implements IComCallBack.zb
        Get
            Return GetV(Of Double)("zb")
        End Get
        Set(ByVal value As Double)
            SetV("zb", value)
        End Set
    End Property
    Public Property hb2() As Double Implements IComCallBack.hb2
        Get
            Return GetV(Of Double)("hb2")
        End Get
        Set(ByVal value As Double)
            SetV("hb2", value)
        End Set
    End Property
    Public Property xc() As Double Implements IComCallBack.xc
        Get
            Return GetV(Of Double)("xc")
        End Get
        Set(ByVal value As Double)
            SetV("xc", value)
        End Set
    End Property
    Public Property yc() As Double Implements IComCallBack.yc
        Get
            Return GetV(Of Double)("yc")
        End Get
        Set(ByVal value As Double)
            SetV("yc", value)
        End Set
    End Property
    Public Property zc() As Double Implements IComCallBack.zc
        Get
            Return GetV(Of Double)("zc")
        End Get
        Set(ByVal value As Double)
            SetV("zc", value)
        End Set
    End Property
    Public Property hc2() As Double Implements IComCallBack.hc2
        Get
            Return GetV(Of Double)("hc2")
        End Get
        Set(ByVal value As Double)
            SetV("hc2", value)
        End Set
    End Property
    Public Property xd() As Double Implements IComCallBack.xd
        Get
            Return GetV(Of Double)("xd")
        End Get
        Set(ByVal value As Double)
            SetV("xd", value)
        End Set
    End Property
    Public Property yd() As Double Implements IComCallBack.yd
        Get
            Return GetV(Of Double)("yd")
        End Get
        Set(ByVal value As Double)
            SetV("yd", value)
        End Set
    End Property
    Public Property zd() As Double Implements IComCallBack.zd
        Get
            Return GetV(Of Double)("zd")
        End Get
        Set(ByVal value As Double)
            SetV("zd", value)
        End Set
    End Property
    Public Property hd2() As Double Implements IComCallBack.hd2
        Get
            Return GetV(Of Double)("hd2")
        End Get
        Set(ByVal value As Double)
            SetV("hd2", value)
        End Set
    End Property
    Public Property x1() As Double Implements IComCallBack.x1
        Get
            Return GetV(Of Double)("x1")
        End Get
        Set(ByVal value As Double)
            SetV("x1", value)
        End Set
    End Property
    Public Property y1() As Double Implements IComCallBack.y1
        Get
            Return GetV(Of Double)("y1")
        End Get
        Set(ByVal value As Double)
            SetV("y1", value)
        End Set
    End Property
    Public Property SteelPreferencesCode() As String Implements IComCallBack.SteelPreferencesCode
        Get
            Return GetV(Of String)("SteelPreferencesCode")
        End Get
        Set(ByVal value As String)
            SetV("SteelPreferencesCode", value)
        End Set
    End Property
    Public Property APIFatigueParametersFatigueAnalysisType() As Integer Implements IComCallBack.APIFatigueParametersFatigueAnalysisType
        Get
            Return GetV(Of Integer)("APIFatigueParametersFatigueAnalysisType")
        End Get
        Set(ByVal value As Integer)
            SetV("APIFatigueParametersFatigueAnalysisType", value)
        End Set
    End Property
    Public ReadOnly Property PunchLoadAssignsOKToEnable() As Boolean Implements IComCallBack.PunchLoadAssignsOKToEnable
        Get
            Return GetV(Of Boolean)("PunchLoadAssignsOKToEnable")
        End Get
    End Property
    Public ReadOnly Property PunchLoadInteractiveOKToEnable() As Boolean Implements IComCallBack.PunchLoadInteractiveOKToEnable
        Get
            Return GetV(Of Boolean)("PunchLoadInteractiveOKToEnable")
        End Get
    End Property
    Public Property PlotUnDeformed() As Integer Implements IComCallBack.PlotUnDeformed
        Get
            Return GetV(Of Integer)("PlotUnDeformed")
        End Get
        Set(ByVal value As Integer)
            SetV("PlotUnDeformed", value)
        End Set
    End Property
    Public Property PlotDeformed() As Integer Implements IComCallBack.PlotDeformed
        Get
            Return GetV(Of Integer)("PlotDeformed")
        End Get
        Set(ByVal value As Integer)
            SetV("PlotDeformed", value)
        End Set
    End Property
    Public Property PlotShadow() As Integer Implements IComCallBack.PlotShadow
        Get
            Return GetV(Of Integer)("PlotShadow")
        End Get
        Set(ByVal value As Integer)
            SetV("PlotShadow", value)
        End Set
    End Property
    Public Property PlotCubic() As Integer Implements IComCallBack.PlotCubic
        Get
            Return GetV(Of Integer)("PlotCubic")
        End Get
        Set(ByVal value As Integer)
            SetV("PlotCubic", value)
        End Set
    End Property
    Public Property GraphGrid() As Integer Implements IComCallBack.GraphGrid
        Get
            Return GetV(Of Integer)("GraphGrid")
        End Get
        Set(ByVal value As Integer)
            SetV("GraphGrid", value)
        End Set
    End Property
    Public Property ScaleFactor() As Integer Implements IComCallBack.ScaleFactor
        Get
            Return GetV(Of Integer)("ScaleFactor")
        End Get
        Set(ByVal value As Integer)
            SetV("ScaleFactor", value)
        End Set
    End Property
    Public Property FScaleFactor() As Integer Implements IComCallBack.FScaleFactor
        Get
            Return GetV(Of Integer)("FScaleFactor")
        End Get
        Set(ByVal value As Integer)
            SetV("FScaleFactor", value)
        End Set
    End Property
    Public Property Component() As Integer Implements IComCallBack.Component
        Get
            Return GetV(Of Integer)("Component")
        End Get
        Set(ByVal value As Integer)
            SetV("Component", value)
        End Set
    End Property
    Public Property OutputType() As Integer Implements IComCallBack.OutputType
        Get
            Return GetV(Of Integer)("OutputType")
        End Get
        Set(ByVal value As Integer)
            SetV("OutputType", value)
        End Set
    End Property
    Public Property DisplayingDuplicates() As Boolean Implements IComCallBack.DisplayingDuplicates
        Get
            Return GetV(Of Boolean)("DisplayingDuplicates")
        End Get
        Set(ByVal value As Boolean)
            SetV("DisplayingDuplicates", value)
        End Set
    End Property
    Public Property ApplySetElementsToAllWindows() As Boolean Implements IComCallBack.ApplySetElementsToAllWindows
        Get
            Return GetV(Of Boolean)("ApplySetElementsToAllWindows")
        End Get
        Set(ByVal value As Boolean)
            SetV("ApplySetElementsToAllWindows", value)
        End Set
    End Property
    Public Property SteelMembersPresent() As Boolean Implements IComCallBack.SteelMembersPresent
        Get
            Return GetV(Of Boolean)("SteelMembersPresent")
        End Get
        Set(ByVal value As Boolean)
            SetV("SteelMembersPresent", value)
        End Set
    End Property
    Public Property SteelDefaultsSet() As Boolean Implements IComCallBack.SteelDefaultsSet
        Get
            Return GetV(Of Boolean)("SteelDefaultsSet")
        End Get
        Set(ByVal value As Boolean)
            SetV("SteelDefaultsSet", value)
        End Set
    End Property
    Public Property SteelResultsAvailable() As Boolean Implements IComCallBack.SteelResultsAvailable
        Get
            Return GetV(Of Boolean)("SteelResultsAvailable")
        End Get
        Set(ByVal value As Boolean)
            SetV("SteelResultsAvailable", value)
        End Set
    End Property
    Public Property SteelElement() As Integer Implements IComCallBack.SteelElement
        Get
            Return GetV(Of Integer)("SteelElement")
        End Get
        Set(ByVal value As Integer)
            SetV("SteelElement", value)
        End Set
    End Property
    Public Function GetSteelEnvelopes() As S_SteelEnvelopes() Implements IComCallBack.GetSteelEnvelopes
        Return GetV(Of S_SteelEnvelopes())(K("steelenvelopes"))
    End Function
    Public Sub SetSteelEnvelopes(ByVal Value As S_SteelEnvelopes()) Implements IComCallBack.SetSteelEnvelopes
        SetV(K("steelenvelopes"), Value)
    End Sub
    Public Function GetVect() As S_VECT() Implements IComCallBack.GetVect
        Return GetV(Of S_VECT())(K("vect"))
    End Function
    Public Sub SetVect(ByVal Value As S_VECT()) Implements IComCallBack.SetVect
        SetV(K("vect"), Value)
    End Sub
    Public Function GetResponseDisps(ByVal i As Integer, ByVal j As Integer) As S_VirginDisps Implements IComCallBack.GetResponseDisps
        Return GetV(Of S_VirginDisps)(K("responsedisps", i, j))
    End Function
    Public Sub SetResponseDisps(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_VirginDisps) Implements IComCallBack.SetResponseDisps
        SetV(K("responsedisps", i, j), Value)
    End Sub
    Public Function GetLineEnergy(ByVal i As Integer) As Double Implements IComCallBack.GetLineEnergy
        Return GetV(Of Double)(K("lineenergy", i))
    End Function
    Public Sub SetLineEnergy(ByVal i As Integer, ByVal Value As Double) Implements IComCallBack.SetLineEnergy
        SetV(K("lineenergy", i), Value)
    End Sub
    Public Property DisplayNLHingeStatus() As Boolean Implements IComCallBack.DisplayNLHingeStatus
        Get
            Return GetV(Of Boolean)("DisplayNLHingeStatus")
        End Get
        Set(ByVal value As Boolean)
            SetV("DisplayNLHingeStatus", value)
        End Set
    End Property
    Public Property FrameHingeAssignDimed() As Boolean Implements IComCallBack.FrameHingeAssignDimed
        Get
            Return GetV(Of Boolean)("FrameHingeAssignDimed")
        End Get
        Set(ByVal value As Boolean)
            SetV("FrameHingeAssignDimed", value)
        End Set
    End Property
    Public Function GetFrameHingeAssign(ByVal i As Integer) As S_FrameHingeAssign Implements IComCallBack.GetFrameHingeAssign
        Return GetV(Of S_FrameHingeAssign)(K("framehingeassign", i))
    End Function
    Public Sub SetFrameHingeAssign(ByVal i As Integer, ByVal Value As S_FrameHingeAssign) Implements IComCallBack.SetFrameHingeAssign
        SetV(K("framehingeassign", i), Value)
    End Sub
    Public Property PresentCoordSystem() As Integer Implements IComCallBack.PresentCoordSystem
        Get
            Return GetV(Of Integer)("PresentCoordSystem")
        End Get
        Set(ByVal value As Integer)
            SetV("PresentCoordSystem", value)
        End Set
    End Property
    Public Property PresentCoordSysBtn() As Integer Implements IComCallBack.PresentCoordSysBtn
        Get
            Return GetV(Of Integer)("PresentCoordSysBtn")
        End Get
        Set(ByVal value As Integer)
            SetV("PresentCoordSysBtn", value)
        End Set
    End Property
    Public Function GetAc() As S_Colors Implements IComCallBack.GetAc
        Return GetV(Of S_Colors)(K("ac"))
    End Function
    Public Sub SetAC(ByVal Value As S_Colors) Implements IComCallBack.SetAC
        SetV(K("ac"), Value)
    End Sub
    Public Property NonPwPbIsDrawing() As Boolean Implements IComCallBack.NonPwPbIsDrawing
        Get
            Return GetV(Of Boolean)("NonPwPbIsDrawing")
        End Get
        Set(ByVal value As Boolean)
            SetV("NonPwPbIsDrawing", value)
        End Set
    End Property
    Public Property CurrentTool2() As String Implements IComCallBack.CurrentTool2
        Get
            Return GetV(Of String)("CurrentTool2")
        End Get
        Set(ByVal value As String)
            SetV("CurrentTool2", value)
        End Set
    End Property
    Public Property ToolIsDrawing() As Boolean Implements IComCallBack.ToolIsDrawing
        Get
            Return GetV(Of Boolean)("ToolIsDrawing")
        End Get
        Set(ByVal value As Boolean)
            SetV("ToolIsDrawing", value)
        End Set
    End Property
    Public Function GetStructureSize() As STRUCTUREARRAY Implements IComCallBack.GetStructureSize
        Return GetV(Of STRUCTUREARRAY)(K("structuresize"))
    End Function
    Public Sub SetStructureSize(ByVal Value As STRUCTUREARRAY) Implements IComCallBack.SetStructureSize
        SetV(K("structuresize"), Value)
    End Sub
    Public Function GetSavWs() As WINDOWSTATEARRAY Implements IComCallBack.GetSavWs
        Return GetV(Of WINDOWSTATEARRAY)(K("savws"))
    End Function
    Public Sub SetSavWs(ByVal Value As WINDOWSTATEARRAY) Implements IComCallBack.SetSavWs
        SetV(K("savws"), Value)
    End Sub
    Public Function GetPointObject(ByVal i As Integer) As S_POINTOBJECTS Implements IComCallBack.GetPointObject
        Return GetV(Of S_POINTOBJECTS)(K("pointobject", i))
    End Function
    Public Sub SetPointObject(ByVal i As Integer, ByVal Value As S_POINTOBJECTS) Implements IComCallBack.SetPointObject
        SetV(K("pointobject", i), Value)
    End Sub
    Public Function GetPointObjectCoord(ByVal i As Integer) As S_POINTOBJECTS Implements IComCallBack.GetPointObjectCoord
        Return GetV(Of S_POINTOBJECTS)(K("pointobjectcoord", i))
    End Function
    Public Property NumberPointObjects() As Integer Implements IComCallBack.NumberPointObjects
        Get
            Return GetV(Of Integer)("NumberPointObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberPointObjects", value)
        End Set
    End Property
    Public Property MaxPointObjects() As Integer Implements IComCallBack.MaxPointObjects
        Get
            Return GetV(Of Integer)("MaxPointObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("MaxPointObjects", value)
        End Set
    End Property
    Public Function GettmpPointObject() As S_POINTOBJECTS Implements IComCallBack.GettmpPointObject
        Return GetV(Of S_POINTOBJECTS)(K("tmppointobject"))
    End Function
    Public Sub SetTmpPointObject(ByVal Value As S_POINTOBJECTS) Implements IComCallBack.SetTmpPointObject
        SetV(K("tmppointobject"), Value)
    End Sub
    Public Function GetDefaultPointObject() As S_POINTOBJECTS Implements IComCallBack.GetDefaultPointObject
        Return GetV(Of S_POINTOBJECTS)(K("defaultpointobject"))
    End Function
    Public Sub SetDefaultPointObject(ByVal Value As S_POINTOBJECTS) Implements IComCallBack.SetDefaultPointObject
        SetV(K("defaultpointobject"), Value)
    End Sub
    Public Function GettmpPointObjects() As S_POINTOBJECTS() Implements IComCallBack.GettmpPointObjects
        Return GetV(Of S_POINTOBJECTS())(K("tmppointobjects"))
    End Function
    Public Sub SettmpPointObjects(ByVal Value As S_POINTOBJECTS()) Implements IComCallBack.SettmpPointObjects
        SetV(K("tmppointobjects"), Value)
    End Sub
    Public Property tmpNumberPointObjects() As Integer Implements IComCallBack.tmpNumberPointObjects
        Get
            Return GetV(Of Integer)("tmpNumberPointObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("tmpNumberPointObjects", value)
        End Set
    End Property
    Public Property OldNumberPointObjects() As Integer Implements IComCallBack.OldNumberPointObjects
        Get
            Return GetV(Of Integer)("OldNumberPointObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("OldNumberPointObjects", value)
        End Set
    End Property
    Public Function GetPointLabelOrder() As Integer() Implements IComCallBack.GetPointLabelOrder
        Return GetV(Of Integer())(K("pointlabelorder"))
    End Function
    Public Sub SetPointLabelOrder(ByVal Value As Integer()) Implements IComCallBack.SetPointLabelOrder
        SetV(K("pointlabelorder"), Value)
    End Sub
    Public Property NumberPointLabels() As Integer Implements IComCallBack.NumberPointLabels
        Get
            Return GetV(Of Integer)("NumberPointLabels")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberPointLabels", value)
        End Set
    End Property
    Public Property HighlitedPointObject() As Integer Implements IComCallBack.HighlitedPointObject
        Get
            Return GetV(Of Integer)("HighlitedPointObject")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedPointObject", value)
        End Set
    End Property
    Public Property HighlitedLineObject() As Integer Implements IComCallBack.HighlitedLineObject
        Get
            Return GetV(Of Integer)("HighlitedLineObject")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedLineObject", value)
        End Set
    End Property
    Public Property HighlitedAreaObject() As Integer Implements IComCallBack.HighlitedAreaObject
        Get
            Return GetV(Of Integer)("HighlitedAreaObject")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedAreaObject", value)
        End Set
    End Property
    Public Property HighlitedAreaObjectEdge() As Integer Implements IComCallBack.HighlitedAreaObjectEdge
        Get
            Return GetV(Of Integer)("HighlitedAreaObjectEdge")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedAreaObjectEdge", value)
        End Set
    End Property
    Public Property HighlitedSolidObject() As Integer Implements IComCallBack.HighlitedSolidObject
        Get
            Return GetV(Of Integer)("HighlitedSolidObject")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedSolidObject", value)
        End Set
    End Property
    Public Property HighlitedNLLinkObject() As Integer Implements IComCallBack.HighlitedNLLinkObject
        Get
            Return GetV(Of Integer)("HighlitedNLLinkObject")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedNLLinkObject", value)
        End Set
    End Property
    Public Property HighlitedGenRefLineObject() As Integer Implements IComCallBack.HighlitedGenRefLineObject
        Get
            Return GetV(Of Integer)("HighlitedGenRefLineObject")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedGenRefLineObject", value)
        End Set
    End Property
    Public Property HighlitedObjectType() As String Implements IComCallBack.HighlitedObjectType
        Get
            Return GetV(Of String)("HighlitedObjectType")
        End Get
        Set(ByVal value As String)
            SetV("HighlitedObjectType", value)
        End Set
    End Property
    Public Property GenRefLineStationClicked() As Double Implements IComCallBack.GenRefLineStationClicked
        Get
            Return GetV(Of Double)("GenRefLineStationClicked")
        End Get
        Set(ByVal value As Double)
            SetV("GenRefLineStationClicked", value)
        End Set
    End Property
    Public Property GenRefLineCurrentWindowType() As Integer Implements IComCallBack.GenRefLineCurrentWindowType
        Get
            Return GetV(Of Integer)("GenRefLineCurrentWindowType")
        End Get
        Set(ByVal value As Integer)
            SetV("GenRefLineCurrentWindowType", value)
        End Set
    End Property
    Public Property HighlitedHingeLine() As Integer Implements IComCallBack.HighlitedHingeLine
        Get
            Return GetV(Of Integer)("HighlitedHingeLine")
        End Get
        Set(ByVal value As Integer)
            SetV("HighlitedHingeLine", value)
        End Set
    End Property
    Public Property HingeNumClicked() As Double Implements IComCallBack.HingeNumClicked
        Get
            Return GetV(Of Double)("HingeNumClicked")
        End Get
        Set(ByVal value As Double)
            SetV("HingeNumClicked", value)
        End Set
    End Property
    Public Function GettmpPointLabelOrder() As Integer() Implements IComCallBack.GettmpPointLabelOrder
        Return GetV(Of Integer())(K("tmppointlabelorder"))
    End Function
    Public Sub SettmpPointLabelOrder(ByVal Value As Integer()) Implements IComCallBack.SettmpPointLabelOrder
        SetV(K("tmppointlabelorder"), Value)
    End Sub
    Public Property tmpNumberPointLabels() As Integer Implements IComCallBack.tmpNumberPointLabels
        Get
            Return GetV(Of Integer)("tmpNumberPointLabels")
        End Get
        Set(ByVal value As Integer)
            SetV("tmpNumberPointLabels", value)
        End Set
    End Property
    Public Property NumberSprings() As Integer Implements IComCallBack.NumberSprings
        Get
            Return GetV(Of Integer)("NumberSprings")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberSprings", value)
        End Set
    End Property
    Public Function GetSpringAsmbld(ByVal i As Integer) As S_SpringAsmbld Implements IComCallBack.GetSpringAsmbld
        Return GetV(Of S_SpringAsmbld)(K("springasmbld", i))
    End Function
    Public Sub SetSpringAsmbld(ByVal i As Integer, ByVal Value As S_SpringAsmbld) Implements IComCallBack.SetSpringAsmbld
        SetV(K("springasmbld", i), Value)
    End Sub
    Public Property NumberMasses() As Integer Implements IComCallBack.NumberMasses
        Get
            Return GetV(Of Integer)("NumberMasses")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberMasses", value)
        End Set
    End Property
    Public Function GetMassAsmbld(ByVal i As Integer) As S_MassAsmbld Implements IComCallBack.GetMassAsmbld
        Return GetV(Of S_MassAsmbld)(K("massasmbld", i))
    End Function
    Public Sub SetMassAsmbld(ByVal i As Integer, ByVal Value As S_MassAsmbld) Implements IComCallBack.SetMassAsmbld
        SetV(K("massasmbld", i), Value)
    End Sub
    Public Property NumberPanelZones() As Integer Implements IComCallBack.NumberPanelZones
        Get
            Return GetV(Of Integer)("NumberPanelZones")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberPanelZones", value)
        End Set
    End Property
    Public Function GetPanelZone(ByVal i As Integer) As TYPanelZone Implements IComCallBack.GetPanelZone
        Return GetV(Of TYPanelZone)(K("panelzone", i))
    End Function
    Public Sub SetPanelZone(ByVal i As Integer, ByVal Value As TYPanelZone) Implements IComCallBack.SetPanelZone
        SetV(K("panelzone", i), Value)
    End Sub
    Public Property NumberVehRespCompPoints() As Integer Implements IComCallBack.NumberVehRespCompPoints
        Get
            Return GetV(Of Integer)("NumberVehRespCompPoints")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberVehRespCompPoints", value)
        End Set
    End Property
    Public Function GetVehRespCompPoint(ByVal i As Integer) As S_VehicleResponseComponents Implements IComCallBack.GetVehRespCompPoint
        Return GetV(Of S_VehicleResponseComponents)(K("vehrespcomppoint", i))
    End Function
    Public Sub SetVehRespCompPoint(ByVal i As Integer, ByVal Value As S_VehicleResponseComponents) Implements IComCallBack.SetVehRespCompPoint
        SetV(K("vehrespcomppoint", i), Value)
    End Sub
    Public Property NumberLineObjects() As Integer Implements IComCallBack.NumberLineObjects
        Get
            Return GetV(Of Integer)("NumberLineObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberLineObjects", value)
        End Set
    End Property
    Public Property MaxLineObjects() As Integer Implements IComCallBack.MaxLineObjects
        Get
            Return GetV(Of Integer)("MaxLineObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("MaxLineObjects", value)
        End Set
    End Property
    Public Function GetLineObject(ByVal i As Integer) As S_LINEOBJECTS Implements IComCallBack.GetLineObject
        Return GetV(Of S_LINEOBJECTS)(K("lineobject", i))
    End Function
    Public Sub SetLineObject(ByVal i As Integer, ByVal Value As S_LINEOBJECTS) Implements IComCallBack.SetLineObject
        SetV(K("lineobject", i), Value)
    End Sub
    Public Function GetLineObjectCoord(ByVal i As Integer) As S_LINEOBJECTS Implements IComCallBack.GetLineObjectCoord
        Return GetV(Of S_LINEOBJECTS)(K("lineobjectcoord", i))
    End Function
    Public Function GetTendonProp(ByVal i As Integer) As TENDONPROPERTYARRAY Implements IComCallBack.GetTendonProp
        Return GetV(Of TENDONPROPERTYARRAY)(K("tendonprop", i))
    End Function
    Public Sub SetTendonProp(ByVal i As Integer, ByVal Value As TENDONPROPERTYARRAY) Implements IComCallBack.SetTendonProp
        SetV(K("tendonprop", i), Value)
    End Sub
    Public Function GetCableProp(ByVal i As Integer) As CABLEPROPERTYARRAY Implements IComCallBack.GetCableProp
        Return GetV(Of CABLEPROPERTYARRAY)(K("cableprop", i))
    End Function
    Public Sub SetCableProp(ByVal i As Integer, ByVal Value As CABLEPROPERTYARRAY) Implements IComCallBack.SetCableProp
        SetV(K("cableprop", i), Value)
    End Sub
    Public Function GetFModifier(ByVal i As Integer) As TYFModifier Implements IComCallBack.GetFModifier
        Return GetV(Of TYFModifier)(K("fmodifier", i))
    End Function
    Public Sub SetFModifier(ByVal i As Integer, ByVal Value As TYFModifier) Implements IComCallBack.SetFModifier
        SetV(K("fmodifier", i), Value)
    End Sub
    Public Property NumberFModifiers() As Integer Implements IComCallBack.NumberFModifiers
        Get
            Return GetV(Of Integer)("NumberFModifiers")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberFModifiers", value)
        End Set
    End Property
    Public Function GetFFixity(ByVal i As Integer) As TYFFixity Implements IComCallBack.GetFFixity
        Return GetV(Of TYFFixity)(K("ffixity", i))
    End Function
    Public Sub SetFFixity(ByVal i As Integer, ByVal Value As TYFFixity) Implements IComCallBack.SetFFixity
        SetV(K("ffixity", i), Value)
    End Sub
    Public Property NumberFFixitys() As Integer Implements IComCallBack.NumberFFixitys
        Get
            Return GetV(Of Integer)("NumberFFixitys")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberFFixitys", value)
        End Set
    End Property
    Public Function GetPDForceAsmbld(ByVal i As Integer) As S_PDForceAsmbld Implements IComCallBack.GetPDForceAsmbld
        Return GetV(Of S_PDForceAsmbld)(K("pdforceasmbld", i))
    End Function
    Public Sub SetPDForceAsmbld(ByVal i As Integer, ByVal Value As S_PDForceAsmbld) Implements IComCallBack.SetPDForceAsmbld
        SetV(K("pdforceasmbld", i), Value)
    End Sub
    Public Property NumberFSprings() As Integer Implements IComCallBack.NumberFSprings
        Get
            Return GetV(Of Integer)("NumberFSprings")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberFSprings", value)
        End Set
    End Property
    Public Function GetFSpring(ByVal i As Integer) As TYFSpring Implements IComCallBack.GetFSpring
        Return GetV(Of TYFSpring)(K("fspring", i))
    End Function
    Public Sub SetFSpring(ByVal i As Integer, ByVal Value As TYFSpring) Implements IComCallBack.SetFSpring
        SetV(K("fspring", i), Value)
    End Sub
    Public Function GetFMass(ByVal i As Integer) As TYFMass Implements IComCallBack.GetFMass
        Return GetV(Of TYFMass)(K("fmass", i))
    End Function
    Public Sub SetFMass(ByVal i As Integer, ByVal Value As TYFMass) Implements IComCallBack.SetFMass
        SetV(K("fmass", i), Value)
    End Sub
    Public Property NumberMatTemps() As Integer Implements IComCallBack.NumberMatTemps
        Get
            Return GetV(Of Integer)("NumberMatTemps")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberMatTemps", value)
        End Set
    End Property
    Public Function GetMatTemp(ByVal i As Integer) As TYELEMTEMP Implements IComCallBack.GetMatTemp
        Return GetV(Of TYELEMTEMP)(K("mattemp", i))
    End Function
    Public Sub SetMatTemp(ByVal i As Integer, ByVal Value As TYELEMTEMP) Implements IComCallBack.SetMatTemp
        SetV(K("mattemp", i), Value)
    End Sub
    Public Property NumberFFireProofings() As Integer Implements IComCallBack.NumberFFireProofings
        Get
            Return GetV(Of Integer)("NumberFFireProofings")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberFFireProofings", value)
        End Set
    End Property
    Public Function GetFFireProofing(ByVal i As Integer) As TYFFireProofing Implements IComCallBack.GetFFireProofing
        Return GetV(Of TYFFireProofing)(K("ffireproofing", i))
    End Function
    Public Sub SetFFireProofing(ByVal i As Integer, ByVal Value As TYFFireProofing) Implements IComCallBack.SetFFireProofing
        SetV(K("ffireproofing", i), Value)
    End Sub
    Public Property NumberVehRespCompLines() As Integer Implements IComCallBack.NumberVehRespCompLines
        Get
            Return GetV(Of Integer)("NumberVehRespCompLines")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberVehRespCompLines", value)
        End Set
    End Property
    Public Function GetVehRespCompLine(ByVal i As Integer) As S_VehicleResponseComponents Implements IComCallBack.GetVehRespCompLine
        Return GetV(Of S_VehicleResponseComponents)(K("vehrespcompline", i))
    End Function
    Public Sub SetVehRespCompLine(ByVal i As Integer, ByVal Value As S_VehicleResponseComponents) Implements IComCallBack.SetVehRespCompLine
        SetV(K("vehrespcompline", i), Value)
    End Sub
    Public Function GetAreaObject(ByVal i As Integer) As S_AREAOBJECTS Implements IComCallBack.GetAreaObject
        Return GetV(Of S_AREAOBJECTS)(K("areaobject", i))
    End Function
    Public Sub SetAreaObject(ByVal i As Integer, ByVal Value As S_AREAOBJECTS) Implements IComCallBack.SetAreaObject
        SetV(K("areaobject", i), Value)
    End Sub
    Public Function GetAreaObjectCoord(ByVal i As Integer) As S_AREAOBJECTS Implements IComCallBack.GetAreaObjectCoord
        Return GetV(Of S_AREAOBJECTS)(K("areaobjectcoord", i))
    End Function
    Public Property NumberAreaObjects() As Integer Implements IComCallBack.NumberAreaObjects
        Get
            Return GetV(Of Integer)("NumberAreaObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberAreaObjects", value)
        End Set
    End Property
    Public Property NumberSolidObjects() As Integer Implements IComCallBack.NumberSolidObjects
        Get
            Return GetV(Of Integer)("NumberSolidObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberSolidObjects", value)
        End Set
    End Property
    Public Function GetSolidObject(ByVal i As Integer) As S_SOLIDOBJECTS Implements IComCallBack.GetSolidObject
        Return GetV(Of S_SOLIDOBJECTS)(K("solidobject", i))
    End Function
    Public Sub SetSolidObject(ByVal i As Integer, ByVal Value As S_SOLIDOBJECTS) Implements IComCallBack.SetSolidObject
        SetV(K("solidobject", i), Value)
    End Sub
    Public Function GetSolidObjectCoord(ByVal i As Integer) As S_SOLIDOBJECTS Implements IComCallBack.GetSolidObjectCoord
        Return GetV(Of S_SOLIDOBJECTS)(K("solidobjectcoord", i))
    End Function
    Public Function GetSolidStress(ByVal i As Integer, ByVal j As Integer) As S_ELEMSTRESS Implements IComCallBack.GetSolidStress
        Return GetV(Of S_ELEMSTRESS)(K("solidstress", i, j))
    End Function
    Public Sub SetSolidStress(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_ELEMSTRESS) Implements IComCallBack.SetSolidStress
        SetV(K("solidstress", i, j), Value)
    End Sub
    Public Function GetSoSPLoadAsmbldContours(ByVal i As Integer, ByVal j As Integer) As S_SoSPLoadAsmbld Implements IComCallBack.GetSoSPLoadAsmbldContours
        Return GetV(Of S_SoSPLoadAsmbld)(K("sosploadasmbldcontours", i, j))
    End Function
    Public Sub SetSoSPLoadAsmbldContours(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_SoSPLoadAsmbld) Implements IComCallBack.SetSoSPLoadAsmbldContours
        SetV(K("sosploadasmbldcontours", i, j), Value)
    End Sub
    Public Function GetSSpringAsmbldContours(ByVal i As Integer, ByVal j As Integer) As S_SoSPLoadAsmbld Implements IComCallBack.GetSSpringAsmbldContours
        Return GetV(Of S_SoSPLoadAsmbld)(K("sspringasmbldcontours", i, j))
    End Function
    Public Sub SetSSpringAsmbldContours(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_SoSPLoadAsmbld) Implements IComCallBack.SetSSpringAsmbldContours
        SetV(K("sspringasmbldcontours", i, j), Value)
    End Sub
    Public Function GetSoPPLoadAsmbld(ByVal i As Integer) As S_SoPPLoadAsmbld Implements IComCallBack.GetSoPPLoadAsmbld
        Return GetV(Of S_SoPPLoadAsmbld)(K("sopploadasmbld", i))
    End Function
    Public Sub SetSoPPLoadAsmbld(ByVal i As Integer, ByVal Value As S_SoPPLoadAsmbld) Implements IComCallBack.SetSoPPLoadAsmbld
        SetV(K("sopploadasmbld", i), Value)
    End Sub
    Public Function GetSoTLoadAsmbld(ByVal i As Integer) As S_SoTLoadAsmbld Implements IComCallBack.GetSoTLoadAsmbld
        Return GetV(Of S_SoTLoadAsmbld)(K("sotloadasmbld", i))
    End Function
    Public Sub SetSoTLoadAsmbld(ByVal i As Integer, ByVal Value As S_SoTLoadAsmbld) Implements IComCallBack.SetSoTLoadAsmbld
        SetV(K("sotloadasmbld", i), Value)
    End Sub
    Public Function GetSoMatTempAsmbld(ByVal i As Integer) As S_SoMatTempAsmbld Implements IComCallBack.GetSoMatTempAsmbld
        Return GetV(Of S_SoMatTempAsmbld)(K("somattempasmbld", i))
    End Function
    Public Sub SetSoMatTempAsmbld(ByVal i As Integer, ByVal Value As S_SoMatTempAsmbld) Implements IComCallBack.SetSoMatTempAsmbld
        SetV(K("somattempasmbld", i), Value)
    End Sub
    Public Property NumberNLLinkObjects() As Integer Implements IComCallBack.NumberNLLinkObjects
        Get
            Return GetV(Of Integer)("NumberNLLinkObjects")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberNLLinkObjects", value)
        End Set
    End Property
    Public Function GetNLLinkObject(ByVal i As Integer) As S_NLLINKOBJECTS Implements IComCallBack.GetNLLinkObject
        Return GetV(Of S_NLLINKOBJECTS)(K("nllinkobject", i))
    End Function
    Public Sub SetNLLinkObject(ByVal i As Integer, ByVal Value As S_NLLINKOBJECTS) Implements IComCallBack.SetNLLinkObject
        SetV(K("nllinkobject", i), Value)
    End Sub
    Public Function GetNLLinkObjectCoord(ByVal i As Integer) As S_NLLINKOBJECTS Implements IComCallBack.GetNLLinkObjectCoord
        Return GetV(Of S_NLLINKOBJECTS)(K("nllinkobjectcoord", i))
    End Function
    Public Function GetCoordSystem(ByVal i As Integer) As COORDSYSTEMARRAY Implements IComCallBack.GetCoordSystem
        Return GetV(Of COORDSYSTEMARRAY)(K("coordsystem", i))
    End Function
    Public Sub SetCoordSystem(ByVal i As Integer, ByVal Value As COORDSYSTEMARRAY) Implements IComCallBack.SetCoordSystem
        SetV(K("coordsystem", i), Value)
    End Sub
    Public Property FOverL() As Double Implements IComCallBack.FOverL
        Get
            Return GetV(Of Double)("FOverL")
        End Get
        Set(ByVal value As Double)
            SetV("FOverL", value)
        End Set
    End Property
    Public Property FTimesL() As Double Implements IComCallBack.FTimesL
        Get
            Return GetV(Of Double)("FTimesL")
        End Get
        Set(ByVal value As Double)
            SetV("FTimesL", value)
        End Set
    End Property
    Public Property ULength() As Double Implements IComCallBack.ULength
        Get
            Return GetV(Of Double)("ULength")
        End Get
        Set(ByVal value As Double)
            SetV("ULength", value)
        End Set
    End Property
    Public Property Force() As Double Implements IComCallBack.Force
        Get
            Return GetV(Of Double)("Force")
        End Get
        Set(ByVal value As Double)
            SetV("Force", value)
        End Set
    End Property
    Public Property FOverL2() As Double Implements IComCallBack.FOverL2
        Get
            Return GetV(Of Double)("FOverL2")
        End Get
        Set(ByVal value As Double)
            SetV("FOverL2", value)
        End Set
    End Property
    Public Property FOverL3() As Double Implements IComCallBack.FOverL3
        Get
            Return GetV(Of Double)("FOverL3")
        End Get
        Set(ByVal value As Double)
            SetV("FOverL3", value)
        End Set
    End Property
    Public Property NumberShellSections() As Integer Implements IComCallBack.NumberShellSections
        Get
            Return GetV(Of Integer)("NumberShellSections")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberShellSections", value)
        End Set
    End Property
    Public Function GetShellSection(ByVal i As Integer) As SHELLSECTIONARRAY Implements IComCallBack.GetShellSection
        Return GetV(Of SHELLSECTIONARRAY)(K("shellsection", i))
    End Function
    Public Sub SetShellSection(ByVal i As Integer, ByVal Value As SHELLSECTIONARRAY) Implements IComCallBack.SetShellSection
        SetV(K("shellsection", i), Value)
    End Sub
    Public Property NumberNLLinkProps() As Integer Implements IComCallBack.NumberNLLinkProps
        Get
            Return GetV(Of Integer)("NumberNLLinkProps")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberNLLinkProps", value)
        End Set
    End Property
    Public Function GetNLLinkProp(ByVal i As Integer) As NLLINKPROPARRAY Implements IComCallBack.GetNLLinkProp
        Return GetV(Of NLLINKPROPARRAY)(K("nllinkprop", i))
    End Function
    Public Sub SetNLLinkProp(ByVal i As Integer, ByVal Value As NLLINKPROPARRAY) Implements IComCallBack.SetNLLinkProp
        SetV(K("nllinkprop", i), Value)
    End Sub
    Public Property NumberCableProps() As Integer Implements IComCallBack.NumberCableProps
        Get
            Return GetV(Of Integer)("NumberCableProps")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberCableProps", value)
        End Set
    End Property
    Public Property NumberTendonProps() As Integer Implements IComCallBack.NumberTendonProps
        Get
            Return GetV(Of Integer)("NumberTendonProps")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberTendonProps", value)
        End Set
    End Property
    Public Property AnalysisModelReady() As Integer Implements IComCallBack.AnalysisModelReady
        Get
            Return GetV(Of Integer)("AnalysisModelReady")
        End Get
        Set(ByVal value As Integer)
            SetV("AnalysisModelReady", value)
        End Set
    End Property
    Public Property DisplayMode() As Integer Implements IComCallBack.DisplayMode
        Get
            Return GetV(Of Integer)("DisplayMode")
        End Get
        Set(ByVal value As Integer)
            SetV("DisplayMode", value)
        End Set
    End Property
    Public Property DisplayType() As Integer Implements IComCallBack.DisplayType
        Get
            Return GetV(Of Integer)("DisplayType")
        End Get
        Set(ByVal value As Integer)
            SetV("DisplayType", value)
        End Set
    End Property
    Public Property DisplayIndex() As Integer Implements IComCallBack.DisplayIndex
        Get
            Return GetV(Of Integer)("DisplayIndex")
        End Get
        Set(ByVal value As Integer)
            SetV("DisplayIndex", value)
        End Set
    End Property
    Public Function GetDisplayInteger() As Integer() Implements IComCallBack.GetDisplayInteger
        Return GetV(Of Integer())(K("displayinteger"))
    End Function
    Public Sub SetDisplayInteger(ByVal Value As Integer()) Implements IComCallBack.SetDisplayInteger
        SetV(K("displayinteger"), Value)
    End Sub
    Public Function GetRestraint(ByVal i As Integer) As TYRestraint Implements IComCallBack.GetRestraint
        Return GetV(Of TYRestraint)(K("restraint", i))
    End Function
    Public Sub SetRestraint(ByVal i As Integer, ByVal Value As TYRestraint) Implements IComCallBack.SetRestraint
        SetV(K("restraint", i), Value)
    End Sub
    Public Property NumberRestraints() As Integer Implements IComCallBack.NumberRestraints
        Get
            Return GetV(Of Integer)("NumberRestraints")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberRestraints", value)
        End Set
    End Property
    Public Property MaxRestraints() As Integer Implements IComCallBack.MaxRestraints
        Get
            Return GetV(Of Integer)("MaxRestraints")
        End Get
        Set(ByVal value As Integer)
            SetV("MaxRestraints", value)
        End Set
    End Property
    Public Sub SetRestraintDPattern(ByRef Rt As Boolean(), ByRef pattern13 As Integer, ByRef pattern23 As Integer) Implements IComCallBack.SetRestraintDPattern
        SetV(K("restraintdpattern", Rt, pattern13), pattern23)
    End Sub
    Public Function GetDimensions() As S_Dimensions Implements IComCallBack.GetDimensions
        Return GetV(Of S_Dimensions)(K("dimensions"))
    End Function
    Public Sub SetDimensions(ByVal Value As S_Dimensions) Implements IComCallBack.SetDimensions
        SetV(K("dimensions"), Value)
    End Sub
    Public Function GetFocusPointPw(ByVal i As Integer) As FOCUSPOINTPWARRAY Implements IComCallBack.GetFocusPointPw
        Return GetV(Of FOCUSPOINTPWARRAY)(K("focuspointpw", i))
    End Function
    Public Sub SetFocusPointPw(ByVal i As Integer, ByVal Value As FOCUSPOINTPWARRAY) Implements IComCallBack.SetFocusPointPw
        SetV(K("focuspointpw", i), Value)
    End Sub
    Public Property NumberSecttions() As Integer Implements IComCallBack.NumberSecttions
        Get
            Return GetV(Of Integer)("NumberSecttions")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberSecttions", value)
        End Set
    End Property
    Public Property MaxSections() As Integer Implements IComCallBack.MaxSections
        Get
            Return GetV(Of Integer)("MaxSections")
        End Get
        Set(ByVal value As Integer)
            SetV("MaxSections", value)
        End Set
    End Property
    Public Property NumberVSs() As Integer Implements IComCallBack.NumberVSs
        Get
            Return GetV(Of Integer)("NumberVSs")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberVSs", value)
        End Set
    End Property
    Public Property MaxVSs() As Integer Implements IComCallBack.MaxVSs
        Get
            Return GetV(Of Integer)("MaxVSs")
        End Get
        Set(ByVal value As Integer)
            SetV("MaxVSs", value)
        End Set
    End Property
    Public Function GetVS(ByVal i As Integer) As VSARRAY Implements IComCallBack.GetVS
        Return GetV(Of VSARRAY)(K("vs", i))
    End Function
    Public Sub SetVS(ByVal i As Integer, ByVal Value As VSARRAY) Implements IComCallBack.SetVS
        SetV(K("vs", i), Value)
    End Sub
    Public Function GetFOffset(ByVal i As Integer) As TYFOffset Implements IComCallBack.GetFOffset
        Return GetV(Of TYFOffset)(K("foffset", i))
    End Function
    Public Sub SetFOffset(ByVal i As Integer, ByVal Value As TYFOffset) Implements IComCallBack.SetFOffset
        SetV(K("foffset", i), Value)
    End Sub
    Public Property NumberFOffsets() As Integer Implements IComCallBack.NumberFOffsets
        Get
            Return GetV(Of Integer)("NumberFOffsets")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberFOffsets", value)
        End Set
    End Property
    Public Sub SetPlotVariables(ByVal ipw As Integer, ByVal ws As WINDOWSTATEARRAY) Implements IComCallBack.SetPlotVariables
        SetV(K("plotvariables", ipw), ws)
    End Sub
    Public Function GetMiscOptions() As S_MiscOptions Implements IComCallBack.GetMiscOptions
        Return GetV(Of S_MiscOptions)(K("miscoptions"))
    End Function
    Public Sub SetMiscOptions(ByVal Value As S_MiscOptions) Implements IComCallBack.SetMiscOptions
        SetV(K("miscoptions"), Value)
    End Sub
    Public Property ProgramActive() As Boolean Implements IComCallBack.ProgramActive
        Get
            Return GetV(Of Boolean)("ProgramActive")
        End Get
        Set(ByVal value As Boolean)
            SetV("ProgramActive", value)
        End Set
    End Property
    Public Function GetWaveDisplayOn(ByVal index As Integer) As Boolean Implements IComCallBack.GetWaveDisplayOn
        Return GetV(Of Boolean)(K("wavedisplayon", index))
    End Function
    Public Sub SetWaveDisplayOn(ByVal index As Integer, ByVal Value As Boolean) Implements IComCallBack.SetWaveDisplayOn
        SetV(K("wavedisplayon", index), Value)
    End Sub
    Public Function GetWaveAnimationOn(ByVal index As Integer) As Boolean Implements IComCallBack.GetWaveAnimationOn
        Return GetV(Of Boolean)(K("waveanimationon", index))
    End Function
    Public Sub SetWaveAnimationOn(ByVal index As Integer, ByVal Value As Boolean) Implements IComCallBack.SetWaveAnimationOn
        SetV(K("waveanimationon", index), Value)
    End Sub
    Public Property FloodActive() As Boolean Implements IComCallBack.FloodActive
        Get
            Return GetV(Of Boolean)("FloodActive")
        End Get
        Set(ByVal value As Boolean)
            SetV("FloodActive", value)
        End Set
    End Property
    Public Property DBInteractive() As Boolean Implements IComCallBack.DBInteractive
        Get
            Return GetV(Of Boolean)("DBInteractive")
        End Get
        Set(ByVal value As Boolean)
            SetV("DBInteractive", value)
        End Set
    End Property
    Public Property AnalysisModelIsRunning() As Boolean Implements IComCallBack.AnalysisModelIsRunning
        Get
            Return GetV(Of Boolean)("AnalysisModelIsRunning")
        End Get
        Set(ByVal value As Boolean)
            SetV("AnalysisModelIsRunning", value)
        End Set
    End Property
    Public Property CreatingAnalysisModel() As Boolean Implements IComCallBack.CreatingAnalysisModel
        Get
            Return GetV(Of Boolean)("CreatingAnalysisModel")
        End Get
        Set(ByVal value As Boolean)
            SetV("CreatingAnalysisModel", value)
        End Set
    End Property
    Public Property MakingAVIFile() As Boolean Implements IComCallBack.MakingAVIFile
        Get
            Return GetV(Of Boolean)("MakingAVIFile")
        End Get
        Set(ByVal value As Boolean)
            SetV("MakingAVIFile", value)
        End Set
    End Property
    Public Property DoingDesign() As Boolean Implements IComCallBack.DoingDesign
        Get
            Return GetV(Of Boolean)("DoingDesign")
        End Get
        Set(ByVal value As Boolean)
            SetV("DoingDesign", value)
        End Set
    End Property
    Public Property CreatingDatabaseTables() As Boolean Implements IComCallBack.CreatingDatabaseTables
        Get
            Return GetV(Of Boolean)("CreatingDatabaseTables")
        End Get
        Set(ByVal value As Boolean)
            SetV("CreatingDatabaseTables", value)
        End Set
    End Property
    Public Property ModelOpen() As Boolean Implements IComCallBack.ModelOpen
        Get
            Return GetV(Of Boolean)("ModelOpen")
        End Get
        Set(ByVal value As Boolean)
            SetV("ModelOpen", value)
        End Set
    End Property
    Public ReadOnly Property BringAnalysisFormToFrontIfNeeded() As Boolean Implements IComCallBack.BringAnalysisFormToFrontIfNeeded
        Get
            Return GetV(Of Boolean)("BringAnalysisFormToFrontIfNeeded")
        End Get
    End Property
    Public Property AnalysisFormVisible() As Boolean Implements IComCallBack.AnalysisFormVisible
        Get
            Return GetV(Of Boolean)("AnalysisFormVisible")
        End Get
        Set(ByVal value As Boolean)
            SetV("AnalysisFormVisible", value)
        End Set
    End Property
    Public Sub SetPointObjectOnPlane(ByVal i As Integer, ByVal j As Integer, ByVal Value As String) Implements IComCallBack.SetPointObjectOnPlane
        SetV(K("pointobjectonplane", i, j), Value)
    End Sub
    Public Property CanSelect() As Boolean Implements IComCallBack.CanSelect
        Get
            Return GetV(Of Boolean)("CanSelect")
        End Get
        Set(ByVal value As Boolean)
            SetV("CanSelect", value)
        End Set
    End Property
    Public Property LockGuideLines() As Boolean Implements IComCallBack.LockGuideLines
        Get
            Return GetV(Of Boolean)("LockGuideLines")
        End Get
        Set(ByVal value As Boolean)
            SetV("LockGuideLines", value)
        End Set
    End Property
    Public Property FirstSelectionMade() As Boolean Implements IComCallBack.FirstSelectionMade
        Get
            Return GetV(Of Boolean)("FirstSelectionMade")
        End Get
        Set(ByVal value As Boolean)
            SetV("FirstSelectionMade", value)
        End Set
    End Property
    Public Property GenRefLineMode() As Integer Implements IComCallBack.GenRefLineMode
        Get
            Return GetV(Of Integer)("GenRefLineMode")
        End Get
        Set(ByVal value As Integer)
            SetV("GenRefLineMode", value)
        End Set
    End Property
    Public Property CurrentGenRefLine() As Integer Implements IComCallBack.CurrentGenRefLine
        Get
            Return GetV(Of Integer)("CurrentGenRefLine")
        End Get
        Set(ByVal value As Integer)
            SetV("CurrentGenRefLine", value)
        End Set
    End Property
    Public Property CurrentGenRefLineItemType() As Integer Implements IComCallBack.CurrentGenRefLineItemType
        Get
            Return GetV(Of Integer)("CurrentGenRefLineItemType")
        End Get
        Set(ByVal value As Integer)
            SetV("CurrentGenRefLineItemType", value)
        End Set
    End Property
    Public Property CurrentGenRefLineItem() As Integer Implements IComCallBack.CurrentGenRefLineItem
        Get
            Return GetV(Of Integer)("CurrentGenRefLineItem")
        End Get
        Set(ByVal value As Integer)
            SetV("CurrentGenRefLineItem", value)
        End Set
    End Property
    Public Property NumberGenRefLines() As Integer Implements IComCallBack.NumberGenRefLines
        Get
            Return GetV(Of Integer)("NumberGenRefLines")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberGenRefLines", value)
        End Set
    End Property
    Public Function GetGenRefLine(ByVal i As Integer) As S_GenRefLine Implements IComCallBack.GetGenRefLine
        Return GetV(Of S_GenRefLine)(K("genrefline", i))
    End Function
    Public Sub SetGenRefLine(ByVal i As Integer, ByVal Value As S_GenRefLine) Implements IComCallBack.SetGenRefLine
        SetV(K("genrefline", i), Value)
    End Sub
    Public Property NumberRefLines() As Integer Implements IComCallBack.NumberRefLines
        Get
            Return GetV(Of Integer)("NumberRefLines")
        End Get
        Set(ByVal value As Integer)
            SetV("NumberRefLines", value)
        End Set
    End Property
    Public Function GetReferenceLine(ByVal i As Integer) As S_REFERENCELINE Implements IComCallBack.GetReferenceLine
        Return GetV(Of S_REFERENCELINE)(K("referenceline", i))
    End Function
    Public Sub SetReferenceLine(ByVal i As Integer, ByVal Value As S_REFERENCELINE) Implements IComCallBack.SetReferenceLine
        SetV(K("referenceline", i), Value)
    End Sub
    Public Property TGLZ() As Integer Implements IComCallBack.TGLZ
        Get
            Return GetV(Of Integer)("TGLZ")
        End Get
        Set(ByVal value As Integer)
            SetV("TGLZ", value)
        End Set
    End Property
    Public Function GetGuideZ(ByVal i As Integer) As S_GUIDE Implements IComCallBack.GetGuideZ
        Return GetV(Of S_GUIDE)(K("guidez", i))
    End Function
    Public Sub SetGuideZ(ByVal i As Integer, ByVal Value As S_GUIDE) Implements IComCallBack.SetGuideZ
        SetV(K("guidez", i), Value)
    End Sub
    Public Property SnapToGridIntersection() As Boolean Implements IComCallBack.SnapToGridIntersection
        Get
            Return GetV(Of Boolean)("SnapToGridIntersection")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToGridIntersection", value)
        End Set
    End Property
    Public Property SnapToLineIntersection() As Boolean Implements IComCallBack.SnapToLineIntersection
        Get
            Return GetV(Of Boolean)("SnapToLineIntersection")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToLineIntersection", value)
        End Set
    End Property
    Public Property SnapToLinePerpendicular() As Boolean Implements IComCallBack.SnapToLinePerpendicular
        Get
            Return GetV(Of Boolean)("SnapToLinePerpendicular")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToLinePerpendicular", value)
        End Set
    End Property
    Public Property SnapToMidPoint() As Boolean Implements IComCallBack.SnapToMidPoint
        Get
            Return GetV(Of Boolean)("SnapToMidPoint")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToMidPoint", value)
        End Set
    End Property
    Public Property SnapToEndPoint() As Boolean Implements IComCallBack.SnapToEndPoint
        Get
            Return GetV(Of Boolean)("SnapToEndPoint")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToEndPoint", value)
        End Set
    End Property
    Public Property SnapToColumn() As Boolean Implements IComCallBack.SnapToColumn
        Get
            Return GetV(Of Boolean)("SnapToColumn")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToColumn", value)
        End Set
    End Property
    Public Property SnapToGuideLines() As Boolean Implements IComCallBack.SnapToGuideLines
        Get
            Return GetV(Of Boolean)("SnapToGuideLines")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToGuideLines", value)
        End Set
    End Property
    Public Property SnapToInvisibleGrid() As Boolean Implements IComCallBack.SnapToInvisibleGrid
        Get
            Return GetV(Of Boolean)("SnapToInvisibleGrid")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToInvisibleGrid", value)
        End Set
    End Property
    Public Property SnapToLine() As Boolean Implements IComCallBack.SnapToLine
        Get
            Return GetV(Of Boolean)("SnapToLine")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapToLine", value)
        End Set
    End Property
    Public Property SnapOrthoGrids() As Boolean Implements IComCallBack.SnapOrthoGrids
        Get
            Return GetV(Of Boolean)("SnapOrthoGrids")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapOrthoGrids", value)
        End Set
    End Property
    Public Property SnapOrthoPreviousSnap() As Boolean Implements IComCallBack.SnapOrthoPreviousSnap
        Get
            Return GetV(Of Boolean)("SnapOrthoPreviousSnap")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapOrthoPreviousSnap", value)
        End Set
    End Property
    Public Property SnapOrthoPoints() As Boolean Implements IComCallBack.SnapOrthoPoints
        Get
            Return GetV(Of Boolean)("SnapOrthoPoints")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapOrthoPoints", value)
        End Set
    End Property
    Public Property SnapOrthoCurrentlyDrawnPoints() As Boolean Implements IComCallBack.SnapOrthoCurrentlyDrawnPoints
        Get
            Return GetV(Of Boolean)("SnapOrthoCurrentlyDrawnPoints")
        End Get
        Set(ByVal value As Boolean)
            SetV("SnapOrthoCurrentlyDrawnPoints", value)
        End Set
    End Property
    Public Property zgmin() As Double Implements IComCallBack.zgmin
        Get
            Return GetV(Of Double)("zgmin")
        End Get
        Set(ByVal value As Double)
            SetV("zgmin", value)
        End Set
    End Property
    Public Property zgmax() As Double Implements IComCallBack.zgmax
        Get
            Return GetV(Of Double)("zgmax")
        End Get
        Set(ByVal value As Double)
            SetV("zgmax", value)
        End Set
    End Property
    Public Function GetPrevious() As S_Previous Implements IComCallBack.GetPrevious
        Return GetV(Of S_Previous)(K("previous"))
    End Function
    Public Sub SetPrevious(ByVal Value As S_Previous) Implements IComCallBack.SetPrevious
        SetV(K("previous"), Value)
    End Sub
    Public Property DrawGuideLineMode() As Boolean Implements IComCallBack.DrawGuideLineMode
        Get
            Return GetV(Of Boolean)("DrawGuideLineMode")
        End Get
        Set(ByVal value As Boolean)
            SetV("DrawGuideLineMode", value)
        End Set
    End Property
    Public Property AssignPropFormLeft() As Integer Implements IComCallBack.AssignPropFormLeft
        Get
            Return GetV(Of Integer)("AssignPropFormLeft")
        End Get
        Set(ByVal value As Integer)
            SetV("AssignPropFormLeft", value)
        End Set
    End Property
    Public Property AssignPropFormTop() As Integer Implements IComCallBack.AssignPropFormTop
        Get
            Return GetV(Of Integer)("AssignPropFormTop")
        End Get
        Set(ByVal value As Integer)
            SetV("AssignPropFormTop", value)
        End Set
    End Property
    Public Property AssignPropLoaded() As Boolean Implements IComCallBack.AssignPropLoaded
        Get
            Return GetV(Of Boolean)("AssignPropLoaded")
        End Get
        Set(ByVal value As Boolean)
            SetV("AssignPropLoaded", value)
        End Set
    End Property
    Public Property ShiftKeyDown() As Boolean Implements IComCallBack.ShiftKeyDown
        Get
            Return GetV(Of Boolean)("ShiftKeyDown")
        End Get
        Set(ByVal value As Boolean)
            SetV("ShiftKeyDown", value)
        End Set
    End Property
    Public Property GettingUnitsOnly() As Boolean Implements IComCallBack.GettingUnitsOnly
        Get
            Return GetV(Of Boolean)("GettingUnitsOnly")
        End Get
        Set(ByVal value As Boolean)
            SetV("GettingUnitsOnly", value)
        End Set
    End Property
    Public Property FormCancelled() As Boolean Implements IComCallBack.FormCancelled
        Get
            Return GetV(Of Boolean)("FormCancelled")
        End Get
        Set(ByVal value As Boolean)
            SetV("FormCancelled", value)
        End Set
    End Property
    Public Property FORMGRAY() As Integer Implements IComCallBack.FORMGRAY
        Get
            Return GetV(Of Integer)("FORMGRAY")
        End Get
        Set(ByVal value As Integer)
            SetV("FORMGRAY", value)
        End Set
    End Property
    Public Property flxGridModified() As Boolean Implements IComCallBack.flxGridModified
        Get
            Return GetV(Of Boolean)("flxGridModified")
        End Get
        Set(ByVal value As Boolean)
            SetV("flxGridModified", value)
        End Set
    End Property
    Public Function GetTendonPropWithSpecifiedMType(ByVal t As Integer) As Boolean Implements IComCallBack.GetTendonPropWithSpecifiedMType
        Return GetV(Of Boolean)(K("tendonpropwithspecifiedmtype", t))
    End Function
    Public Function GetCablePropWithSpecifiedMType(ByVal t As Integer) As Boolean Implements IComCallBack.GetCablePropWithSpecifiedMType
        Return GetV(Of Boolean)(K("cablepropwithspecifiedmtype", t))
    End Function
    Public Function GetFrameSectionWithSpecifiedMType(ByVal t As Integer) As Boolean Implements IComCallBack.GetFrameSectionWithSpecifiedMType
        Return GetV(Of Boolean)(K("framesectionwithspecifiedmtype", t))
    End Function
    Public Function GetShellSectionWithSpecifiedMType(ByVal t As Integer) As Boolean Implements IComCallBack.GetShellSectionWithSpecifiedMType
        Return GetV(Of Boolean)(K("shellsectionwithspecifiedmtype", t))
    End Function
    Public Function GetNLLinkProperty() As Boolean Implements IComCallBack.GetNLLinkProperty
        Return GetV(Of Boolean)(K("nllinkproperty"))
    End Function

End Class
