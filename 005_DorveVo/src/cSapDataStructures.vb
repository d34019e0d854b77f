' Exposes the host application's model, display, selection and design state to the rest of the
' program through one class of shared members. Most properties pass each get and set straight to a
' matching member of xApplication.CallBackObject, so every access is a live host call and nothing
' is cached here. Some flags, envelopes and selection settings live only in this class's shared
' backing fields, and several element arrays are plain shared fields that callers dimension
' themselves. Window states are handled differently: GetWs copies them into a local snapshot, the
' ws property reads and replaces that snapshot, and SetWs hands it back, so the order of those
' calls matters. With strict typing off, the compiler accepts late-bound member access and
' implicit narrowing of returned values, which the forwarding lines rely on.
Option Strict Off
Option Explicit On
Imports DorveVo.SAP2000Form
Public Class cSapDataStructures
    ''' <summary>
    ''' The element arrays below are held only in this class, not in the host. Nothing here
    ''' dimensions them, so each stays Nothing until a caller assigns or ReDims it, and indexing it
    ''' before that throws a NullReferenceException.
    ''' </summary>
    Public Shared PointElement() As TYPOINTELEMENT
    Public Shared LineElement() As TYLINEELEMENT
    Public Shared AreaElement() As TYAREAELEMENT
    ''' <summary>
    ''' PlaneElement uses the same record type as AreaElement, so both arrays hold TYAREAELEMENT
    ''' records with one layout even though they are stored separately.
    ''' </summary>
    Public Shared PlaneElement() As TYAREAELEMENT
    Public Shared SolidElement() As TYSOLIDELEMENT
    Public Shared NLLinkElement() As TYNLLINKELEMENT
    ''' <summary>
    ''' This local array of link properties is separate from the NLLinkProp(i) property further
    ''' down, which asks the host for each record. Writing here does not change what the host
    ''' returns there.
    ''' </summary>
    Public Shared NLLinkPropE() As NLLINKPROPARRAY
    ''' <summary>
    ''' Each count field is a separate integer next to its array. Nothing in this class keeps a
    ''' count equal to the array's length, so code that resizes ShModifier, ShSpring, ShMesh and the
    ''' others must update the matching count itself.
    ''' </summary>
    Public Shared NumberShModifiers As Integer
    Public Shared ShModifier() As TYShModifier
    Public Shared NumberShSprings As Integer
    ''' <summary>
    ''' ShSpring and SSpring share the TYSSpring record type, and ShMass has no count field of its
    ''' own here.
    ''' </summary>
    Public Shared ShSpring() As TYSSpring
    Public Shared ShMass() As TYSMass
    Public Shared NumberShMeshes As Integer
    Public Shared ShMesh() As TYShMesh
    Public Shared NumberVehRespCompAreas As Integer
    ''' <summary>
    ''' The vehicle response arrays for areas, solids and links live in this class, while the point
    ''' and line versions further down (VehRespCompPoint, VehRespCompLine) go to the host one index
    ''' at a time.
    ''' </summary>
    Public Shared VehRespCompArea() As S_VehicleResponseComponents
    Public Shared SolidProp() As SOLIDPROPERTYARRAY
    Public Shared NumberSSprings As Integer
    Public Shared SSpring() As TYSSpring
    Public Shared NumberVehRespCompSolids As Integer
    Public Shared VehRespCompSolid() As S_VehicleResponseComponents
    Public Shared NLLinkFDProp() As NLLINKFDPROPARRAY
    Public Shared NumberVehRespCompNLlinks As Integer
    Public Shared VehRespCompNLLink() As S_VehicleResponseComponents
    ''' <summary>
    ''' This is a plain shared integer with no host link. It reads 0 until some caller assigns it.
    ''' </summary>
    Public Shared CurrentNLPropType As Integer

    ''' <summary>
    ''' The program level is read-only and queried from the host on every access, so a caller
    ''' comparing it against the LEVEL_ values always sees the host's current setting.
    ''' </summary>
    Public Shared ReadOnly Property ProgramLevel() As Integer
        Get
            Return xApplication.CallBackObject.ProgramLevel
        End Get
    End Property
    ''' <summary>
    ''' Each LEVEL_ value is fetched from the host at run time rather than declared as a constant,
    ''' so these properties cannot be used in a Const declaration. Every read is one host call.
    ''' </summary>
    Public Shared ReadOnly Property LEVEL_EDUCATIONAL() As Integer
        Get
            Return xApplication.CallBackObject.LEVELEDUCATIONAL
        End Get
    End Property
    Public Shared ReadOnly Property LEVEL_ADVANCED() As Integer
        Get
            Return xApplication.CallBackObject.LEVELADVANCED
        End Get
    End Property
    Public Shared ReadOnly Property LEVEL_ADVANCEDC() As Integer
        Get
            Return xApplication.CallBackObject.LEVELADVANCEDC
        End Get
    End Property
    Public Shared ReadOnly Property LEVEL_ADVANCEDI() As Integer
        Get
            Return xApplication.CallBackObject.LEVELADVANCEDI
        End Get
    End Property
    Public Shared ReadOnly Property LEVEL_PLUS() As Integer
        Get
            Return xApplication.CallBackObject.LEVELPLUS
        End Get
    End Property
    Public Shared ReadOnly Property LEVEL_PLUSC() As Integer
        Get
            Return xApplication.CallBackObject.LEVELPLUSC
        End Get
    End Property
    Public Shared ReadOnly Property LEVEL_STANDARD() As Integer
        Get
            Return xApplication.CallBackObject.LEVELSTANDARD
        End Get
    End Property
    Public Shared ReadOnly Property LEVEL_STANDARDC() As Integer
        Get
            Return xApplication.CallBackObject.LEVELSTANDARDC
        End Get
    End Property
    ''' <summary>
    ''' This is a read-only host flag with no setter in this class. Any change to it has to happen
    ''' on the host side.
    ''' </summary>
    Public Shared ReadOnly Property DBRegenerateHingeAfterImport() As Boolean
        Get
            Return xApplication.CallBackObject.DBRegenerateHingeAfterImport
        End Get
    End Property
    ''' <summary>
    ''' The count of developed elevations comes from the host, and DevElev(i) below reads one entry
    ''' by index.
    ''' </summary>
    Public Shared ReadOnly Property NumberDevElevs() As Integer
        Get
            Return xApplication.CallBackObject.NumberDevElevs
        End Get
    End Property
    ''' <summary>
    ''' The index goes to the host unchanged, with no bounds test in this class, so any range rule
    ''' is whatever the host applies.
    ''' </summary>
    Public Shared ReadOnly Property DevElev(ByVal i As Integer) As DEVELEVARRAY
        Get
            Return xApplication.CallBackObject.DevElev(i)
        End Get
    End Property
    ''' <summary>
    ''' The answer comes from two sources in turn. The ribbon callback is asked first under the name
    ''' prefixed with "Get", and the host's own CheckAnyAlive is asked only when that first answer
    ''' is False.
    ''' </summary>
    Public Shared ReadOnly Property CheckAnyAlive(ByVal inString As String) As Boolean
        Get
            Dim lret As Boolean
            ' The ribbon is queried under a prefixed name. For example, inString "Frames" becomes
            ' "GetFrames", while the fallback below still uses the plain "Frames".
            Dim instring2 As String = "Get" + inString
            ' Whatever the ribbon callback leaves in lret decides the branch. Since lret starts
            ' False, a call that does not set it leads straight to the host check.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean(instring2, lret)
            ' A True from the ribbon is final. A False is not trusted as a no and is replaced by
            ' the host's answer, so the result is True when either source reports True.
            If Not (lret) Then
                instring2 = inString
                lret = xApplication.CallBackObject.CheckAnyAlive(inString)
            End If

            Return lret
        End Get
    End Property
    ''' <summary>
    ''' The window index ipw is passed to the host unchanged, and the host alone decides whether the
    ''' reshape button is allowed for that window.
    ''' </summary>
    Public Shared ReadOnly Property AllowReShapeButton(ByVal ipw As Integer) As Boolean
        Get
            Return xApplication.CallBackObject.AllowReShapeButton(ipw)
        End Get
    End Property
    ''' <summary>
    ''' The command string and window index go to the host as given, and the result comes back
    ''' without change.
    ''' </summary>
    Public Shared ReadOnly Property AllowDraftingButton(ByVal instring As String, ByVal pw As Integer) As Boolean
        Get
            Return xApplication.CallBackObject.AllowDraftingButton(instring, pw)
        End Get
    End Property

    ''' <summary>
    ''' The read-only Boolean queries from here on are evaluated by the host on each access. A
    ''' caller that stores one of these results in a local can go stale after the model changes.
    ''' </summary>
    Public Shared ReadOnly Property BridgeModelerOption() As Boolean
        Get
            Return xApplication.CallBackObject.BridgeModelerOption
        End Get
    End Property
    Public Shared ReadOnly Property CheckAnyLinkedBridgeObjectsExist() As Boolean
        Get
            Return xApplication.CallBackObject.CheckAnyLinkedBridgeObjectsExist
        End Get
    End Property
    Public Shared ReadOnly Property CheckAnyVirtualWorkCases() As Boolean
        Get
            Return xApplication.CallBackObject.CheckAnyVirtualWorkCases
        End Get
    End Property
    Public Shared ReadOnly Property CheckAnyRSCcases() As Boolean
        Get
            Return xApplication.CallBackObject.CheckAnyRSCcases
        End Get
    End Property
    Public Shared ReadOnly Property CheckAnyHingeCases() As Boolean
        Get
            Return xApplication.CallBackObject.CheckAnyHingeCases
        End Get
    End Property

    '%%% 3D Array
    Public Shared Property x3dE(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            ' Each get or set of x3dE is one host call for the pair (i, r), and a set writes
            ' through to the host at once. A loop over many points therefore makes one host round
            ' trip per coordinate.
            Return xApplication.CallBackObject.GetX3dE(i, r)
        End Get
        Set(ByVal Value As Double)
            ' The setter passes the indices first and the value last, which is the argument order
            ' the host's SetX3dE receives.
            xApplication.CallBackObject.SetX3dE(i, r, Value)
        End Set
    End Property
    Public Shared Property y3dE(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            Return xApplication.CallBackObject.GetY3dE(i, r)
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.SetY3dE(i, r, Value)
        End Set
    End Property
    Public Shared Property z3dE(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            Return xApplication.CallBackObject.GetZ3dE(i, r)
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.SetZ3dE(i, r, Value)
        End Set
    End Property
    Public Shared Property H3dE(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            Return xApplication.CallBackObject.GetH3dE(i, r)
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.SetH3dE(i, r, Value)
        End Set
    End Property

    ''' <summary>
    ''' The x3d, y3d, z3d and H3d group uses separate host accessors from the E-suffixed group
    ''' above. A write to x3d(i, r) does not touch x3dE(i, r) through this class.
    ''' </summary>
    Public Shared Property x3d(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            Return xApplication.CallBackObject.GetX3d(i, r)
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.SetX3d(i, r, Value)
        End Set
    End Property
    Public Shared Property y3d(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            Return xApplication.CallBackObject.GetY3d(i, r)
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.SetY3d(i, r, Value)
        End Set
    End Property
    Public Shared Property z3d(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            Return xApplication.CallBackObject.GetZ3d(i, r)
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.SetZ3d(i, r, Value)
        End Set
    End Property
    Public Shared Property H3d(ByVal i As Integer, ByVal r As Integer) As Double
        Get
            Return xApplication.CallBackObject.GetH3d(i, r)
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.SetH3d(i, r, Value)
        End Set
    End Property
    ''' <summary>
    ''' The scalar coordinates xa to zd map one-to-one onto host members of the same name, so
    ''' setting one here changes the value every other caller reads.
    ''' </summary>
    Public Shared Property xa() As Double
        Get
            Return xApplication.CallBackObject.xa
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.xa = Value
        End Set
    End Property
    Public Shared Property ya() As Double
        Get
            Return xApplication.CallBackObject.ya
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.ya = Value
        End Set
    End Property
    Public Shared Property za() As Double
        Get
            Return xApplication.CallBackObject.za
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.za = Value
        End Set
    End Property
    ''' <summary>
    ''' The H scalars map to host members with a 2 suffix (Ha to ha2, Hb to hb2, Hc to hc2, Hd to
    ''' hd2). Any renaming has to keep that mapping.
    ''' </summary>
    Public Shared Property Ha() As Double
        Get
            Return xApplication.CallBackObject.ha2
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.ha2 = Value
        End Set
    End Property

    Public Shared Property xb() As Double
        Get
            Return xApplication.CallBackObject.xb
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.xb = Value
        End Set
    End Property
    Public Shared Property yb() As Double
        Get
            Return xApplication.CallBackObject.yb
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.yb = Value
        End Set
    End Property
    Public Shared Property zb() As Double
        Get
            Return xApplication.CallBackObject.zb
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.zb = Value
        End Set
    End Property
    Public Shared Property Hb() As Double
        Get
            Return xApplication.CallBackObject.hb2
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.hb2 = Value
        End Set
    End Property
    Public Shared Property xc() As Double
        Get
            Return xApplication.CallBackObject.xc
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.xc = Value
        End Set
    End Property
    Public Shared Property yc() As Double
        Get
            Return xApplication.CallBackObject.yc
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.yc = Value
        End Set
    End Property
    Public Shared Property zc() As Double
        Get
            Return xApplication.CallBackObject.zc
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.zc = Value
        End Set
    End Property
    Public Shared Property Hc() As Double
        Get
            Return xApplication.CallBackObject.hc2
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.hc2 = Value
        End Set
    End Property
    Public Shared Property xd() As Double
        Get
            Return xApplication.CallBackObject.xd
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.xd = Value
        End Set
    End Property
    Public Shared Property yd() As Double
        Get
            Return xApplication.CallBackObject.yd
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.yd = Value
        End Set
    End Property
    Public Shared Property zd() As Double
        Get
            Return xApplication.CallBackObject.zd
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.zd = Value
        End Set
    End Property
    Public Shared Property Hd() As Double
        Get
            Return xApplication.CallBackObject.hd2
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.hd2 = Value
        End Set
    End Property
    ''' <summary>
    ''' The x1 and y1 scalars are forwarded like the lettered coordinates above. There is no z1
    ''' counterpart in this class.
    ''' </summary>
    Public Shared Property x1() As Double
        Get
            Return xApplication.CallBackObject.x1
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.x1 = Value
        End Set
    End Property
    Public Shared Property y1() As Double
        Get
            Return xApplication.CallBackObject.y1
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.y1 = Value
        End Set
    End Property
    ''' <summary>
    ''' The steel code string is stored on the host, so a value set here is what the host-side
    ''' design code reads back.
    ''' </summary>
    Public Shared Property SteelPreferencesCode() As String
        Get
            Return xApplication.CallBackObject.SteelPreferencesCode
        End Get
        Set(ByVal Value As String)
            xApplication.CallBackObject.SteelPreferencesCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The fatigue analysis type integer lives on the host, unlike the fatigue flags further down,
    ''' which are kept only in this class.
    ''' </summary>
    Public Shared Property APIFatigueParametersFatigueAnalysisType() As Integer
        Get
            Return xApplication.CallBackObject.APIFatigueParametersFatigueAnalysisType
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.APIFatigueParametersFatigueAnalysisType = Value
        End Set
    End Property
    Public Shared Property PunchLoadAssignsOKToEnable() As Boolean
        Get
            Return xApplication.CallBackObject.PunchLoadAssignsOKToEnable
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public Shared Property PunchLoadInteractiveOKToEnable() As Boolean
        Get
            Return xApplication.CallBackObject.PunchLoadInteractiveOKToEnable
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' The plot mode integers PlotUnDeformed, PlotDeformed, PlotShadow and PlotCubic each read and
    ''' write a host member of the same name.
    ''' </summary>
    Public Shared Property PlotUnDeformed() As Integer
        Get
            Return xApplication.CallBackObject.PlotUnDeformed
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.PlotUnDeformed = Value
        End Set
    End Property
    Public Shared Property PlotDeformed() As Integer
        Get
            Return xApplication.CallBackObject.PlotDeformed
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.PlotDeformed = Value
        End Set
    End Property
    Public Shared Property PlotShadow() As Integer
        Get
            Return xApplication.CallBackObject.PlotShadow
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.PlotShadow = Value
        End Set
    End Property
    Public Shared Property PlotCubic() As Integer
        Get
            Return xApplication.CallBackObject.PlotCubic
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.PlotCubic = Value
        End Set
    End Property

    ''' <summary>
    ''' This property reads and writes the host's GraphGrid member. Code that wants to change
    ''' GraphGrid goes through the name NewProperty.
    ''' </summary>
    Public Shared Property NewProperty() As Integer
        Get
            Return xApplication.CallBackObject.GraphGrid
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.GraphGrid = Value
        End Set
    End Property
    ''' <summary>
    ''' ScaleFactor here is an Integer host value, while FrameDispTrans further down takes its scale
    ''' factor as a Double argument instead of reading this property.
    ''' </summary>
    Public Shared Property ScaleFactor() As Integer
        Get
            Return xApplication.CallBackObject.ScaleFactor
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.ScaleFactor = Value
        End Set
    End Property
    Public Shared Property FScaleFactor() As Integer
        Get
            Return xApplication.CallBackObject.FScaleFactor
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.FScaleFactor = Value
        End Set
    End Property
    ''' <summary>
    ''' Component and OutputType are host integers that select what result is shown. Both are
    ''' forwarded unchanged in both directions.
    ''' </summary>
    Public Shared Property Component() As Integer
        Get
            Return xApplication.CallBackObject.Component
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.Component = Value
        End Set
    End Property
    Public Shared Property OutputType() As Integer
        Get
            Return xApplication.CallBackObject.OutputType
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.OutputType = Value
        End Set
    End Property
    Public Shared Property DisplayingDuplicates() As Boolean
        Get
            Return xApplication.CallBackObject.DisplayingDuplicates
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.DisplayingDuplicates = Value
        End Set
    End Property
    ''' <summary>
    ''' This flag is host state, so setting it here affects every window that the host applies it
    ''' to, not just the caller's window.
    ''' </summary>
    Public Shared Property ApplySetElementsToAllWindows() As Boolean
        Get
            Return xApplication.CallBackObject.ApplySetElementsToAllWindows
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.ApplySetElementsToAllWindows = Value
        End Set
    End Property
    ''' <summary>
    ''' Both the backing field and the property are public and refer to the same storage, so a write
    ''' through either one is seen by both. The value stays in this class, is never sent to the
    ''' host, and starts as False.
    ''' </summary>
    Public Shared _PunchAPIDefaultsSet As Boolean
    Public Shared Property PunchAPIDefaultsSet() As Boolean
        Get
            Return _PunchAPIDefaultsSet
        End Get
        Set(ByVal Value As Boolean)
            _PunchAPIDefaultsSet = Value
        End Set
    End Property

    ''' <summary>
    ''' This results flag is local, like the one above, and is False until some caller sets it.
    ''' </summary>
    Public Shared _PunchAPIResultsAvailable As Boolean
    Public Shared Property PunchAPIResultsAvailable() As Boolean
        Get
            Return _PunchAPIResultsAvailable
        End Get
        Set(ByVal Value As Boolean)
            _PunchAPIResultsAvailable = Value
        End Set
    End Property
    ''' <summary>
    ''' The fatigue flags from here to FatigueAPIResultsAvailable follow the same local pattern,
    ''' with public fields and pass-through properties. Nothing here resets them when a model
    ''' changes.
    ''' </summary>
    Public Shared _ConsiderFatigue As Boolean
    Public Shared Property ConsiderFatigue() As Boolean
        Get
            Return _ConsiderFatigue
        End Get
        Set(ByVal Value As Boolean)
            _ConsiderFatigue = Value
        End Set
    End Property
    Public Shared _FatigueAPIDefaultsSet As Boolean
    Public Shared Property FatigueAPIDefaultsSet() As Boolean
        Get
            Return _FatigueAPIDefaultsSet
        End Get
        Set(ByVal Value As Boolean)
            _FatigueAPIDefaultsSet = Value
        End Set
    End Property
    Public Shared _FatigueAPIResultsAvailable As Boolean
    Public Shared Property FatigueAPIResultsAvailable() As Boolean
        Get
            Return _FatigueAPIResultsAvailable
        End Get
        Set(ByVal Value As Boolean)
            _FatigueAPIResultsAvailable = Value
        End Set
    End Property
    ''' <summary>
    ''' The property returns the stored array reference itself, because arrays are reference types.
    ''' A caller that changes an element through the returned array changes the shared copy, and the
    ''' array is Nothing until a caller assigns one.
    ''' </summary>
    Public Shared _PunchAPIEnvelopes() As S_PunchAPIEnvelopes
    Public Shared Property PunchAPIEnvelopes() As S_PunchAPIEnvelopes()
        Get
            Return _PunchAPIEnvelopes
        End Get
        Set(ByVal Value As S_PunchAPIEnvelopes())
            _PunchAPIEnvelopes = Value
        End Set
    End Property
    ''' <summary>
    ''' Fatigue envelopes are stored the same way as the punch envelopes, as a public field and a
    ''' property over the same reference.
    ''' </summary>
    Public Shared _FatigueAPIEnvelopes() As S_FatigueAPIEnvelopes
    Public Shared Property FatigueAPIEnvelopes() As S_FatigueAPIEnvelopes()
        Get
            Return _FatigueAPIEnvelopes
        End Get
        Set(ByVal Value As S_FatigueAPIEnvelopes())
            _FatigueAPIEnvelopes = Value
        End Set
    End Property
    ''' <summary>
    ''' The steel flags are host state, unlike the punch and fatigue flags above. Setting
    ''' SteelResultsAvailable here is seen by the host and by every other reader.
    ''' </summary>
    Public Shared Property SteelMembersPresent() As Boolean
        Get
            Return xApplication.CallBackObject.SteelMembersPresent
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.SteelMembersPresent = Value
        End Set
    End Property

    Public Shared Property SteelDefaultsSet() As Boolean
        Get
            Return xApplication.CallBackObject.SteelDefaultsSet
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.SteelDefaultsSet = Value
        End Set
    End Property

    Public Shared Property SteelResultsAvailable() As Boolean
        Get
            Return xApplication.CallBackObject.SteelResultsAvailable
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.SteelResultsAvailable = Value
        End Set
    End Property

    ''' <summary>
    ''' SteelElement is a host integer, read and written on each access with no local copy.
    ''' </summary>
    Public Shared Property SteelElement() As Integer
        Get
            Return xApplication.CallBackObject.SteelElement
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.SteelElement = Value
        End Set
    End Property
    ''' <summary>
    ''' Each read calls the host's GetSteelEnvelopes, so indexing with SteelEnvelopes()(i) inside a
    ''' loop costs one host call per pass. Reading the array once into a local avoids that, and
    ''' changes made to the local reach the host only through the setter.
    ''' </summary>
    Public Shared Property SteelEnvelopes() As S_SteelEnvelopes()
        Get
            Return xApplication.CallBackObject.GetSteelEnvelopes()
        End Get
        Set(ByVal Value As S_SteelEnvelopes())
            xApplication.CallBackObject.SetSteelEnvelopes(Value)
        End Set
    End Property
    ''' <summary>
    ''' Vect uses the same whole-array pattern as SteelEnvelopes. The array is fetched from the host
    ''' with GetVect and stored back with SetVect.
    ''' </summary>
    Public Shared Property Vect() As S_VECT()
        Get
            Return xApplication.CallBackObject.GetVect()
        End Get
        Set(ByVal Value As S_VECT())
            xApplication.CallBackObject.SetVect(Value)
        End Set
    End Property
	''' <summary>
	''' Response displacements are addressed by two indices that go to the host as given. Each
	''' element read or write is its own host call.
	''' </summary>
	Public Shared Property ResponseDisps(ByVal i As Integer, ByVal j As Integer) As S_VirginDisps
		Get
			Return xApplication.CallBackObject.GetResponseDisps(i, j)
		End Get
		Set(ByVal Value As S_VirginDisps)
			xApplication.CallBackObject.SetResponseDisps(i, j, Value)
		End Set
	End Property
	''' <summary>
	''' Line energy is read and written one element per call, addressed by index i.
	''' </summary>
	Public Shared Property LineEnergy(ByVal i As Integer) As Double
		Get
			Return xApplication.CallBackObject.GetLineEnergy(i)
		End Get
		Set(ByVal Value As Double)
			xApplication.CallBackObject.SetLineEnergy(i, Value)
		End Set
	End Property
	''' <summary>
	''' The hinge status display flag is host state, forwarded in both directions.
	''' </summary>
	Public Shared Property DisplayNLHingeStatus() As Boolean
		Get
			Return xApplication.CallBackObject.DisplayNLHingeStatus
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.DisplayNLHingeStatus = Value

		End Set
	End Property
	' Added 3/20/2013 for Aluminum Code
	Private Shared _AluminumResultsAvailable As Boolean
	''' <summary>
	''' The aluminum, cold-formed and concrete results use private backing fields, so unlike the
	''' punch and fatigue fields, only these properties can reach them. Each flag starts as False.
	''' </summary>
	Public Shared Property AluminumResultsAvailable() As Boolean
		Get
			Return _AluminumResultsAvailable
		End Get
		Set(ByVal Value As Boolean)
			_AluminumResultsAvailable = Value
		End Set
	End Property
	''' <summary>
	''' The property returns the stored array reference, so element edits by a caller persist in the
	''' shared copy. The array is Nothing until assigned.
	''' </summary>
	Private Shared _AluminumEnvelopes() As S_AluminumEnvelopes
	Public Shared Property AluminumEnvelopes() As S_AluminumEnvelopes()
		Get
			Return _AluminumEnvelopes
		End Get
		Set(ByVal Value As S_AluminumEnvelopes())
			_AluminumEnvelopes = Value
		End Set
	End Property
	''' <summary>
	''' The cold-formed flag and its envelopes follow the aluminum pattern, with local storage only
	''' and no host call.
	''' </summary>
	Private Shared _ColdFormedResultsAvailable As Boolean
	Public Shared Property ColdFormedResultsAvailable() As Boolean
		Get
			Return _ColdFormedResultsAvailable
		End Get
		Set(ByVal Value As Boolean)
			_ColdFormedResultsAvailable = Value
		End Set
	End Property
	Private Shared _ColdFormedEnvelopes() As S_ColdFormedEnvelopes
	Public Shared Property ColdFormedEnvelopes() As S_ColdFormedEnvelopes()
		Get
			Return _ColdFormedEnvelopes
		End Get
		Set(ByVal Value As S_ColdFormedEnvelopes())
			_ColdFormedEnvelopes = Value
		End Set
	End Property
	' Added 4/09/2013 for concrete
	Private Shared _ConcreteResultsAvailable As Boolean
	''' <summary>
	''' The concrete flag and envelopes are stored locally in the same way as the aluminum and
	''' cold-formed ones.
	''' </summary>
	Public Shared Property ConcreteResultsAvailable() As Boolean
		Get
			Return _ConcreteResultsAvailable
		End Get
		Set(ByVal Value As Boolean)
			_ConcreteResultsAvailable = Value
		End Set
	End Property
	Private Shared _ConcreteEnvelopes() As S_ConcreteEnvelopes
	Public Shared Property ConcreteEnvelopes() As S_ConcreteEnvelopes()
		Get
			Return _ConcreteEnvelopes
		End Get
		Set(ByVal Value As S_ConcreteEnvelopes())
			_ConcreteEnvelopes = Value
		End Set
	End Property
	''' <summary>
	''' TinyColor is a local integer that reads 0 until it is set.
	''' </summary>
	Private Shared _TinyColor As Integer
	Public Shared Property TinyColor() As Integer
		Get
			Return _TinyColor
		End Get
		Set(ByVal Value As Integer)
			_TinyColor = Value
		End Set
	End Property
	''' <summary>
	''' FrameHingeAssignDimed is a host flag. FrameHingeAssign(i) below reads and writes individual
	''' entries on the host.
	''' </summary>
	Public Shared Property FrameHingeAssignDimed() As Boolean
		Get
			Return xApplication.CallBackObject.FrameHingeAssignDimed
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.FrameHingeAssignDimed = Value
		End Set
	End Property
	''' <summary>
	''' The index is forwarded without a bounds check, and each access is one host call.
	''' </summary>
	Public Shared Property FrameHingeAssign(ByVal i As Integer) As S_FrameHingeAssign
		Get
			Return xApplication.CallBackObject.GetFrameHingeAssign(i)
		End Get
		Set(ByVal Value As S_FrameHingeAssign)
			xApplication.CallBackObject.SetFrameHingeAssign(i, Value)
		End Set
	End Property
	''' <summary>
	''' Pt is a local Double array, and the property hands out the same reference it stores.
	''' </summary>
	Private Shared _Pt() As Double
	Public Shared Property Pt() As Double()
		Get
			Return _Pt
		End Get
		Set(ByVal Value As Double())
			_Pt = Value
		End Set
	End Property
	''' <summary>
	''' These public fields and the properties below read and write the same storage, so writes
	''' through either path agree. The Single values start at 0 and the Boolean starts as False.
	''' </summary>
	Public Shared _SuitableScreenLineThickness As Single
	Public Shared _SuitableScreenAreaThickness As Single
	Public Shared _DrawingWithThickLinePossible As Boolean
	Public Shared Property SuitableScreenLineThickness() As Single
		Get
			Return _SuitableScreenLineThickness
		End Get
		Set(ByVal Value As Single)
			_SuitableScreenLineThickness = Value
		End Set
	End Property
	Public Shared Property SuitableScreenAreaThickness() As Single
		Get
			Return _SuitableScreenAreaThickness
		End Get
		Set(ByVal Value As Single)
			_SuitableScreenAreaThickness = Value
		End Set
	End Property
	Public Shared Property DrawingWithThickLinePossible() As Boolean
		Get
			Return _DrawingWithThickLinePossible
		End Get
		Set(ByVal Value As Boolean)
			_DrawingWithThickLinePossible = Value
		End Set
	End Property
    ''' <summary>
    ''' The initializer makes MainControlMode read 1 before any caller assigns it. Other integer
    ''' fields in this class start at 0.
    ''' </summary>
    Public Shared _MainControlMode As Integer = 1
    Public Shared Property MainControlMode() As Integer
        Get
            Return _MainControlMode
        End Get
        Set(ByVal Value As Integer)
            _MainControlMode = Value
        End Set
    End Property

    Public Shared _PresentCoordSystem As Integer
    Public Shared _PresentCoordSysBtn As Integer
    ''' <summary>
    ''' The current coordinate system is read from and written to the host on each access.
    ''' </summary>
    Public Shared Property PresentCoordSystem() As Integer
        Get
            Return xApplication.CallBackObject.PresentCoordSystem
        End Get

        Set(ByVal Value As Integer)
            xApplication.CallBackObject.PresentCoordSystem = Value
        End Set
    End Property
    ''' <summary>
    ''' The coordinate system button value is forwarded to the host the same way as the coordinate
    ''' system.
    ''' </summary>
    Public Shared Property PresentCoordSysBtn() As Integer
        Get
            Return xApplication.CallBackObject.PresentCoordSysBtn
        End Get

        Set(ByVal Value As Integer)
            xApplication.CallBackObject.PresentCoordSysBtn = Value
        End Set
    End Property
    ''' <summary>
    ''' CoordSystemFormLoaded is kept locally as an Integer and starts at 0.
    ''' </summary>
    Public Shared _CoordSystemFormLoaded As Integer
    Public Shared Property CoordSystemFormLoaded() As Integer
        Get
            Return _CoordSystemFormLoaded
        End Get
        Set(ByVal Value As Integer)
            _CoordSystemFormLoaded = Value
        End Set
    End Property


	''' <summary>
	''' ShrinkFact starts at 0.0, so a caller that multiplies by it before it is assigned gets 0.
	''' </summary>
	Public Shared _ShrinkFact As Double

	Public Shared Property ShrinkFact() As Double
		Get
			Return _ShrinkFact
		End Get
		Set(ByVal Value As Double)
			_ShrinkFact = Value
		End Set
	End Property
	''' <summary>
	''' DrawSelectedObjects is a local integer with no host link.
	''' </summary>
	Private Shared _DrawSelectedObjects As Integer
	Public Shared Property DrawSelectedObjects() As Integer
		Get
			Return _DrawSelectedObjects
		End Get
		Set(ByVal Value As Integer)
			_DrawSelectedObjects = Value
		End Set
	End Property

	' Select Actions
	Private Shared _ShrinkSelected As Integer
	''' <summary>
	''' The selection settings from here to tzviewavgt live only in this class. They change only
	''' when a caller assigns them, so the host never sees them through these members.
	''' </summary>
	Public Shared Property ShrinkSelected() As Integer
		Get
			Return _ShrinkSelected
		End Get
		Set(ByVal Value As Integer)
			_ShrinkSelected = Value
		End Set
	End Property
	Private Shared _SelectMode As Integer
	Public Shared Property SelectMode() As Integer
		Get
			Return _SelectMode
		End Get
		Set(ByVal Value As Integer)
			_SelectMode = Value
		End Set
	End Property
	''' <summary>
	''' ToggleSelect is a local Boolean that starts as False.
	''' </summary>
	Private Shared _ToggleSelect As Boolean
	Public Shared Property ToggleSelect() As Boolean
		Get
			Return _ToggleSelect
		End Get
		Set(ByVal Value As Boolean)
			_ToggleSelect = Value
		End Set
	End Property
	''' <summary>
	''' ShowingSelects and PreviousSelectAvailable are Integers here, not Booleans, so callers
	''' compare them as numbers.
	''' </summary>
	Private Shared _ShowingSelects As Integer
	Public Shared Property ShowingSelects() As Integer
		Get
			Return _ShowingSelects
		End Get
		Set(ByVal Value As Integer)
			_ShowingSelects = Value
		End Set
	End Property
	Private Shared _PreviousSelectAvailable As Integer
	Public Shared Property PreviousSelectAvailable() As Integer
		Get
			Return _PreviousSelectAvailable
		End Get
		Set(ByVal Value As Integer)
			_PreviousSelectAvailable = Value
		End Set
	End Property
	Private Shared _PositiveShowing As Boolean
	Public Shared Property PositiveShowing() As Boolean
		Get
			Return _PositiveShowing
		End Get
		Set(ByVal Value As Boolean)
			_PositiveShowing = Value
		End Set
	End Property
	''' <summary>
	''' This flag is stored next to tzviewavgt below. Both are local, and neither is sent to the
	''' host.
	''' </summary>
	Private Shared _tzviewcorrectt As Boolean
	Public Shared Property tzviewcorrectt() As Boolean
		Get
			Return _tzviewcorrectt
		End Get
		Set(ByVal Value As Boolean)
			_tzviewcorrectt = Value
		End Set
	End Property
	Private Shared _tzviewavgt As Double
	Public Shared Property tzviewavgt() As Double
		Get
			Return _tzviewavgt
		End Get
		Set(ByVal Value As Double)
			_tzviewavgt = Value
		End Set
	End Property
	''' <summary>
	''' The coordinate system count is local, while CoordSystem(i) further down reads from the host.
	''' The count here is not fetched from the host, so a caller that adds or removes systems must
	''' keep it in step.
	''' </summary>
	Public Shared _NumberCoordSystems As Integer
	Public Shared Property NumberCoordSystems() As Integer
		Get
			Return _NumberCoordSystems
		End Get
		Set(ByVal Value As Integer)
			_NumberCoordSystems = Value
		End Set
	End Property
	''' <summary>
	''' NumberJFLoadShUFs is a local count that starts at 0.
	''' </summary>
	Public Shared _NumberJFLoadShUFs As Integer
	Public Shared Property NumberJFLoadShUFs() As Integer
		Get
			Return _NumberJFLoadShUFs
		End Get
		Set(ByVal Value As Integer)
			_NumberJFLoadShUFs = Value
		End Set
	End Property
	''' <summary>
	''' The colour settings go through the host's GetAc and SetAC, so the whole S_Colors value is
	''' read or written in one call.
	''' </summary>
	Public Shared Property ac() As S_Colors
		Get
			Return xApplication.CallBackObject.GetAc()
		End Get
		Set(ByVal Value As S_Colors)
			xApplication.CallBackObject.SetAC(Value)
		End Set
	End Property

	''' <summary>
	''' This two-dimensional array is public and also reachable through the JFLoadAsmbld property
	''' below. JGDLoadAsmbld on the next line has no property and is used as a plain field.
	''' </summary>
	Public Shared _JFLoadAsmbld(,) As S_JFLoadAsmbld
	Public Shared JGDLoadAsmbld(,) As S_JGDLoadAsmbld
    ''' <summary>
    ''' There is no bounds check here. If the array was never dimensioned, access throws a
    ''' NullReferenceException, and an (i, j) pair outside its bounds throws an
    ''' IndexOutOfRangeException, so a caller must ReDim it first.
    ''' </summary>
    Public Shared Property JFLoadAsmbld(ByVal i As Integer, ByVal j As Integer) As S_JFLoadAsmbld
        Get
            Return _JFLoadAsmbld(i, j)
        End Get
        Set(ByVal Value As S_JFLoadAsmbld)
            _JFLoadAsmbld(i, j) = Value
        End Set
    End Property
    ''' <summary>
    ''' This drawing-state flag belongs to the host, and ToolIsDrawing below is a separate host
    ''' flag.
    ''' </summary>
    Public Shared Property NonPwPbIsDrawing() As Boolean
        Get
            Return xApplication.CallBackObject.NonPwPbIsDrawing
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.NonPwPbIsDrawing = Value
        End Set
    End Property
    ''' <summary>
    ''' CurrentTool maps to the host member CurrentTool2, and that pairing has to stay as written.
    ''' </summary>
    Public Shared Property CurrentTool() As String
        Get
            Return xApplication.CallBackObject.CurrentTool2
        End Get
        Set(ByVal Value As String)
            xApplication.CallBackObject.CurrentTool2 = Value
        End Set
    End Property
    Public Shared Property ToolIsDrawing() As Boolean
        Get
            Return xApplication.CallBackObject.ToolIsDrawing
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.ToolIsDrawing = Value
        End Set
    End Property
    ''' <summary>
    ''' _ws is the local window-state snapshot. It stays Nothing until GetWs runs or a caller
    ''' assigns ws.
    ''' </summary>
    Private Shared _ws() As WINDOWSTATEARRAY
    ''' <summary>
    ''' GetWs replaces the snapshot with a new array reference from the host. Any array a caller
    ''' took from ws earlier still points at the old states.
    ''' </summary>
    Public Shared Sub GetWs()
        _ws = xApplication.CallBackObject.GetWs
    End Sub
    ''' <summary>
    ''' SetWs sends whatever the snapshot holds. If it was never loaded or assigned, it passes
    ''' Nothing.
    ''' </summary>
    Public Shared Sub SetWs()
        xApplication.CallBackObject.SetWs(_ws)
    End Sub
    ''' <summary>
    ''' Reads and writes the local snapshot, taken from the host on first read. Call GetWs again to
    ''' see the host's current states.
    ''' </summary>
    Public Shared Property ws() As WINDOWSTATEARRAY()
        Get
            ' The first read takes the host's window states.
            If _ws Is Nothing Then GetWs()
            Return _ws
        End Get
        Set(ByVal Value As WINDOWSTATEARRAY())
            ' Assigning ws only swaps the local reference, so nothing reaches the host until SetWs
            ' is called.
            _ws = Value
        End Set
    End Property
    ''' <summary>
    ''' WsDirect does not load lazily the way ws does. Before GetWs or a first read of ws, _ws is
    ''' Nothing and this access throws.
    ''' </summary>
    Public Shared ReadOnly Property WsDirect(ByVal index As Integer) As WINDOWSTATEARRAY
        Get
            Return _ws(index)
        End Get
    End Property
    ''' <summary>
    ''' The structure size is read and written as one whole STRUCTUREARRAY value through the host.
    ''' </summary>
    Public Shared Property StructureSize() As STRUCTUREARRAY
        Get
            Return xApplication.CallBackObject.GetStructureSize()
        End Get
        Set(ByVal Value As STRUCTUREARRAY)
            xApplication.CallBackObject.SetStructureSize(Value)
        End Set
    End Property
    ''' <summary>
    ''' OneWs goes straight to the host for one window and bypasses the local snapshot. A write here
    ''' does not show in ws until GetWs runs again, and a later SetWs sends the snapshot as it
    ''' stands, which still holds the older state.
    ''' </summary>
    Public Shared Property OneWs(ByVal i As Integer) As WINDOWSTATEARRAY
        Get
            Return xApplication.CallBackObject.GetOneWs(i)
        End Get
        Set(ByVal Value As WINDOWSTATEARRAY)
            xApplication.CallBackObject.SetOneWs(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The saved window state is a separate host value and is not part of the ws snapshot.
    ''' </summary>
    Public Shared Property savws() As WINDOWSTATEARRAY
        Get
            Return xApplication.CallBackObject.GetSavWs()
        End Get
        Set(ByVal Value As WINDOWSTATEARRAY)
            xApplication.CallBackObject.SetSavWs(Value)
        End Set
    End Property
    ''' <summary>
    ''' The three arrays are passed by reference, so the host can fill or replace them. A caller
    ''' reads the limits from its own variables after the call returns.
    ''' </summary>
    Public Shared Sub GetBoundingBoxLimits(ByRef x() As Double, ByRef y() As Double, ByRef z() As Double)
        xApplication.CallBackObject.GetBoundingBoxLimits(x, y, z)
    End Sub
    ''' <summary>
    ''' X, Y and Z are outputs. The host writes the coordinates of point object i into the caller's
    ''' variables.
    ''' </summary>
    Public Shared Sub GetOnePointObjectCoordinates(ByVal i As Integer, ByRef X As Double, ByRef Y As Double, ByRef Z As Double)
        xApplication.CallBackObject.GetOnePointObjectCoordinates(i, X, Y, Z)
    End Sub
    ''' <summary>
    ''' PointObjects(i) and PointObjectsCoord(i) use different host getters. Only PointObjects has a
    ''' setter, so coordinate records cannot be written back here.
    ''' </summary>
    Public Shared Property PointObjects(ByVal i As Integer) As S_POINTOBJECTS
        Get
            Return xApplication.CallBackObject.GetPointObject(i)
        End Get
        Set(ByVal Value As S_POINTOBJECTS)
            xApplication.CallBackObject.SetPointObject(i, Value)
        End Set
    End Property
    Public Shared ReadOnly Property PointObjectsCoord(ByVal i As Integer) As S_POINTOBJECTS
        Get
            Return xApplication.CallBackObject.GetPointObjectCoord(i)
        End Get
	End Property
    ''' <summary>
    ''' The point object count and its maximum are both settable host values. This class does not
    ''' check that NumberPointObjects stays at or below MaxPointObjects.
    ''' </summary>
    Public Shared Property NumberPointObjects() As Integer
        Get
            Return xApplication.CallBackObject.NumberPointObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberPointObjects = Value
        End Set
    End Property
    Public Shared Property MaxPointObjects() As Integer
        Get
            Return xApplication.CallBackObject.MaxPointObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.MaxPointObjects = Value
        End Set
    End Property
    ''' <summary>
    ''' The temporary point object, the default point object and the tmp array below are separate
    ''' host values from the main point object list.
    ''' </summary>
    Public Shared Property tmpPointObject() As S_POINTOBJECTS
        Get
            Return xApplication.CallBackObject.GettmpPointObject()
        End Get
        Set(ByVal Value As S_POINTOBJECTS)
            xApplication.CallBackObject.SetTmpPointObject(Value)
        End Set
    End Property
    Public Shared Property DefaultPointObject() As S_POINTOBJECTS
        Get
            Return xApplication.CallBackObject.GetDefaultPointObject()
        End Get
        Set(ByVal Value As S_POINTOBJECTS)
            xApplication.CallBackObject.SetDefaultPointObject(Value)
        End Set
    End Property
    ''' <summary>
    ''' The whole temporary array moves in one call in each direction. Changes to a local copy reach
    ''' the host only through the setter.
    ''' </summary>
    Public Shared Property tmpPointObjects() As S_POINTOBJECTS()
        Get
            Return xApplication.CallBackObject.GettmpPointObjects()
        End Get
        Set(ByVal Value As S_POINTOBJECTS())
            xApplication.CallBackObject.SettmpPointObjects(Value)
        End Set
    End Property
    Public Shared Property tmpNumberPointObjects() As Integer
        Get
            Return xApplication.CallBackObject.tmpNumberPointObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.tmpNumberPointObjects = Value
        End Set
    End Property
    ''' <summary>
    ''' This property maps to the host member OldNumberPointObjects, with a capital O.
    ''' </summary>
    Public Shared Property oldNumberPointObjects() As Integer
        Get
            Return xApplication.CallBackObject.OldNumberPointObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.OldNumberPointObjects = Value
        End Set
    End Property
    ''' <summary>
    ''' The label order array and its count are separate host values. This class does not keep them
    ''' in step.
    ''' </summary>
    Public Shared Property PointLabelOrder() As Integer()
        Get
            Return xApplication.CallBackObject.GetPointLabelOrder()
        End Get
        Set(ByVal Value As Integer())
            xApplication.CallBackObject.SetPointLabelOrder(Value)
        End Set
    End Property
    Public Shared Property NumberPointLabels() As Integer
        Get
            Return xApplication.CallBackObject.NumberPointLabels
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberPointLabels = Value
        End Set
    End Property

    ''' <summary>
    ''' Each highlighted index, from HighlitedPointObject to HighlitedGenRefLineObject, is its own
    ''' host integer. Setting one here does not clear the others.
    ''' </summary>
    Public Shared Property HighlitedPointObject() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedPointObject
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedPointObject = Value
        End Set
    End Property
    Public Shared Property HighlitedLineObject() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedLineObject
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedLineObject = Value
        End Set
    End Property
    Public Shared Property HighlitedAreaObject() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedAreaObject
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedAreaObject = Value
        End Set
    End Property
    ''' <summary>
    ''' The edge index is stored apart from HighlitedAreaObject, so both values are needed to
    ''' identify a highlighted area edge.
    ''' </summary>
    Public Shared Property HighlitedAreaObjectEdge() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedAreaObjectEdge
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedAreaObjectEdge = Value
        End Set
    End Property
    Public Shared Property HighlitedSolidObject() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedSolidObject
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedSolidObject = Value
        End Set
    End Property
    Public Shared Property HighlitedNLLinkObject() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedNLLinkObject
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedNLLinkObject = Value
        End Set
    End Property
    Public Shared Property HighlitedGenRefLineObject() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedGenRefLineObject
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedGenRefLineObject = Value
        End Set
    End Property
    ''' <summary>
    ''' The highlighted object type is a string on the host. Callers compare it as text.
    ''' </summary>
    Public Shared Property HighlitedObjectType() As String
        Get
            Return xApplication.CallBackObject.HighlitedObjectType
        End Get
        Set(ByVal Value As String)
            xApplication.CallBackObject.HighlitedObjectType = Value
        End Set
    End Property
    ''' <summary>
    ''' The clicked station is a Double, and the window type beside it is an Integer. Both are host
    ''' values.
    ''' </summary>
    Public Shared Property GenRefLineStationClicked() As Double
        Get
            Return xApplication.CallBackObject.GenRefLineStationClicked
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.GenRefLineStationClicked = Value
        End Set
    End Property
    Public Shared Property GenRefLineCurrentWindowType() As Integer
        Get
            Return xApplication.CallBackObject.GenRefLineCurrentWindowType
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.GenRefLineCurrentWindowType = Value
        End Set
    End Property
    Public Shared Property HighlitedHingeLine() As Integer
        Get
            Return xApplication.CallBackObject.HighlitedHingeLine
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.HighlitedHingeLine = Value
        End Set
    End Property
    ''' <summary>
    ''' HingeNumClicked is declared Double even though it holds a hinge number. Whole-number values
    ''' come through unchanged.
    ''' </summary>
    Public Shared Property HingeNumClicked() As Double
        Get
            Return xApplication.CallBackObject.HingeNumClicked
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.HingeNumClicked = Value
        End Set
    End Property
    ''' <summary>
    ''' The temporary label order and count mirror PointLabelOrder and NumberPointLabels, but they
    ''' are stored as separate host values.
    ''' </summary>
    Public Shared Property TmpPointLabelOrder() As Integer()
        Get
            Return xApplication.CallBackObject.GettmpPointLabelOrder()
        End Get
        Set(ByVal Value As Integer())
            xApplication.CallBackObject.SettmpPointLabelOrder(Value)
        End Set
    End Property
    Public Shared Property TmpNumberPointLabels() As Integer
        Get
            Return xApplication.CallBackObject.tmpNumberPointLabels
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.tmpNumberPointLabels = Value
        End Set
    End Property

    ''' <summary>
    ''' The spring count is a host value, and SpringAsmbld(i) reads or writes one assembled spring
    ''' record per call.
    ''' </summary>
    Public Shared Property NumberSprings() As Integer
        Get
            Return xApplication.CallBackObject.NumberSprings
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberSprings = Value
        End Set
    End Property
    Public Shared Property SpringAsmbld(ByVal i As Integer) As S_SpringAsmbld
        Get
            Return xApplication.CallBackObject.GetSpringAsmbld(i)
        End Get
        Set(ByVal Value As S_SpringAsmbld)
            xApplication.CallBackObject.SetSpringAsmbld(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The mass count and MassAsmbld(i) follow the same count-plus-indexed-record pattern as the
    ''' springs.
    ''' </summary>
    Public Shared Property NumberMasses() As Integer
        Get
            Return xApplication.CallBackObject.NumberMasses
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberMasses = Value
        End Set
    End Property
	Public Shared Property MassAsmbld(ByVal i As Integer) As S_MassAsmbld
		Get
			Return xApplication.CallBackObject.GetMassAsmbld(i)
		End Get
		Set(ByVal Value As S_MassAsmbld)
			xApplication.CallBackObject.SetMassAsmbld(i, Value)
		End Set

	End Property

    ''' <summary>
    ''' The panel zone count and PanelZone(i) are both host-backed, and the index is passed through
    ''' without a check.
    ''' </summary>
    Public Shared Property NumberPanelZones() As Integer
        Get
            Return xApplication.CallBackObject.NumberPanelZones
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberPanelZones = Value
        End Set
    End Property
    Public Shared Property PanelZone(ByVal i As Integer) As TYPanelZone
        Get
            Return xApplication.CallBackObject.GetPanelZone(i)
        End Get
        Set(ByVal Value As TYPanelZone)
            xApplication.CallBackObject.SetPanelZone(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The host member is called with an empty argument list in the getter and assigned without one
    ''' in the setter. Late binding resolves both forms.
    ''' </summary>
    Public Shared Property NumberVehRespCompPoints() As Integer
        Get
            Return xApplication.CallBackObject.NumberVehRespCompPoints()
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberVehRespCompPoints = Value
        End Set
    End Property
    Public Shared Property VehRespCompPoint(ByVal i As Integer) As S_VehicleResponseComponents
        Get
            Return xApplication.CallBackObject.GetVehRespCompPoint(i)
        End Get
        Set(ByVal Value As S_VehicleResponseComponents)
            xApplication.CallBackObject.SetVehRespCompPoint(i, Value)
        End Set
    End Property

    ''' <summary>
    ''' The line object count, maximum and records are host values, following the same pattern as
    ''' the point objects above.
    ''' </summary>
    Public Shared Property NumberLineObjects() As Integer
        Get
            Return xApplication.CallBackObject.NumberLineObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberLineObjects = Value
        End Set
    End Property
    Public Shared Property MaxLineObjects() As Integer
        Get
            Return xApplication.CallBackObject.MaxLineObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.MaxLineObjects = Value
        End Set
    End Property
    Public Shared Property LineObjects(ByVal i As Integer) As S_LINEOBJECTS
        Get
            Return xApplication.CallBackObject.GetLineObject(i)
        End Get
        Set(ByVal Value As S_LINEOBJECTS)
            xApplication.CallBackObject.SetLineObject(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' This is a read-only coordinate form of the line record, fetched by its own host getter.
    ''' </summary>
    Public Shared ReadOnly Property LineObjectsCoord(ByVal i As Integer) As S_LINEOBJECTS
        Get
            Return xApplication.CallBackObject.GetLineObjectCoord(i)
        End Get
    End Property
    ''' <summary>
    ''' Tendon and cable property records are addressed by index and forwarded one record per call.
    ''' </summary>
    Public Shared Property TendonProp(ByVal i As Integer) As TENDONPROPERTYARRAY
        Get
            Return xApplication.CallBackObject.GetTendonProp(i)
        End Get
        Set(ByVal Value As TENDONPROPERTYARRAY)
            xApplication.CallBackObject.SetTendonProp(i, Value)
        End Set
    End Property
    Public Shared Property CableProp(ByVal i As Integer) As CABLEPROPERTYARRAY
        Get
            Return xApplication.CallBackObject.GetCableProp(i)
        End Get
        Set(ByVal Value As CABLEPROPERTYARRAY)
            xApplication.CallBackObject.SetCableProp(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' Frame modifiers, fixities, springs, masses and offsets each pair an indexed record with a
    ''' host-held count. Neither side checks the index against the count.
    ''' </summary>
    Public Shared Property FModifier(ByVal i As Integer) As TYFModifier
        Get
            Return xApplication.CallBackObject.GetFModifier(i)
        End Get
        Set(ByVal Value As TYFModifier)
            xApplication.CallBackObject.SetFModifier(i, Value)
        End Set
    End Property
    Public Shared Property NumberFModifiers() As Integer
        Get
            Return xApplication.CallBackObject.NumberFModifiers
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberFModifiers = Value
        End Set
    End Property
    Public Shared Property FFixity(ByVal i As Integer) As TYFFixity
        Get
            Return xApplication.CallBackObject.GetFFixity(i)
        End Get
        Set(ByVal Value As TYFFixity)
            xApplication.CallBackObject.SetFFixity(i, Value)
        End Set
    End Property
    Public Shared Property NumberFFixitys() As Integer
        Get
            Return xApplication.CallBackObject.NumberFFixitys
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberFFixitys = Value
        End Set
    End Property
    ''' <summary>
    ''' PDForceAsmbld has no count property in this class. Callers must take the valid range from
    ''' elsewhere.
    ''' </summary>
    Public Shared Property PDForceAsmbld(ByVal i As Integer) As S_PDForceAsmbld
        Get
            Return xApplication.CallBackObject.GetPDForceAsmbld(i)
        End Get
        Set(ByVal Value As S_PDForceAsmbld)
            xApplication.CallBackObject.SetPDForceAsmbld(i, Value)
        End Set
    End Property
    Public Shared Property NumberFSprings() As Integer
        Get
            Return xApplication.CallBackObject.NumberFSprings
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberFSprings = Value
        End Set
    End Property
    Public Shared Property FSpring(ByVal i As Integer) As TYFSpring
        Get
            Return xApplication.CallBackObject.GetFSpring(i)
        End Get
        Set(ByVal Value As TYFSpring)
            xApplication.CallBackObject.SetFSpring(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The object number and flag go to the host unchanged, and the host returns the index. This
    ''' class applies no rule to the result.
    ''' </summary>
    Public Shared Function FMassIndex(ByVal obj As Integer, ByVal a As Boolean) As Integer
        Return xApplication.CallBackObject.FMassIndex(obj, a)
    End Function
    Public Shared Property FMass(ByVal i As Integer) As TYFMass
        Get
            Return xApplication.CallBackObject.GetFMass(i)
        End Get
        Set(ByVal Value As TYFMass)
            xApplication.CallBackObject.SetFMass(i, Value)
        End Set
    End Property
	''' <summary>
	''' The material temperature count and its records are host values.
	''' </summary>
	Public Shared Property NumberMatTemps() As Integer
		Get
			Return xApplication.CallBackObject.NumberMatTemps
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.NumberMatTemps = Value
		End Set
	End Property
	Public Shared Property MatTemp(ByVal i As Integer) As TYELEMTEMP
		Get
			Return xApplication.CallBackObject.GetMatTemp(i)
		End Get
		Set(ByVal Value As TYELEMTEMP)
			xApplication.CallBackObject.SetMatTemp(i, Value)
		End Set
	End Property
	''' <summary>
	''' The fireproofing count and FFireProofing(i) follow the count-plus-record pattern.
	''' </summary>
	Public Shared Property NumberFFireProofings() As Integer
        Get
            Return xApplication.CallBackObject.NumberFFireProofings
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberFFireProofings = Value
        End Set
    End Property
    Public Shared Property FFireProofing(ByVal i As Integer) As TYFFireProofing
        Get
            Return xApplication.CallBackObject.GetFFireProofing(i)
        End Get
        Set(ByVal Value As TYFFireProofing)
            xApplication.CallBackObject.SetFFireProofing(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The line vehicle response count is called with an empty argument list in the getter, as with
    ''' the point version.
    ''' </summary>
    Public Shared Property NumberVehRespCompLines() As Integer
        Get
            Return xApplication.CallBackObject.NumberVehRespCompLines()
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberVehRespCompLines = Value
        End Set
    End Property
    Public Shared Property VehRespCompLine(ByVal i As Integer) As S_VehicleResponseComponents
        Get
            Return xApplication.CallBackObject.GetVehRespCompLine(i)
        End Get
        Set(ByVal Value As S_VehicleResponseComponents)
            xApplication.CallBackObject.SetVehRespCompLine(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' Area object records, their read-only coordinate form and their count are each separate host
    ''' calls.
    ''' </summary>
    Public Shared Property AreaObjects(ByVal i As Integer) As S_AREAOBJECTS
        Get
            Return xApplication.CallBackObject.GetAreaObject(i)
        End Get
        Set(ByVal Value As S_AREAOBJECTS)
            xApplication.CallBackObject.SetAreaObject(i, Value)
        End Set
    End Property
    Public Shared ReadOnly Property AreaObjectsCoord(ByVal i As Integer) As S_AREAOBJECTS
        Get
            Return xApplication.CallBackObject.GetAreaObjectCoord(i)
        End Get
    End Property
    Public Shared Property NumberAreaObjects() As Integer
        Get
            Return xApplication.CallBackObject.NumberAreaObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberAreaObjects = Value
        End Set
    End Property
    Public Shared Function ShMassIndex(ByVal obj As Integer, ByVal a As Boolean) As Integer
    End Function
    ''' <summary>
    ''' The solid object count, records and coordinate form follow the same pattern as the area
    ''' objects.
    ''' </summary>
    Public Shared Property NumberSolidObjects() As Integer
        Get
            Return xApplication.CallBackObject.NumberSolidObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberSolidObjects = Value
        End Set
    End Property
    Public Shared Property SolidObjects(ByVal i As Integer) As S_SOLIDOBJECTS
        Get
            Return xApplication.CallBackObject.GetSolidObject(i)
        End Get
        Set(ByVal Value As S_SOLIDOBJECTS)
            xApplication.CallBackObject.SetSolidObject(i, Value)
        End Set
    End Property
    Public Shared ReadOnly Property SolidObjectsCoord(ByVal i As Integer) As S_SOLIDOBJECTS
        Get
            Return xApplication.CallBackObject.GetSolidObjectCoord(i)
        End Get
    End Property

    ''' <summary>
    ''' Solid stresses are addressed by two indices forwarded as given, with one host call per
    ''' element.
    ''' </summary>
    Public Shared Property SolidStress(ByVal i As Integer, ByVal j As Integer) As S_ELEMSTRESS
        Get
            Return xApplication.CallBackObject.GetSolidStress(i, j)
        End Get
        Set(ByVal Value As S_ELEMSTRESS)
            xApplication.CallBackObject.SetSolidStress(i, j, Value)
        End Set
    End Property
    ''' <summary>
    ''' Both contour properties use the S_SoSPLoadAsmbld record type, but they read and write
    ''' different host data.
    ''' </summary>
    Public Shared Property SoSPLoadAsmbldContours(ByVal i As Integer, ByVal j As Integer) As S_SoSPLoadAsmbld
        Get
            Return xApplication.CallBackObject.GetSoSPLoadAsmbldContours(i, j)
        End Get
        Set(ByVal Value As S_SoSPLoadAsmbld)
            xApplication.CallBackObject.SetSoSPLoadAsmbldContours(i, j, Value)
        End Set
	End Property
	Public Shared Property SSpringAsmbldContours(ByVal i As Integer, ByVal j As Integer) As S_SoSPLoadAsmbld
		Get
			Return xApplication.CallBackObject.GetSSpringAsmbldContours(i, j)
		End Get
		Set(ByVal Value As S_SoSPLoadAsmbld)
			xApplication.CallBackObject.SetSSpringAsmbldContours(i, j, Value)
		End Set
	End Property
    ''' <summary>
    ''' The solid load and temperature assemblies from here are indexed by one integer and forwarded
    ''' one record per call.
    ''' </summary>
    Public Shared Property SoPPLoadAsmbld(ByVal i As Integer) As S_SoPPLoadAsmbld
        Get
            Return xApplication.CallBackObject.GetSoPPLoadAsmbld(i)
        End Get
        Set(ByVal Value As S_SoPPLoadAsmbld)
            xApplication.CallBackObject.SetSoPPLoadAsmbld(i, Value)
        End Set
    End Property
    Public Shared Property SoTLoadAsmbld(ByVal i As Integer) As S_SoTLoadAsmbld
        Get
            Return xApplication.CallBackObject.GetSoTLoadAsmbld(i)
        End Get
        Set(ByVal Value As S_SoTLoadAsmbld)
            xApplication.CallBackObject.SetSoTLoadAsmbld(i, Value)
        End Set
    End Property
    Public Shared Property SoMatTempAsmbld(ByVal i As Integer) As S_SoMatTempAsmbld
        Get
            Return xApplication.CallBackObject.GetSoMatTempAsmbld(i)
        End Get
        Set(ByVal Value As S_SoMatTempAsmbld)
            xApplication.CallBackObject.SetSoMatTempAsmbld(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The link object count, records and coordinate form are host-backed, like the other object
    ''' kinds.
    ''' </summary>
    Public Shared Property NumberNLLinkObjects() As Integer
        Get
            Return xApplication.CallBackObject.NumberNLLinkObjects
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberNLLinkObjects = Value
        End Set
    End Property
    Public Shared Property NLLinkObjects(ByVal i As Integer) As S_NLLINKOBJECTS
        Get
            Return xApplication.CallBackObject.GetNLLinkObject(i)
        End Get
        Set(ByVal Value As S_NLLINKOBJECTS)
            xApplication.CallBackObject.SetNLLinkObject(i, Value)
        End Set
    End Property
    Public Shared ReadOnly Property NLLinkObjectsCoord(ByVal i As Integer) As S_NLLINKOBJECTS
        Get
            Return xApplication.CallBackObject.GetNLLinkObjectCoord(i)
        End Get
    End Property
    ''' <summary>
    ''' Coordinate system records come from the host, while NumberCoordSystems above is local, so
    ''' the valid index range is whatever a caller keeps in that count.
    ''' </summary>
    Public Shared Property CoordSystem(ByVal i As Integer) As COORDSYSTEMARRAY
        Get
            Return xApplication.CallBackObject.GetCoordSystem(i)
        End Get
        Set(ByVal Value As COORDSYSTEMARRAY)
            xApplication.CallBackObject.SetCoordSystem(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The unit factors from FOverL to FOverL3 are shared host values. Changing one here changes it
    ''' for every caller that converts with it.
    ''' </summary>
    Public Shared Property FOverL() As Double
        Get
            Return xApplication.CallBackObject.FOverL
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.FOverL = Value
        End Set
    End Property

    Public Shared Property FTimesL() As Double
        Get
            Return xApplication.CallBackObject.FTimesL
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.FTimesL = Value
        End Set
    End Property
    Public Shared Property ULength() As Double
        Get
            Return xApplication.CallBackObject.ULength
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.ULength = Value
        End Set
    End Property
    Public Shared Property Force() As Double
        Get
            Return xApplication.CallBackObject.Force
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.Force = Value
        End Set
    End Property
    Public Shared Property FOverL2() As Double
        Get
            Return xApplication.CallBackObject.FOverL2
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.FOverL2 = Value
        End Set
    End Property
    Public Shared Property FOverL3() As Double
        Get
            Return xApplication.CallBackObject.FOverL3
        End Get
        Set(ByVal Value As Double)
            xApplication.CallBackObject.FOverL3 = Value
        End Set
    End Property
    ''' <summary>
    ''' The shell section count and ShellSection(i) are host-backed.
    ''' </summary>
    Public Shared Property NumberShellSections() As Integer
        Get
            Return xApplication.CallBackObject.NumberShellSections
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberShellSections = Value
        End Set
    End Property
    Public Shared Property ShellSection(ByVal i As Integer) As SHELLSECTIONARRAY
        Get
            Return xApplication.CallBackObject.GetShellSection(i)
        End Get
        Set(ByVal Value As SHELLSECTIONARRAY)
            xApplication.CallBackObject.SetShellSection(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The link property count and NLLinkProp(i) are host-backed, while NLLinkPropE near the top of
    ''' the class is a local array.
    ''' </summary>
    Public Shared Property NumberNLLinkProps() As Integer
        Get
            Return xApplication.CallBackObject.NumberNLLinkProps
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberNLLinkProps = Value
        End Set
    End Property
    Public Shared Property NLLinkProp(ByVal i As Integer) As NLLINKPROPARRAY
        Get
            Return xApplication.CallBackObject.GetNLLinkProp(i)
        End Get
        Set(ByVal Value As NLLINKPROPARRAY)
            xApplication.CallBackObject.SetNLLinkProp(i, Value)
        End Set
    End Property
    ''' <summary>
    ''' The cable and tendon counts are settable host values. Their records are read through
    ''' CableProp(i) and TendonProp(i).
    ''' </summary>
    Public Shared Property NumberCableProps() As Integer
        Get
            Return xApplication.CallBackObject.NumberCableProps
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberCableProps = Value
        End Set
    End Property
    Public Shared Property NumberTendonProps() As Integer
        Get
            Return xApplication.CallBackObject.NumberTendonProps
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberTendonProps = Value
        End Set
    End Property
    ''' <summary>
    ''' AnalysisModelReady is an Integer on the host, so callers test it as a number rather than as
    ''' a Boolean.
    ''' </summary>
    Public Shared Property AnalysisModelReady() As Integer
        Get
            Return xApplication.CallBackObject.AnalysisModelReady
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.AnalysisModelReady = Value
        End Set
    End Property

    ''' <summary>
    ''' The display mode, type and index are three separate host integers. Setting one does not
    ''' change the others.
    ''' </summary>
    Public Shared Property DisplayMode() As Integer
        Get
            Return xApplication.CallBackObject.DisplayMode
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.DisplayMode = Value
        End Set
    End Property
    Public Shared Property DisplayType() As Integer
        Get
            Return xApplication.CallBackObject.DisplayType
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.DisplayType = Value
        End Set
    End Property
    Public Shared Property DisplayIndex() As Integer
        Get
            Return xApplication.CallBackObject.DisplayIndex
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.DisplayIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' The display integers move as a whole array in each direction.
    ''' </summary>
    Public Shared Property DisplayInteger() As Integer()
        Get
            Return xApplication.CallBackObject.GetDisplayInteger()
        End Get
        Set(ByVal Value As Integer())
            xApplication.CallBackObject.SetDisplayInteger(Value)
        End Set
    End Property
    ''' <summary>
    ''' The restraint records, count and maximum are host-backed. RestraintIndex below finds a
    ''' restraint's slot.
    ''' </summary>
    Public Shared Property Restraint(ByVal i As Integer) As TYRestraint
        Get
            Return xApplication.CallBackObject.GetRestraint(i)
        End Get
        Set(ByVal Value As TYRestraint)
            xApplication.CallBackObject.SetRestraint(i, Value)
        End Set
    End Property
    Public Shared Property NumberRestraints() As Integer
        Get
            Return xApplication.CallBackObject.NumberRestraints
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberRestraints = Value
        End Set
    End Property
    Public Shared Property MaxRestraints() As Integer
        Get
            Return xApplication.CallBackObject.MaxRestraints
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.MaxRestraints = Value
        End Set
    End Property
    ''' <summary>
    ''' The joint number and LocateOnly value go to the host unchanged, and the host returns the
    ''' index.
    ''' </summary>
    Public Shared Function RestraintIndex(ByVal jn As Integer, ByVal LocateOnly As Integer) As Integer
        Return xApplication.CallBackObject.RestraintIndex(jn, LocateOnly)
    End Function
    ''' <summary>
    ''' All three arguments are passed by reference, so the host can change the caller's restraint
    ''' array and both pattern values.
    ''' </summary>
    Public Shared Sub SetRestraintDPattern(ByRef Rt() As Boolean, ByRef pattern13 As Integer, ByRef pattern23 As Integer)
        xApplication.CallBackObject.SetRestraintDPattern(Rt, pattern13, pattern23)
    End Sub
    ''' <summary>
    ''' The dimensions record is read through GetDimensions without parentheses. Late binding
    ''' resolves that form.
    ''' </summary>
    Public Shared Property Dimensions() As S_Dimensions
        Get
            Return xApplication.CallBackObject.GetDimensions

        End Get
        Set(ByVal Value As S_Dimensions)
            xApplication.CallBackObject.SetDimensions(Value)
        End Set
    End Property
	''' <summary>
	''' Focus point records are addressed by window index i.
	''' </summary>
	Public Shared Property FocusPointPw(ByVal i As Integer) As FOCUSPOINTPWARRAY
		Get
			Return xApplication.CallBackObject.GetFocusPointPw(i)
		End Get
		Set(ByVal Value As FOCUSPOINTPWARRAY)
			xApplication.CallBackObject.SetFocusPointPw(i, Value)
		End Set
	End Property
	''' <summary>
	''' This property maps to the host member spelled NumberSecttions, and that name has to stay as
	''' written for the call to resolve.
	''' </summary>
	Public Shared Property NumberSections() As Integer
        Get
            Return xApplication.CallBackObject.NumberSecttions
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberSecttions = Value
        End Set
    End Property
    Public Shared Property MaxSections() As Integer
        Get
            Return xApplication.CallBackObject.MaxSections
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.MaxSections = Value
        End Set
    End Property
    ''' <summary>
    ''' Sections moves the whole array in each direction, while Section(i) below reads or writes one
    ''' record per call.
    ''' </summary>
    Public Shared Property Sections() As SECTIONARRAY()
        Get
            Return xApplication.CallBackObject.GetSections()
        End Get
        Set(ByVal Value As SECTIONARRAY())
            xApplication.CallBackObject.SetSections(Value)
        End Set
    End Property
    Public Shared Property Section(ByVal i As Integer) As SECTIONARRAY
        Get
            Return xApplication.CallBackObject.GetSection(i)
        End Get
        Set(ByVal Value As SECTIONARRAY)
            xApplication.CallBackObject.SetSection(i, Value)
        End Set
	End Property
	''' <summary>
	''' All four arguments are passed by reference, including the array name, so the host can update
	''' the caller's size, count and maximum variables.
	''' </summary>
	Public Shared Sub CheckMemoryPreserve(ByRef Arrayname As String, ByRef size As Integer, ByRef num As Integer, ByRef MaxNum As Integer)
		xApplication.CallBackObject.CheckMemoryPreserve(Arrayname, size, num, MaxNum)
	End Sub
	''' <summary>
	''' The optional arguments default to False and 0 when a caller leaves them out. Both go to the
	''' host unchanged.
	''' </summary>
	Public Shared Sub CheckMemoryClear(ByVal Arrayname As String, ByRef size As Integer, ByRef MaxNum As Integer, Optional ByVal v_bShareMem As Boolean = False, Optional ByVal v_pSrc As Integer = 0)
		xApplication.CallBackObject.CheckMemoryClear(Arrayname, size, MaxNum, v_bShareMem, v_pSrc)
	End Sub

	''' <summary>
	''' NumberVs maps to the host member NumberVSs, and Maxvss maps to MaxVSs.
	''' </summary>
	Public Shared Property NumberVs() As Integer
		Get
			Return xApplication.CallBackObject.NumberVSs
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.NumberVSs = Value
		End Set
	End Property
	Public Shared Property Maxvss() As Integer
		Get
			Return xApplication.CallBackObject.MaxVSs
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.MaxVSs = Value
		End Set
	End Property
	Public Shared Property VS(ByVal i As Integer) As VSARRAY
		Get
			Return xApplication.CallBackObject.GetVS(i)
		End Get
		Set(ByVal Value As VSARRAY)
			xApplication.CallBackObject.SetVS(i, Value)
		End Set
	End Property
    ''' <summary>
    ''' The frame offset records and their count are host-backed.
    ''' </summary>
    Public Shared Property FOffset(ByVal i As Integer) As TYFOffset
        Get
            Return xApplication.CallBackObject.GetFOffset(i)
        End Get
        Set(ByVal Value As TYFOffset)
            xApplication.CallBackObject.SetFOffset(i, Value)
        End Set
    End Property
    Public Shared Property NumberFOffsets() As Integer
        Get
            Return xApplication.CallBackObject.NumberFOffsets
        End Get
        Set(ByVal Value As Integer)
            xApplication.CallBackObject.NumberFOffsets = Value
        End Set
    End Property
	''' <summary>
	''' The value is passed by reference, so the host can change the caller's variable.
	''' </summary>
	Public Shared Sub SetAnimateVariable(ByVal ipw As Integer, ByRef value As Boolean)
		xApplication.CallBackObject.SetAnimateVariable(ipw, value)
	End Sub
	''' <summary>
	''' Inside this method, the parameter ws hides the shared ws property, so the host receives the
	''' state passed in and not the local snapshot.
	''' </summary>
	Public Shared Sub SetPlotVariables(ByVal ipw As Integer, ByVal ws As WINDOWSTATEARRAY)
		xApplication.CallBackObject.SetPlotVariables(ipw, ws)
	End Sub
    ''' <summary>
    ''' lRet starts False and is passed to the host to fill. If the host leaves it unset, the
    ''' function returns False.
    ''' </summary>
    Public Shared Function GetVectors(ByVal ipw As Integer) As Boolean
        Dim lRet As Boolean = False
        xApplication.CallBackObject.GetVectors(ipw, lRet)
        Return lRet
    End Function
    ''' <summary>
    ''' The per-window operations from here to UpdateAniObjects pass ipw to the host and return
    ''' nothing.
    ''' </summary>
    Public Shared Sub AssembleSpring(ByVal ipw As Integer)
        xApplication.CallBackObject.AssembleSpring(ipw)
    End Sub
    Public Shared Sub UpdatePaintOrder(ByVal ipw As Integer)
        xApplication.CallBackObject.UpdatePaintOrder(ipw)
    End Sub
    Public Shared Sub FrameDispTrans(ByVal ipw As Integer, ByVal ScaleFactor As Double)
        xApplication.CallBackObject.FrameDispTrans(ipw, ScaleFactor)
    End Sub
    Public Shared Sub UpdateAniObjects(ByVal ipw As Integer)
        xApplication.CallBackObject.UpdateAniObjects(ipw)
    End Sub
    ''' <summary>
    ''' The miscellaneous options move as one record in each direction.
    ''' </summary>
    Public Shared Property MiscOptions() As S_MiscOptions
        Get
            Return xApplication.CallBackObject.GetMiscOptions()
        End Get
        Set(ByVal Value As S_MiscOptions)
            xApplication.CallBackObject.SetMiscOptions(Value)
        End Set

    End Property
	''' <summary>
	''' The reason code goes to the host unchanged, and the host decides what to clear for it.
	''' </summary>
	Public Shared Sub CleanHouse(ByVal reason As Integer)
		xApplication.CallBackObject.CleanHouse(reason)
	End Sub
    ''' <summary>
    ''' The perspective and 2D axis drawing calls take a window index and a colour integer.
    ''' </summary>
    Public Shared Sub DrawAxisPers(ByVal ipw As Integer, ByVal color As Integer)
        xApplication.CallBackObject.DrawAxisPers(ipw, color)
    End Sub
    Public Shared Sub DrawAxis2D(ByVal ipw As Integer, ByVal color As Integer)
        xApplication.CallBackObject.DrawAxis2D(ipw, color)
    End Sub
	Public Shared Sub DrawLegend(ByVal ipw As Integer)
		xApplication.CallBackObject.DrawLegend(ipw)
	End Sub

	''' <summary>
	''' The status flags from ProgramActive to ModelOpen are host values. They are forwarded
	''' unchanged in both directions.
	''' </summary>
	Public Shared Property ProgramActive() As Boolean
		Get
            Return xApplication.CallBackObject.ProgramActive
		End Get
		Set(ByVal Value As Boolean)
            xApplication.CallBackObject.ProgramActive = Value
		End Set
	End Property
    Public Shared Property WaveDisplayOn(ByVal index As Integer) As Boolean
        Get
            Return xApplication.CallBackObject.GetWaveDisplayOn(index)
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.SetWaveDisplayOn(index, Value)
        End Set
    End Property
    Public Shared Property WaveAnimationOn(ByVal index As Integer) As Boolean
        Get
            Return xApplication.CallBackObject.GetWaveAnimationOn(index)
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.SetWaveAnimationOn(index, Value)
        End Set
    End Property
    Public Shared Property FloodActive() As Boolean
        Get
            Return xApplication.CallBackObject.FloodActive
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.FloodActive = Value
        End Set
    End Property

    Public Shared Property DBInteractive() As Boolean
        Get
            Return xApplication.CallBackObject.DBInteractive
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.DBInteractive = Value
        End Set
    End Property
    Public Shared Property AnalysisModelIsRunning() As Boolean
        Get
            Return xApplication.CallBackObject.AnalysisModelIsRunning
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.AnalysisModelIsRunning = Value
        End Set

    End Property
	Public Shared Property CreatingAnalysisModel() As Boolean
		Get
            Return xApplication.CallBackObject.CreatingAnalysisModel
		End Get
		Set(ByVal Value As Boolean)

            xApplication.CallBackObject.CreatingAnalysisModel = Value
		End Set
	End Property
	Public Shared Property MakingAVIFile() As Boolean
		Get
            Return xApplication.CallBackObject.MakingAVIFile
		End Get
		Set(ByVal Value As Boolean)
            xApplication.CallBackObject.MakingAVIFile = Value
		End Set
	End Property
	Public Shared Property DoingDesign() As Boolean
		Get
            Return xApplication.CallBackObject.DoingDesign
		End Get
		Set(ByVal Value As Boolean)
            xApplication.CallBackObject.DoingDesign = Value
		End Set
	End Property
	Public Shared Property CreatingDatabaseTables() As Boolean
		Get
            Return xApplication.CallBackObject.CreatingDatabaseTables

		End Get
		Set(ByVal Value As Boolean)
            xApplication.CallBackObject.CreatingDatabaseTables = Value
		End Set
	End Property
	Public Shared Property ModelOpen() As Boolean
		Get
            Return xApplication.CallBackObject.ModelOpen
		End Get
		Set(ByVal Value As Boolean)
            xApplication.CallBackObject.ModelOpen = Value
		End Set
	End Property
	''' <summary>
	''' The host decides whether to bring the analysis form forward and returns its Boolean answer.
	''' </summary>
	Public Shared Function BringAnalysisFormToFrontIfNeeded() As Boolean
        Return xApplication.CallBackObject.BringAnalysisFormToFrontIfNeeded()
	End Function
	Public Shared Property AnalysisFormVisible() As Boolean
		Get
            Return xApplication.CallBackObject.AnalysisFormVisible
		End Get
		Set(ByVal Value As Boolean)
            xApplication.CallBackObject.AnalysisFormVisible = Value
		End Set
	End Property
	''' <summary>
	''' Point-on-plane entries are strings addressed by two indices.
	''' </summary>
	Public Shared Property PointObjectOnPlane(ByVal i As Integer, ByVal j As Integer) As String

		Get
			Return xApplication.CallBackObject.GetPointObjectOnPlane(i, j)
		End Get
		Set(ByVal Value As String)
			xApplication.CallBackObject.SetPointObjectOnPlane(i, j, Value)
		End Set
	End Property
	''' <summary>
	''' HiliteObjectAtClick and HideObjectNodes pass a single integer to the host and return
	''' nothing.
	''' </summary>
	Public Shared Sub HiliteObjectAtClick(ByVal i As Integer)
		xApplication.CallBackObject.HiliteObjectAtClick(i)
	End Sub
	Public Shared Sub HideObjectNodes(ByVal i As Integer)
		xApplication.CallBackObject.HideObjectNodes(i)
	End Sub
    ''' <summary>
    ''' The selection and guide-line flags are host values.
    ''' </summary>
    Public Shared Property CanSelect() As Boolean
        Get
            Return xApplication.CallBackObject.CanSelect
        End Get
        Set(ByVal Value As Boolean)
            xApplication.CallBackObject.CanSelect = Value
        End Set
    End Property
	Public Shared Property LockGuideLines() As Boolean
		Get
			Return xApplication.CallBackObject.LockGuideLines
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.LockGuideLines = Value
		End Set
	End Property
	Public Shared Property FirstSelectionMade() As Boolean
		Get
			Return xApplication.CallBackObject.FirstSelectionMade
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.FirstSelectionMade = Value

		End Set
	End Property
	''' <summary>
	''' The general reference line mode, the current line and the current item with its type are
	''' separate host integers. Setting one does not reset the others.
	''' </summary>
	Public Shared Property GenRefLineMode() As Integer
		Get
			Return xApplication.CallBackObject.GenRefLineMode
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.GenRefLineMode = Value

		End Set
	End Property
	Public Shared Property CurrentGenRefLine() As Integer
		Get
			Return xApplication.CallBackObject.CurrentGenRefLine
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.CurrentGenRefLine = Value

		End Set
	End Property
	Public Shared Property CurrentGenRefLineItemType() As Integer
		Get
			Return xApplication.CallBackObject.CurrentGenRefLineItemType
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.CurrentGenRefLineItemType = Value

		End Set
	End Property
	Public Shared Property CurrentGenRefLineItem() As Integer
		Get
			Return xApplication.CallBackObject.CurrentGenRefLineItem
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.CurrentGenRefLineItem = Value

		End Set
	End Property
	''' <summary>
	''' The general reference line count and GenRefLine(i) are host-backed, and the index is not
	''' checked here.
	''' </summary>
	Public Shared Property NumberGenRefLines() As Integer
		Get
			Return xApplication.CallBackObject.NumberGenRefLines
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.NumberGenRefLines = Value
		End Set
	End Property
	Public Shared Property GenRefLine(ByVal i As Integer) As S_GenRefLine
		Get
			Return xApplication.CallBackObject.GetGenRefLine(i)
		End Get
		Set(ByVal Value As S_GenRefLine)
			xApplication.CallBackObject.SetGenRefLine(i, Value)
		End Set
	End Property
	''' <summary>
	''' The reference line count and ReferenceLine(i) follow the same pattern.
	''' </summary>
	Public Shared Property NumberRefLines() As Integer
		Get
			Return xApplication.CallBackObject.NumberRefLines
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.NumberRefLines = Value
		End Set
	End Property
	Public Shared Property ReferenceLine(ByVal i As Integer) As S_REFERENCELINE
		Get
			Return xApplication.CallBackObject.GetReferenceLine(i)
		End Get
		Set(ByVal Value As S_REFERENCELINE)
			xApplication.CallBackObject.SetReferenceLine(i, Value)
		End Set
	End Property
	''' <summary>
	''' TGLZ is a host integer, and GuideZ(i) reads or writes one S_GUIDE record per call.
	''' </summary>
	Public Shared Property TGLZ() As Integer
		Get
			Return xApplication.CallBackObject.TGLZ
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.TGLZ = Value
		End Set
	End Property
	Public Shared Property GuideZ(ByVal i As Integer) As S_GUIDE
		Get
			Return xApplication.CallBackObject.GetGuideZ(i)
		End Get
		Set(ByVal Value As S_GUIDE)
			xApplication.CallBackObject.SetGuideZ(i, Value)
		End Set
	End Property

	''' <summary>
	''' This is a guarded call into the host. It returns True without calling the host while the
	''' application is closing, returns the host's answer otherwise, and returns False if the host
	''' throws.
	''' </summary>
	Public Shared Function CallArrangeWindows(ByVal RequiredNumberWindows As Integer) As Boolean
		' During shutdown, the closing check comes first so the host is never called. Returning
		' True here lets callers carry on.
		If xApplication.ApplicationClosing Then Return True
		Try
			' This function reaches the host's ArrangeWindow, singular, with the required window
			' count.
			Return xApplication.CallBackObject.ArrangeWindow(RequiredNumberWindows)
		Catch ex As Exception
			' The exception is shown only when ProgramForRelease is False. In a release build, the
			' failure is reported only through the False return.
			If Not xApplication.ProgramForRelease Then
				xGlobal.PgmMsgBox(ex)
			End If
			Return False
		End Try
	End Function
	''' <summary>
	''' The result is True only when the host update succeeds and child form ipw exists. For
	''' example, bOK True with no child form for ipw falls past the If blocks, and the function
	''' returns its default, False.
	''' </summary>
	Public Shared Function UpdateView2(ByVal ipw As Integer, ByVal SkipSetMenuItems As Boolean) As Boolean
		If xApplication.ApplicationClosing Then Return True
		Try
			' The host update runs first. The local render below happens only after the host
			' reports success.
			Dim bOK As Boolean = xApplication.CallBackObject.UpdateView2(ipw, SkipSetMenuItems)
			If bOK Then
				' The child form is looked up by the same window index passed to the host.
				Dim Window As DorveVo.ChildForm = xMdi.GetChildForm(ipw)
				If Window IsNot Nothing Then
					' A window without a renderer still counts as success. The frame render is
					' skipped, and the function returns True.
					If Window.dx IsNot Nothing Then
						Window.dx.oneFrameRender()
					End If
					Return True
				End If
			End If
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then
				xGlobal.PgmMsgBox(ex)
			End If
			' Exceptions from the host call, the form lookup or the render all land here and yield
			' False.
			Return False
		End Try
	End Function

	''' <summary>
	''' This is the same guard pattern as CallArrangeWindows: True while closing, the host's answer
	''' normally, and False after an exception. No local render happens here, unlike UpdateView2.
	''' </summary>
	Public Shared Function UpdateView(ByVal ipw As Integer) As Boolean
		If xApplication.ApplicationClosing Then Return True
		Try
			Return xApplication.CallBackObject.UpdateView(ipw)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then
				xGlobal.PgmMsgBox(ex)
			End If
			Return False
		End Try
	End Function

	''' <summary>
	''' Inside this function, the parameter UpdateView2 hides the shared function of the same name.
	''' It is passed to the host as a flag and defaults to False.
	''' </summary>
	Public Shared Function UpdateWindow(ByVal ipw As Integer, Optional ByVal UpdateView2 As Boolean = False) As Boolean
		If xApplication.ApplicationClosing Then Return True
		Try
			Return xApplication.CallBackObject.UpdateWindow(ipw, UpdateView2)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then
				xGlobal.PgmMsgBox(ex)
			End If
			Return False
		End Try
	End Function

	''' <summary>
	''' The snap settings from here to SnapOrthoCurrentlyDrawnPoints are independent host Booleans,
	''' and setting one leaves the others unchanged.
	''' </summary>
	Public Shared Property SnapToGridIntersection() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToGridIntersection
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToGridIntersection = Value
		End Set
	End Property
	Public Shared Property SnapToLineIntersection() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToLineIntersection
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToLineIntersection = Value
		End Set
	End Property
	Public Shared Property SnapToLinePerpendicular() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToLinePerpendicular
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToLinePerpendicular = Value
		End Set
	End Property
	Public Shared Property SnapToMidPoint() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToMidPoint
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToMidPoint = Value
		End Set
	End Property
	Public Shared Property SnapToEndPoint() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToEndPoint
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToEndPoint = Value
		End Set
	End Property
	Public Shared Property SnapToColumn() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToColumn
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToColumn = Value
		End Set
	End Property
	Public Shared Property SnapToGuideLines() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToGuideLines
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToGuideLines = Value
		End Set
	End Property
	Public Shared Property SnapToInvisibleGrid() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToInvisibleGrid
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToInvisibleGrid = Value
		End Set
	End Property
	Public Shared Property SnapToLine() As Boolean
		Get
			Return xApplication.CallBackObject.SnapToLine
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapToLine = Value
		End Set
	End Property
	''' <summary>
	''' The ortho snap flags are stored apart from the snap-to flags above and are forwarded the
	''' same way.
	''' </summary>
	Public Shared Property SnapOrthoGrids() As Boolean
		Get
			Return xApplication.CallBackObject.SnapOrthoGrids
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapOrthoGrids = Value
		End Set
	End Property
	Public Shared Property SnapOrthoPreviousSnap() As Boolean
		Get
			Return xApplication.CallBackObject.SnapOrthoPreviousSnap
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapOrthoPreviousSnap = Value
		End Set
	End Property
	Public Shared Property SnapOrthoPoints() As Boolean
		Get
			Return xApplication.CallBackObject.SnapOrthoPoints
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapOrthoPoints = Value
		End Set
	End Property
	Public Shared Property SnapOrthoCurrentlyDrawnPoints() As Boolean
		Get
			Return xApplication.CallBackObject.SnapOrthoCurrentlyDrawnPoints
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.SnapOrthoCurrentlyDrawnPoints = Value
		End Set
	End Property
	''' <summary>
	''' zgmin and zgmax are separate host values. This class does not check that zgmin stays at or
	''' below zgmax.
	''' </summary>
	Public Shared Property zgmin() As Double
		Get
			Return xApplication.CallBackObject.zgmin
		End Get
		Set(ByVal Value As Double)
			xApplication.CallBackObject.zgmin = Value
		End Set
	End Property
	Public Shared Property zgmax() As Double
		Get
			Return xApplication.CallBackObject.zgmax
		End Get
		Set(ByVal Value As Double)
			xApplication.CallBackObject.zgmax = Value
		End Set
	End Property
	''' <summary>
	''' The previous-state record is read through GetPrevious without parentheses and written with
	''' SetPrevious.
	''' </summary>
	Public Shared Property Previous() As S_Previous
		Get
            Return xApplication.CallBackObject.GetPrevious
		End Get
		Set(ByVal Value As S_Previous)
            xApplication.CallBackObject.SetPrevious(Value)
		End Set
	End Property
	Public Shared Property AnalysisCase(ByVal IndexOutOfRangeException As Integer) As ANALYSISCASEARRAY
		Get
			Return Nothing
		End Get
		Set(ByVal Value As ANALYSISCASEARRAY)
		End Set
	End Property

	''' <summary>
	''' The guide-line drawing mode flag is host state.
	''' </summary>
	Public Shared Property DrawGuideLineMode() As Boolean
		Get
			Return xApplication.CallBackObject.DrawGuideLineMode
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.DrawGuideLineMode = Value
		End Set
	End Property
	''' <summary>
	''' The form position and loaded flag are host values, so they keep their state between openings
	''' of the form.
	''' </summary>
	Public Shared Property AssignPropFormLeft() As Integer
		Get
			Return xApplication.CallBackObject.AssignPropFormLeft
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.AssignPropFormLeft = Value
		End Set
	End Property
	Public Shared Property AssignPropFormTop() As Integer
		Get
			Return xApplication.CallBackObject.AssignPropFormTop
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.AssignPropFormTop = Value
		End Set
	End Property
	Public Shared Property AssignPropLoaded() As Boolean
		Get
			Return xApplication.CallBackObject.AssignPropLoaded
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.AssignPropLoaded = Value
		End Set
	End Property
	''' <summary>
	''' The Shift key state is stored on the host, so it holds whatever was last assigned, not a
	''' live keyboard reading.
	''' </summary>
	Public Shared Property ShiftKeyDown() As Boolean
		Get
			Return xApplication.CallBackObject.ShiftKeyDown
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.ShiftKeyDown = Value
		End Set
	End Property
	Public Shared Property GettingUnitsOnly() As Boolean
		Get
			Return xApplication.CallBackObject.GettingUnitsOnly
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.GettingUnitsOnly = Value

		End Set
	End Property
	''' <summary>
	''' The cancel flag is shared host state. A caller should set it before showing a form and read
	''' it after the form closes.
	''' </summary>
	Public Shared Property FormCancelled() As Boolean
		Get
			Return xApplication.CallBackObject.FormCancelled
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.FormCancelled = Value
		End Set
	End Property
	''' <summary>
	''' FORM_GRAY maps to the host member FORMGRAY and can be set.
	''' </summary>
	Public Shared Property FORM_GRAY() As Integer
		Get
			Return xApplication.CallBackObject.FORMGRAY
		End Get
		Set(ByVal Value As Integer)
			xApplication.CallBackObject.FORMGRAY = Value
		End Set
	End Property
	''' <summary>
	''' flxGridModified is a host flag for a grid's modified state.
	''' </summary>
	Public Shared Property flxGridModified() As Boolean
		Get
			Return xApplication.CallBackObject.flxGridModified
		End Get
		Set(ByVal Value As Boolean)
			xApplication.CallBackObject.flxGridModified = Value
		End Set
	End Property
    ''' <summary>
    ''' The integer is passed to the host unchanged, and its Boolean result is returned as is.
    ''' </summary>
    Public Shared Function ConstrainSet(ByVal T As Integer) As Boolean
        Return xApplication.CallBackObject.ConstrainSet(T)
    End Function
	''' <summary>
	''' The material-type queries from here on pass t to the host and return its Boolean result
	''' without change.
	''' </summary>
	Public Shared Function GetTendonPropWithSpecifiedMType(ByVal t As Integer) As Boolean
		Return xApplication.CallBackObject.GetTendonPropWithSpecifiedMType(t)
	End Function
	Public Shared Function GetCablePropWithSpecifiedMType(ByVal t As Integer) As Boolean
		Return xApplication.CallBackObject.GetCablePropWithSpecifiedMType(t)
	End Function
    Public Shared Function GetFrameSectionWithSpecifiedMType(ByVal t As Integer) As Boolean
		Return xApplication.CallBackObject.GetFrameSectionWithSpecifiedMType(t)
	End Function
	Public Shared Function GetShellSectionWithSpecifiedMType(ByVal t As Integer) As Boolean
		Return xApplication.CallBackObject.GetShellSectionWithSpecifiedMType(t)
	End Function
	''' <summary>
	''' This function takes no arguments and maps to the host member GetNLLinkProperty, not to the
	''' indexed NLLinkProp(i) property above.
	''' </summary>
	Public Shared Function GetNLLinkProp() As Boolean
        Return xApplication.CallBackObject.GetNLLinkProperty
    End Function

End Class
