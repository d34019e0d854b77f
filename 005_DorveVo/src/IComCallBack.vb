Imports DorveVo.SAP2000Form
''' <summary>
''' The host's callback interface: the host program implements it and hands it in through
''' SetCallBackObject. cSapDataStructures reads and writes the host's model through these members.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> _
Public Interface IComCallBack

    ''' <summary>
    ''' The interface is ComVisible, so COM clients see its members in the order they are declared
    ''' here. Inserting, removing or reordering any member changes the layout that early-bound COM
    ''' callers depend on. New members should therefore go at the end.
    ''' </summary>
    ReadOnly Property ProgramLevel() As Integer
    ''' <summary>
    ''' This member and the other LEVEL members below are read-only, so callers can read these
    ''' values but never change them through this interface.
    ''' </summary>
    ReadOnly Property LEVELEDUCATIONAL() As Integer
    ReadOnly Property LEVELADVANCED() As Integer
    ReadOnly Property LEVELADVANCEDC() As Integer
    ReadOnly Property LEVELADVANCEDI() As Integer
    ReadOnly Property LEVELPLUS() As Integer
    ReadOnly Property LEVELPLUSC() As Integer
    ReadOnly Property LEVELSTANDARD() As Integer
    ReadOnly Property LEVELSTANDARDC() As Integer
    ''' <summary>
    ''' Declared ReadOnly, so only the implementer decides this value.
    ''' </summary>
    ReadOnly Property DBRegenerateHingeAfterImport() As Boolean
    ''' <summary>
    ''' DevElev(i) below fetches single items one index at a time, and this read-only count sits
    ''' next to it. The interface itself does not state which index range is valid.
    ''' </summary>
    ReadOnly Property NumberDevElevs() As Integer
    Function DevElev(ByVal i As Integer) As DEVELEVARRAY
    ''' <summary>
    ''' The caller passes a string and gets a Boolean back; what the string must contain is up to
    ''' the implementer.
    ''' </summary>
    Function CheckAnyAlive(ByVal inString As String) As Boolean
    ''' <summary>
    ''' AllowReShapeButton and AllowDraftingButton both take an integer argument of the same kind as
    ''' the ipw passed to the window methods further down.
    ''' </summary>
    Function AllowReShapeButton(ByVal ipw As Integer) As Boolean
    Function AllowDraftingButton(ByVal instring As String, ByVal pw As Integer) As Boolean
    ReadOnly Property BridgeModelerOption() As Boolean
    ReadOnly Property CheckAnyLinkedBridgeObjectsExist() As Boolean
    ReadOnly Property CheckAnyVirtualWorkCases() As Boolean
    ReadOnly Property CheckAnyRSCcases() As Boolean
    ReadOnly Property CheckAnyHingeCases() As Boolean
    ''' <summary>
    ''' Each Get/Set pair from here to SetH3d takes the same two integer indices, i then r. The
    ''' setter adds the value as its last argument, so one point is read and written with the same
    ''' index pair.
    ''' </summary>
    Function GetX3dE(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetX3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    Function GetY3dE(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetY3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    Function GetZ3dE(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetZ3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    Function GetH3dE(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetH3dE(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    ''' <summary>
    ''' A second set of X, Y, Z and H get/set pairs, separate from the E-suffixed pairs above and
    ''' indexed the same way.
    ''' </summary>
    Function GetX3d(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetX3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    Function GetY3d(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetY3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    Function GetZ3d(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetZ3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    Function GetH3d(ByVal i As Integer, ByVal r As Integer) As Double
    Sub SetH3d(ByVal i As Integer, ByVal r As Integer, ByVal Value As Double)
    ''' <summary>
    ''' These are plain read/write Double properties with no index. Each property is one value held
    ''' by the implementer.
    ''' </summary>
    Property xa() As Double
    Property ya() As Double
    Property za() As Double
    Property ha2() As Double
    Property xb() As Double
    Property yb() As Double
    Property zb() As Double
    Property hb2() As Double
    Property xc() As Double
    Property yc() As Double
    Property zc() As Double
    Property hc2() As Double
    Property xd() As Double
    Property yd() As Double
    Property zd() As Double
    Property hd2() As Double
    Property x1() As Double
    Property y1() As Double
    ''' <summary>
    ''' A read/write String, unlike the numeric properties around it.
    ''' </summary>
    Property SteelPreferencesCode() As String
    Property APIFatigueParametersFatigueAnalysisType() As Integer
    ''' <summary>
    ''' Read-only, so the host alone decides when these punch-load commands may be enabled.
    ''' </summary>
    ReadOnly Property PunchLoadAssignsOKToEnable() As Boolean
    ReadOnly Property PunchLoadInteractiveOKToEnable() As Boolean
    Property PlotUnDeformed() As Integer
    Property PlotDeformed() As Integer
    Property PlotShadow() As Integer
    Property PlotCubic() As Integer
    Property GraphGrid() As Integer
    Property ScaleFactor() As Integer
    Property FScaleFactor() As Integer
    Property Component() As Integer
    Property OutputType() As Integer
    Property DisplayingDuplicates() As Boolean
    Property ApplySetElementsToAllWindows() As Boolean
    Property SteelMembersPresent() As Boolean
    Property SteelDefaultsSet() As Boolean
    Property SteelResultsAvailable() As Boolean
    Property SteelElement() As Integer
    ''' <summary>
    ''' This pair, and GetVect/SetVect below, exchange whole arrays in one call rather than one item
    ''' per index.
    ''' </summary>
    Function GetSteelEnvelopes() As S_SteelEnvelopes()
    Sub SetSteelEnvelopes(ByVal Value As S_SteelEnvelopes())
    Function GetVect() As S_VECT()
    Sub SetVect(ByVal Value As S_VECT())
    ''' <summary>
    ''' This pair is indexed by two integers, like the coordinate pairs above.
    ''' </summary>
    Function GetResponseDisps(ByVal i As Integer, ByVal j As Integer) As S_VirginDisps
    Sub SetResponseDisps(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_VirginDisps)
    Function GetLineEnergy(ByVal i As Integer) As Double
    Sub SetLineEnergy(ByVal i As Integer, ByVal Value As Double)
    Property DisplayNLHingeStatus() As Boolean
    Property FrameHingeAssignDimed() As Boolean
    Function GetFrameHingeAssign(ByVal i As Integer) As S_FrameHingeAssign
    Sub SetFrameHingeAssign(ByVal i As Integer, ByVal Value As S_FrameHingeAssign)
    Property PresentCoordSystem() As Integer
    Property PresentCoordSysBtn() As Integer
    ''' <summary>
    ''' GetAc and SetAC differ only in letter case. Visual Basic treats them as two distinct names
    ''' because one starts with Get and the other with Set.
    ''' </summary>
    Function GetAc() As S_Colors
    Sub SetAC(ByVal Value As S_Colors)
    Property NonPwPbIsDrawing() As Boolean
    Property CurrentTool2() As String
    Property ToolIsDrawing() As Boolean
    ''' <summary>
    ''' GetWs/SetWs exchange the whole array, while GetOneWs/SetOneWs below read or write one entry
    ''' by index.
    ''' </summary>
    Function GetWs() As WINDOWSTATEARRAY()
    Sub SetWs(ByVal Value As WINDOWSTATEARRAY())
    Function GetStructureSize() As STRUCTUREARRAY
    Sub SetStructureSize(ByVal Value As STRUCTUREARRAY)
    Function GetOneWs(ByVal i As Integer) As WINDOWSTATEARRAY
    Sub SetOneWs(ByVal i As Integer, ByVal Value As WINDOWSTATEARRAY)
    ''' <summary>
    ''' A single saved window state, kept apart from the indexed array.
    ''' </summary>
    Function GetSavWs() As WINDOWSTATEARRAY
    Sub SetSavWs(ByVal Value As WINDOWSTATEARRAY)
    ''' <summary>
    ''' The arrays are passed ByRef, so the implementer can replace each caller variable with a new
    ''' array rather than only fill in the old one.
    ''' </summary>
    Sub GetBoundingBoxLimits(ByRef x As Double(), ByRef y As Double(), ByRef z As Double())
    ''' <summary>
    ''' X, Y and Z are ByRef, so the implementer can write the coordinates of object i back into the
    ''' caller's variables.
    ''' </summary>
    Sub GetOnePointObjectCoordinates(ByVal i As Integer, ByRef X As Double, ByRef Y As Double, ByRef Z As Double)
    ''' <summary>
    ''' GetPointObject has a matching setter. GetPointObjectCoord returns the same structure type
    ''' but has no setter.
    ''' </summary>
    Function GetPointObject(ByVal i As Integer) As S_POINTOBJECTS
    Sub SetPointObject(ByVal i As Integer, ByVal Value As S_POINTOBJECTS)
    Function GetPointObjectCoord(ByVal i As Integer) As S_POINTOBJECTS
    ''' <summary>
    ''' These are read/write counts. The caller can change NumberPointObjects and MaxPointObjects
    ''' directly, apart from the per-index getters and setters.
    ''' </summary>
    Property NumberPointObjects() As Integer
    Property MaxPointObjects() As Integer
    ''' <summary>
    ''' This and the members through OldNumberPointObjects form a separate temporary set: one
    ''' temporary object, one default object, a whole temporary array and its own count.
    ''' </summary>
    Function GettmpPointObject() As S_POINTOBJECTS
    Sub SetTmpPointObject(ByVal Value As S_POINTOBJECTS)
    Function GetDefaultPointObject() As S_POINTOBJECTS
    Sub SetDefaultPointObject(ByVal Value As S_POINTOBJECTS)
    Function GettmpPointObjects() As S_POINTOBJECTS()
    Sub SettmpPointObjects(ByVal Value As S_POINTOBJECTS())
    Property tmpNumberPointObjects() As Integer
    Property OldNumberPointObjects() As Integer
    ''' <summary>
    ''' This pair exchanges the whole label-order array, and NumberPointLabels is a separate
    ''' read/write count. A matching temporary set follows at GettmpPointLabelOrder.
    ''' </summary>
    Function GetPointLabelOrder() As Integer()
    Sub SetPointLabelOrder(ByVal Value As Integer())
    Property NumberPointLabels() As Integer
    ''' <summary>
    ''' These are read/write integers, one per kind of object, plus HighlitedObjectType as a String.
    ''' </summary>
    Property HighlitedPointObject() As Integer
    Property HighlitedLineObject() As Integer
    Property HighlitedAreaObject() As Integer
    Property HighlitedAreaObjectEdge() As Integer
    Property HighlitedSolidObject() As Integer
    Property HighlitedNLLinkObject() As Integer
    Property HighlitedGenRefLineObject() As Integer
    Property HighlitedObjectType() As String
    ''' <summary>
    ''' These two Doubles are read/write, unlike the integer highlight members around them.
    ''' </summary>
    Property GenRefLineStationClicked() As Double
    Property GenRefLineCurrentWindowType() As Integer
    Property HighlitedHingeLine() As Integer
    Property HingeNumClicked() As Double
    Function GettmpPointLabelOrder() As Integer()
    Sub SettmpPointLabelOrder(ByVal Value As Integer())
    Property tmpNumberPointLabels() As Integer
    ''' <summary>
    ''' Each count property here is followed by an indexed Get/Set pair that takes a single integer
    ''' index. The same pattern repeats through the section and property members below.
    ''' </summary>
    Property NumberSprings() As Integer
    Function GetSpringAsmbld(ByVal i As Integer) As S_SpringAsmbld
    Sub SetSpringAsmbld(ByVal i As Integer, ByVal Value As S_SpringAsmbld)
    Property NumberMasses() As Integer
    Function GetMassAsmbld(ByVal i As Integer) As S_MassAsmbld
    Sub SetMassAsmbld(ByVal i As Integer, ByVal Value As S_MassAsmbld)
    Property NumberPanelZones() As Integer
    Function GetPanelZone(ByVal i As Integer) As TYPanelZone
    Sub SetPanelZone(ByVal i As Integer, ByVal Value As TYPanelZone)
    Property NumberVehRespCompPoints() As Integer
    Function GetVehRespCompPoint(ByVal i As Integer) As S_VehicleResponseComponents
    Sub SetVehRespCompPoint(ByVal i As Integer, ByVal Value As S_VehicleResponseComponents)
    ''' <summary>
    ''' Line objects repeat the point-object pattern: a count, a maximum, and indexed get/set.
    ''' GetLineObjectCoord returns the same type but has no setter.
    ''' </summary>
    Property NumberLineObjects() As Integer
    Property MaxLineObjects() As Integer
    Function GetLineObject(ByVal i As Integer) As S_LINEOBJECTS
    Sub SetLineObject(ByVal i As Integer, ByVal Value As S_LINEOBJECTS)
    Function GetLineObjectCoord(ByVal i As Integer) As S_LINEOBJECTS
    Function GetTendonProp(ByVal i As Integer) As TENDONPROPERTYARRAY
    Sub SetTendonProp(ByVal i As Integer, ByVal Value As TENDONPROPERTYARRAY)
    Function GetCableProp(ByVal i As Integer) As CABLEPROPERTYARRAY
    Sub SetCableProp(ByVal i As Integer, ByVal Value As CABLEPROPERTYARRAY)
    Function GetFModifier(ByVal i As Integer) As TYFModifier
    Sub SetFModifier(ByVal i As Integer, ByVal Value As TYFModifier)
    Property NumberFModifiers() As Integer
    Function GetFFixity(ByVal i As Integer) As TYFFixity
    Sub SetFFixity(ByVal i As Integer, ByVal Value As TYFFixity)
    Property NumberFFixitys() As Integer
    Function GetPDForceAsmbld(ByVal i As Integer) As S_PDForceAsmbld
    Sub SetPDForceAsmbld(ByVal i As Integer, ByVal Value As S_PDForceAsmbld)
    Property NumberFSprings() As Integer
    Function GetFSpring(ByVal i As Integer) As TYFSpring
    Sub SetFSpring(ByVal i As Integer, ByVal Value As TYFSpring)
    ''' <summary>
    ''' Returns an integer from an object number and a Boolean flag. What the flag selects is up to
    ''' the implementer.
    ''' </summary>
    Function FMassIndex(ByVal obj As Integer, ByVal a As Boolean) As Integer
    Function GetFMass(ByVal i As Integer) As TYFMass
    Sub SetFMass(ByVal i As Integer, ByVal Value As TYFMass)
    Property NumberMatTemps() As Integer
    Function GetMatTemp(ByVal i As Integer) As TYELEMTEMP
    Sub SetMatTemp(ByVal i As Integer, ByVal Value As TYELEMTEMP)
    Property NumberFFireProofings() As Integer
    Function GetFFireProofing(ByVal i As Integer) As TYFFireProofing
    Sub SetFFireProofing(ByVal i As Integer, ByVal Value As TYFFireProofing)
    Property NumberVehRespCompLines() As Integer
    Function GetVehRespCompLine(ByVal i As Integer) As S_VehicleResponseComponents
    Sub SetVehRespCompLine(ByVal i As Integer, ByVal Value As S_VehicleResponseComponents)
    ''' <summary>
    ''' Area objects have a count but no maximum property, unlike point and line objects.
    ''' </summary>
    Function GetAreaObject(ByVal i As Integer) As S_AREAOBJECTS
    Sub SetAreaObject(ByVal i As Integer, ByVal Value As S_AREAOBJECTS)
    Function GetAreaObjectCoord(ByVal i As Integer) As S_AREAOBJECTS
    Property NumberAreaObjects() As Integer
    Property NumberSolidObjects() As Integer
    Function GetSolidObject(ByVal i As Integer) As S_SOLIDOBJECTS
    Sub SetSolidObject(ByVal i As Integer, ByVal Value As S_SOLIDOBJECTS)
    Function GetSolidObjectCoord(ByVal i As Integer) As S_SOLIDOBJECTS
    ''' <summary>
    ''' The stress and contour pairs here take two integer indices, while the load and temperature
    ''' pairs below take one.
    ''' </summary>
    Function GetSolidStress(ByVal i As Integer, ByVal j As Integer) As S_ELEMSTRESS
    Sub SetSolidStress(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_ELEMSTRESS)
    Function GetSoSPLoadAsmbldContours(ByVal i As Integer, ByVal j As Integer) As S_SoSPLoadAsmbld
    Sub SetSoSPLoadAsmbldContours(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_SoSPLoadAsmbld)
    Function GetSSpringAsmbldContours(ByVal i As Integer, ByVal j As Integer) As S_SoSPLoadAsmbld
    Sub SetSSpringAsmbldContours(ByVal i As Integer, ByVal j As Integer, ByVal Value As S_SoSPLoadAsmbld)
    Function GetSoPPLoadAsmbld(ByVal i As Integer) As S_SoPPLoadAsmbld
    Sub SetSoPPLoadAsmbld(ByVal i As Integer, ByVal Value As S_SoPPLoadAsmbld)
    Function GetSoTLoadAsmbld(ByVal i As Integer) As S_SoTLoadAsmbld
    Sub SetSoTLoadAsmbld(ByVal i As Integer, ByVal Value As S_SoTLoadAsmbld)
    Function GetSoMatTempAsmbld(ByVal i As Integer) As S_SoMatTempAsmbld
    Sub SetSoMatTempAsmbld(ByVal i As Integer, ByVal Value As S_SoMatTempAsmbld)
    Property NumberNLLinkObjects() As Integer
    Function GetNLLinkObject(ByVal i As Integer) As S_NLLINKOBJECTS
    Sub SetNLLinkObject(ByVal i As Integer, ByVal Value As S_NLLINKOBJECTS)
    Function GetNLLinkObjectCoord(ByVal i As Integer) As S_NLLINKOBJECTS
    Function GetCoordSystem(ByVal i As Integer) As COORDSYSTEMARRAY
    Sub SetCoordSystem(ByVal i As Integer, ByVal Value As COORDSYSTEMARRAY)
    ''' <summary>
    ''' These are plain read/write Doubles.
    ''' </summary>
    Property FOverL() As Double
    Property FTimesL() As Double
    Property ULength() As Double
    Property Force() As Double
    Property FOverL2() As Double
    Property FOverL3() As Double
    Property NumberShellSections() As Integer
    Function GetShellSection(ByVal i As Integer) As SHELLSECTIONARRAY
    Sub SetShellSection(ByVal i As Integer, ByVal Value As SHELLSECTIONARRAY)
    Property NumberNLLinkProps() As Integer
    Function GetNLLinkProp(ByVal i As Integer) As NLLINKPROPARRAY
    Sub SetNLLinkProp(ByVal i As Integer, ByVal Value As NLLINKPROPARRAY)
    Property NumberCableProps() As Integer
    Property NumberTendonProps() As Integer
    Property AnalysisModelReady() As Integer
    Property DisplayMode() As Integer
    Property DisplayType() As Integer
    Property DisplayIndex() As Integer
    Function GetDisplayInteger() As Integer()
    Sub SetDisplayInteger(ByVal Value As Integer())
    Function GetRestraint(ByVal i As Integer) As TYRestraint
    Sub SetRestraint(ByVal i As Integer, ByVal Value As TYRestraint)
    Property NumberRestraints() As Integer
    Property MaxRestraints() As Integer
    ''' <summary>
    ''' The second argument is an Integer, not a Boolean, so callers pass a number for LocateOnly.
    ''' </summary>
    Function RestraintIndex(ByVal jn As Integer, ByVal LocateOnly As Integer) As Integer
    ''' <summary>
    ''' All three arguments are ByRef, so the implementer can write back both integers and can
    ''' replace the Rt array itself.
    ''' </summary>
    Sub SetRestraintDPattern(ByRef Rt As Boolean(), ByRef pattern13 As Integer, ByRef pattern23 As Integer)
    Function GetDimensions() As S_Dimensions
    Sub SetDimensions(ByVal Value As S_Dimensions)
    Function GetFocusPointPw(ByVal i As Integer) As FOCUSPOINTPWARRAY
    Sub SetFocusPointPw(ByVal i As Integer, ByVal Value As FOCUSPOINTPWARRAY)
    ''' <summary>
    ''' NumberSecttions is declared with this exact spelling, and every caller and implementer must
    ''' use it that way. GetSections/SetSections exchange the whole array, and GetSection/SetSection
    ''' handle one entry.
    ''' </summary>
    Property NumberSecttions() As Integer
    Property MaxSections() As Integer
    Function GetSections() As SECTIONARRAY()
    Sub SetSections(ByVal Value As SECTIONARRAY())
    Function GetSection(ByVal i As Integer) As SECTIONARRAY
    Sub SetSection(ByVal i As Integer, ByVal Value As SECTIONARRAY)
    ''' <summary>
    ''' Every argument is ByRef, including the String, so the implementer can change any of the
    ''' caller's four variables.
    ''' </summary>
    Sub CheckMemoryPreserve(ByRef Arrayname As String, ByRef size As Integer, ByRef num As Integer, ByRef MaxNum As Integer)
    ''' <summary>
    ''' Arrayname here is ByVal, unlike in CheckMemoryPreserve. Optional defaults are compiled into
    ''' each calling site, so a call that leaves out the last two arguments passes False and 0.
    ''' </summary>
    Sub CheckMemoryClear(ByVal Arrayname As String, ByRef size As Integer, ByRef MaxNum As Integer, Optional ByVal v_bShareMem As Boolean = False, Optional ByVal v_pSrc As Integer = 0)
    Property NumberVSs() As Integer
    Property MaxVSs() As Integer
    Function GetVS(ByVal i As Integer) As VSARRAY
    Sub SetVS(ByVal i As Integer, ByVal Value As VSARRAY)
    Function GetFOffset(ByVal i As Integer) As TYFOffset
    Sub SetFOffset(ByVal i As Integer, ByVal Value As TYFOffset)
    Property NumberFOffsets() As Integer
    ''' <summary>
    ''' value is ByRef, so the implementer can change the caller's Boolean.
    ''' </summary>
    Sub SetAnimateVariable(ByVal ipw As Integer, ByRef value As Boolean)
    Sub SetPlotVariables(ByVal ipw As Integer, ByVal ws As WINDOWSTATEARRAY)
    ''' <summary>
    ''' lRet is ByRef, so the implementer can write the outcome back to the caller.
    ''' </summary>
    Sub GetVectors(ByVal ipw As Integer, ByRef lRet As Boolean)
    Sub AssembleSpring(ByVal ipw As Integer)
    Sub UpdatePaintOrder(ByVal ipw As Integer)
    ''' <summary>
    ''' Takes a Double ScaleFactor, while the interface's ScaleFactor property is an Integer.
    ''' </summary>
    Sub FrameDispTrans(ByVal ipw As Integer, ByVal ScaleFactor As Double)
    Sub UpdateAniObjects(ByVal ipw As Integer)
    Function GetMiscOptions() As S_MiscOptions
    Sub SetMiscOptions(ByVal Value As S_MiscOptions)
    ''' <summary>
    ''' The caller passes one integer code, and what each code does is up to the implementer.
    ''' </summary>
    Sub CleanHouse(ByVal reason As Integer)
    Sub DrawAxisPers(ByVal ipw As Integer, ByVal color As Integer)
    Sub DrawAxis2D(ByVal ipw As Integer, ByVal color As Integer)
    Sub DrawLegend(ByVal ipw As Integer)
    Property ProgramActive() As Boolean
    ''' <summary>
    ''' Each flag is read and written by an integer index through a Get/Set pair, not through an
    ''' indexed property.
    ''' </summary>
    Function GetWaveDisplayOn(ByVal index As Integer) As Boolean
    Sub SetWaveDisplayOn(ByVal index As Integer, ByVal Value As Boolean)
    Function GetWaveAnimationOn(ByVal index As Integer) As Boolean
    Sub SetWaveAnimationOn(ByVal index As Integer, ByVal Value As Boolean)
    Property FloodActive() As Boolean
    Property DBInteractive() As Boolean
    Property AnalysisModelIsRunning() As Boolean
    Property CreatingAnalysisModel() As Boolean
    Property MakingAVIFile() As Boolean
    Property DoingDesign() As Boolean
    Property CreatingDatabaseTables() As Boolean
    Property ModelOpen() As Boolean
    ''' <summary>
    ''' Read-only, unlike AnalysisFormVisible next to it.
    ''' </summary>
    ReadOnly Property BringAnalysisFormToFrontIfNeeded() As Boolean
    Property AnalysisFormVisible() As Boolean
    ''' <summary>
    ''' Indexed by two integers and holds a String per entry.
    ''' </summary>
    Function GetPointObjectOnPlane(ByVal i As Integer, ByVal j As Integer) As String
    Sub SetPointObjectOnPlane(ByVal i As Integer, ByVal j As Integer, ByVal Value As String)
    Sub HiliteObjectAtClick(ByVal i As Integer)
    Sub HideObjectNodes(ByVal i As Integer)
    Property CanSelect() As Boolean
    Property LockGuideLines() As Boolean
    Property FirstSelectionMade() As Boolean
    Property GenRefLineMode() As Integer
    Property CurrentGenRefLine() As Integer
    Property CurrentGenRefLineItemType() As Integer
    Property CurrentGenRefLineItem() As Integer
    Property NumberGenRefLines() As Integer
    Function GetGenRefLine(ByVal i As Integer) As S_GenRefLine
    Sub SetGenRefLine(ByVal i As Integer, ByVal Value As S_GenRefLine)
    Property NumberRefLines() As Integer
    Function GetReferenceLine(ByVal i As Integer) As S_REFERENCELINE
    Sub SetReferenceLine(ByVal i As Integer, ByVal Value As S_REFERENCELINE)
    Property TGLZ() As Integer
    Function GetGuideZ(ByVal i As Integer) As S_GUIDE
    Sub SetGuideZ(ByVal i As Integer, ByVal Value As S_GUIDE)
    ''' <summary>
    ''' The Boolean results of these window methods come from the implementer; the interface gives
    ''' no meaning to True or False.
    ''' </summary>
    Function ArrangeWindow(ByVal RequiredNumberWindows As Integer) As Boolean
    Function UpdateView2(ByVal ipw As Integer, ByVal SkipSetMenuItems As Boolean) As Boolean
    Function UpdateView(ByVal ipw As Integer) As Boolean
    ''' <summary>
    ''' The optional parameter has the same name as the UpdateView2 member. Callers that skip it
    ''' pass False, and named-argument calls use UpdateView2:=.
    ''' </summary>
    Function UpdateWindow(ByVal ipw As Integer, Optional ByVal UpdateView2 As Boolean = False) As Boolean
    Property SnapToGridIntersection() As Boolean
    Property SnapToLineIntersection() As Boolean
    Property SnapToLinePerpendicular() As Boolean
    Property SnapToMidPoint() As Boolean
    Property SnapToEndPoint() As Boolean
    Property SnapToColumn() As Boolean
    Property SnapToGuideLines() As Boolean
    Property SnapToInvisibleGrid() As Boolean
    Property SnapToLine() As Boolean
    Property SnapOrthoGrids() As Boolean
    Property SnapOrthoPreviousSnap() As Boolean
    Property SnapOrthoPoints() As Boolean
    Property SnapOrthoCurrentlyDrawnPoints() As Boolean
    ''' <summary>
    ''' These are read/write Doubles, and the implementer sets the relation between zgmin and zgmax.
    ''' </summary>
    Property zgmin() As Double
    Property zgmax() As Double
    Function GetPrevious() As S_Previous
    Sub SetPrevious(ByVal Value As S_Previous)
    Property DrawGuideLineMode() As Boolean
    Property AssignPropFormLeft() As Integer
    Property AssignPropFormTop() As Integer
    Property AssignPropLoaded() As Boolean
    Property ShiftKeyDown() As Boolean
    Property GettingUnitsOnly() As Boolean
    Property FormCancelled() As Boolean
    ''' <summary>
    ''' A read/write Integer among Boolean form flags.
    ''' </summary>
    Property FORMGRAY() As Integer
    Property flxGridModified() As Boolean
    Function ConstrainSet(ByVal T As Integer) As Boolean
    Function GetTendonPropWithSpecifiedMType(ByVal t As Integer) As Boolean
    Function GetCablePropWithSpecifiedMType(ByVal t As Integer) As Boolean
    Function GetFrameSectionWithSpecifiedMType(ByVal t As Integer) As Boolean
    Function GetShellSectionWithSpecifiedMType(ByVal t As Integer) As Boolean
    Function GetNLLinkProperty() As Boolean
    ''' <summary>
    ''' The caller passes text and a flag for whether negative values are allowed, and gets a
    ''' Boolean result.
    ''' </summary>
    Function CheckNum(ByVal Text As String, ByVal AllowNegative As Boolean) As Boolean

End Interface
