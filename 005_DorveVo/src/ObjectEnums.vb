Option Strict Off
Option Explicit On

''' <summary>
''' How a model window draws: ChildForm.CurrentGraphics holds one of these (0 = GDI+, 1 = DirectX).
''' </summary>
Public Enum GraphicType
    GDI = 0
    DirectX = 1
End Enum

''' <summary>
''' Object type codes of the window object list (ObjectList().ObjectType) and of the coordinate
''' routines: 1 point, 2 line, 3 area, 4 solid, 5 link, 14 cable.
''' </summary>
Public Enum eItemType
    POINT = 1
    LINE = 2
    AREA = 3
    SOLID = 4
    LINK = 5
    CABLE = 14
End Enum

''' <summary>
''' WINDOWSTATEARRAY.Display.Orthoview: 0 = 3-D view, 1 = along X, 2 = along Y,
''' 3 = plan (the plane z = planez), 4 = developed elevation.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Enum eOrthoView
    ViewNone = 0
    eOrthoviewNo = 0
    AlongX = 1
    AlongY = 2
    Pers = 3
    Section = 4
End Enum

''' <summary>
''' WINDOWSTATEARRAY.PlotType values the Draw menu tells apart: 0 definitions, 2 results on screen.
''' </summary>
Public Enum eScreenDisplayMode
    eDefinitions = 0
    eONSCreen = 2
End Enum

''' <summary>
''' Shape drawn by the Draw* object routines: 0 undeformed, 1 deformed.
''' </summary>
Public Enum eDeformed
    Undeformed = 0
    Deformed = 1
End Enum

''' <summary>
''' S_LINEOBJECTS.LineType: 0 beam, 1 column, 2 cable, 3 tendon.
''' </summary>
Public Enum eLineType
    Beam = 0
    Column = 1
    Cable = 2
    Tendon = 3
End Enum

''' <summary>
''' Coordinate system numbers: 1 is the global system.
''' </summary>
Public Enum eCoordinateSystemType
    [Global] = 1
End Enum

''' <summary>
''' WINDOWSTATEARRAY.DisplayMode codes of the labels and symbols cDisplay.DisplayStuff draws:
''' 51-55 object numbers, 1xx point, 2xx line, 3xx area, 4xx solid, 5xx link assignments,
''' 9xx general-reference-line and staged items.
''' </summary>
Public Enum DisplayModeEnum
    jl = 11 : lc2 = 12 : Alert = 13 : pm = 30
    jn = 51 : ln = 52 : an = 53 : sn = 54 : nln = 55
    jr = 101 : ck = 102 : jspr = 103 : jm = 104 : lc1 = 105 : pz = 107 : vr = 108 : mergenum = 109
    ld = 201 : lt = 202 : lrel = 203 : lo = 204 : rz = 205 : lj = 206 : ic = 207 : fm = 208
    la = 209 : cpd = 210 : lrd = 211 : ei = 212 : cll = 213 : ms = 214 : vrc = 215 : alm = 216
    sk = 217 : fpf = 218 : vrcl = 219 : lsg = 220 : relr = 221 : Fp = 222 : lfx = 223
    as1 = 301 : fms = 302 : alo = 303 : ab = 304 : ass = 305 : asm = 306 : acs = 307 : aam = 308
    aec = 309 : adots = 310 : aojott = 311 : vrca = 312
    sp = 401 : slo = 402 : spr = 403 : som = 404 : solm = 405 : seca = 406 : vrcs = 407
    nld = 501 : nldse = 502 : nllo = 503 : nljr = 504 : nll = 505 : vrcn = 506
    jngf = 901 : sgln = 902 : sans = 903 : stn = 904
End Enum
