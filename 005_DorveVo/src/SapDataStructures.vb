''' <summary>
''' Module members can be used by name anywhere in the DorveVo namespace without the module prefix,
''' so a new constant must not clash with a name already declared here.
''' </summary>
Module SapDataStructures


#Region "INTERFACE SPECIFIC STRUCTURES AND CONSTANTS"

#Region "Moved from mfrmBRIDGEQuery"

    ''' <summary>
    ''' Codes start at 1, so an enum variable that was never assigned holds 0 and matches no member.
    ''' A Select Case over it should handle that value. Values are explicit and run without a gap up
    ''' to 25, so a new section kind takes 26 rather than reusing a number.
    ''' </summary>
    Public Enum eFramePropType
        SECTION_I = 1
        SECTION_CHANNEL = 2
        SECTION_T = 3
        SECTION_ANGLE = 4
        SECTION_DBLANGLE = 5
        SECTION_BOX = 6
        SECTION_PIPE = 7
        SECTION_RECTANGULAR = 8
        SECTION_CIRCLE = 9
        SECTION_GENERAL = 10
        SECTION_DBCHANNEL = 11
        SECTION_AUTO = 12
        SECTION_SD = 13 'General with Shear Deformations
        SECTION_VARIABLE = 14
        SECTION_JOIST = 15
        SECTION_BRIDGE = 16
        SECTION_COLD_C = 17
        SECTION_COLD_2C = 18
        SECTION_COLD_Z = 19
        SECTION_COLD_L = 20
        SECTION_COLD_2L = 21
        SECTION_COLD_HAT = 22
        SECTION_BUILTUP_I_COVERPLATE = 23
        SECTION_PCC_GIRDER_I = 24
        SECTION_PCC_GIRDER_U = 25

    End Enum

    ''' <summary>
    ''' Runs 1 to 10 with no gap. MAXNLPROPTYPES further down equals the highest member,
    ''' NLPROP_ISOLATOR3 = 10, so adding a link kind means raising that constant too, or loops
    ''' bounded by it stop short. As in the other enums here, 0 is not a member and is what an unset
    ''' variable holds.
    ''' </summary>
    Public Enum eLinkPropType
        NLPROP_LINEAR = 1
        NLPROP_DAMPER = 2
        NLPROP_GAP = 3
        NLPROP_HOOK = 4
        NLPROP_PLASTIC_WEN = 5
        NLPROP_ISOLATOR1 = 6
        NLPROP_ISOLATOR2 = 7
        NLPROP_MULTILINEAR_ELASTIC = 8
        NLPROP_MULTILINEAR_PLASTIC = 9
        NLPROP_ISOLATOR3 = 10
    End Enum

#End Region

#Region "Updated File Data for V9.0"

    Public Const SAPFileUnit As Short = 99
    Public Const CurveFileUnit As Short = 98
    Public Const NewFile = "NEW"
    Public Const oldfile = "OLD"
    Public Const Age = "OLD"
    ''' <summary>
    ''' ACCESSREADWRITE and LOCKWRITE are both 2 while ACCESSREAD is 0. These values identify a mode
    ''' only through the argument or variable they are placed in, not on their own. For the same
    ''' reason oldfile and Age, both "OLD", compare equal as strings.
    ''' </summary>
    Public Const ACCESSREADWRITE As Short = 2
    Public Const ACCESSREAD As Short = 0
    Public Const LOCKWRITE As Short = 2

    'Types of plot results from a run
    Public Enum PlotTypeENUM
        ''' <summary>
        ''' UNDEFORMED is 0, the value a PlotTypeENUM variable holds before assignment, so an
        ''' unassigned variable already reads as UNDEFORMED. Members run without a gap from 0 to
        ''' FATIGUEAPIDESIGN = 20, so the next free value is 21.
        ''' </summary>
        UNDEFORMED = 0 'undeformed geometry
        DEFORMED = 1 'deformed geometry
        DIAGRAMS = 2 'force/stress diagrams
        MODESHAPES = 3 'mode shapes
        OUTTABLES = 4 'output tables
        JOINTSUM = 5 'reaction table will be used as joint sumation or contact patch force plot
        RESPONSESPEC = 6 'response spectrum curves
        HISTORYFUNC = 7 'time history functions
        HISTORYCURVE = 8 'time history curves
        STEELERDESIGN = 9 'steel frame design
        CONKERDESIGN = 10 'concrete frame design
        OUTAVI = 11 'avi output
        INFLUENCELINE = 12 'influence lines
        ENERGY = 13 'mode energy values
        PUSHCURVE = 14 'nonlinear static pushover curves
        'added in version 8.4
        ALUMINUMDESIGN = 15 'aluminum frame design
        COLDFORMEDDESIGN = 16 'cold formed frame design
        'added in version 11.0
        PUNCHAPIDESIGN = 17 'punch design
        'added in version 13.0
        HT_TEMPERATURE = 18 'temperature results
        HT_HEATFLUX = 19 'heat flux results
        'added in version 13.5
        FATIGUEAPIDESIGN = 20 'fatigue design
    End Enum

#End Region

#Region "Moved from Interface Data Structures"

    ''' <summary>
    ''' Codes run 1 through 14 with no gap. NumberAnalysisCaseTypes below is 14, the value of
    ''' CASE_HYPERSTATIC, so a new case type must raise that count to keep it equal to the highest
    ''' code.
    ''' </summary>
    Public Enum eLoadCaseType
        CASE_LINEAR_STATIC = 1
        CASE_NONLINEAR_STATIC = 2
        CASE_MODAL = 3
        CASE_RESPONSE_SPECTRUM = 4
        CASE_LINEAR_HISTORY = 5
        CASE_NONLINEAR_HISTORY = 6
        'new v8.1
        CASE_LINEAR_DYNAMIC = 7 'linear direct integration time history
        CASE_NONLINEAR_DYNAMIC = 8 'nonlinear direct integration time history
        CASE_MOVING_LOAD = 9
        CASE_BUCKLING = 10
        CASE_STEADY_STATE = 11
        CASE_POWER_SPECTRAL_DENSITY = 12
        'new v11.0
        CASE_LINEAR_STATIC_MULTISTEP = 13
        'new v13.0
        CASE_HYPERSTATIC = 14

    End Enum

    ''' <summary>
    ''' Material codes run 1 to 7 with no zero member. eMatTypeTendon is a separate list whose
    ''' numbering starts again at 1, so its 1 and 2 must not be read as MATERIAL_STEEL or
    ''' MATERIAL_CONCRETE.
    ''' </summary>
    Public Enum eMatType
        MATERIAL_STEEL = 1
        MATERIAL_CONCRETE = 2
        MATERIAL_NODESIGN = 3
        MATERIAL_ALUMINUM = 4
        MATERIAL_COLDFORMED = 5
        MATERIAL_REBAR = 6
        MATERIAL_TENDON = 7
    End Enum

    Public Enum eMatTypeTendon
        MATERIAL_TENDON_SUBTYPE_ASTM_A416Gr250 = 1
        MATERIAL_TENDON_SUBTYPE_ASTM_A416Gr270 = 2
    End Enum

#End Region

#Region "New with V8 for Model Alive"

    'Assign Active Object types

    Public Const ASSIGN_NONE As Integer = 0
    'Assign Active Structural Joint Object types
    Public Const ASSIGN_RESTRAINTS As Integer = 101
    ''' <summary>
    ''' Structural joint assignments use the 101–110 block. The frame, area, solid and link blocks
    ''' below use 2xx, 3xx, 4xx and 5xx, so within those blocks the hundreds digit of an ASSIGN_
    ''' code names the object kind. ASSIGN_POINT_CONTS, ASSIGN_LINE_CONTS and ASSIGN_AREA_CONTS (61,
    ''' 62, 63) sit outside those blocks, so a hundreds-digit range test does not catch them.
    ''' </summary>
    Public Const ASSIGN_CONSTRAINTS As Integer = 102
    Public Const ASSIGN_SPRINGS As Integer = 103
    Public Const ASSIGN_MASSES As Integer = 104
    Public Const ASSIGN_POINTAXIS As Integer = 105
    Public Const ASSIGN_POINT_PANELZONE As Integer = 106
    Public Const ASSIGN_POINT_PROP As Integer = 107
    Public Const ASSIGN_POINT_VEHRESPCOMP As Integer = 108
    Public Const ASSIGN_POINT_MERGE_NUMBER As Integer = 109
    Public Const ASSIGN_POINT_COORDINATES As Integer = 110
    'New point constants
    Public Const ASSIGN_POINT_CONTS As Integer = 61
    'Assign Active Structural Frame Object types
    Public Const ASSIGN_LINESECTION As Integer = 201
    ''' <summary>
    ''' Frame codes between 201 and 227 skip 206, 208 and 215. The cable, tendon and bracing codes
    ''' jump to 251–253 and 261. A loop from 201 to 227 would therefore visit numbers with no name
    ''' and miss those four.
    ''' </summary>
    Public Const ASSIGN_LINEPROPMODS As Integer = 202
    Public Const ASSIGN_LINERELEASE As Integer = 203
    Public Const ASSIGN_LINEAXIS As Integer = 204
    Public Const ASSIGN_LINERIGID As Integer = 205
    Public Const ASSIGN_LINESEGMENTS As Integer = 207
    Public Const ASSIGN_LINEPDFORCE As Integer = 209
    Public Const ASSIGN_LINELANE As Integer = 210
    Public Const ASSIGN_LINECABLE As Integer = 211
    Public Const ASSIGN_LINEHINGE As Integer = 212
    Public Const ASSIGN_LINESPRINGS As Integer = 213
    Public Const ASSIGN_LINEMASSES As Integer = 214
    Public Const ASSIGN_LINEMATTEMP As Integer = 216
    Public Const ASSIGN_LINETCLIMIT As Integer = 217
    Public Const ASSIGN_LINEINSERTPOINT As Integer = 218
    Public Const ASSIGN_LINEREVERSE As Integer = 219
    Public Const ASSIGN_LINEDIVIDE As Integer = 220
    Public Const ASSIGN_LINEMATPROP As Integer = 221
    Public Const ASSIGN_LINECURVE As Integer = 222
    Public Const ASSIGN_LINEENDSKEW As Integer = 223
    Public Const ASSIGN_LINE_VEHRESPCOMP As Integer = 224
    Public Const ASSIGN_LINEHINGEPROP As Integer = 225
    Public Const ASSIGN_LINEHINGEOVERWRITE As Integer = 226
    Public Const ASSIGN_LINEFIREPROOFING As Integer = 227
    Public Const ASSIGN_LINESECTION_CABLE As Integer = 251
    Public Const ASSIGN_LINESECTION_TENDON As Integer = 252
    Public Const ASSIGN_LINEAXIS_TENDON As Integer = 253
    Public Const ASSIGN_LINEBRACING As Integer = 261
    'New line constants
    Public Const ASSIGN_LINE_CONTS As Integer = 62

    'Assign Active Structural Area Object types
    Public Const ASSIGN_AREASECTION As Integer = 301
    ''' <summary>
    ''' Area codes run without a gap from 301 to 313. The area counterpart of the _CONTS codes is
    ''' 63, outside this block.
    ''' </summary>
    Public Const ASSIGN_AREAPROPMODS As Integer = 302
    Public Const ASSIGN_AREAAXIS As Integer = 303
    Public Const ASSIGN_AREASPRINGS As Integer = 304
    Public Const ASSIGN_AREAMASSES As Integer = 305
    Public Const ASSIGN_AREAMATTEMP As Integer = 306
    Public Const ASSIGN_AREAREVERSE As Integer = 307
    Public Const ASSIGN_AREAMESH As Integer = 308
    Public Const ASSIGN_AREAMATPROP As Integer = 309
    Public Const ASSIGN_AREA_EDGECONSTRAINT As Integer = 310
    Public Const ASSIGN_AREATHICKOVERWRITE As Integer = 311
    Public Const ASSIGN_AREAJOINTOFFSETOVERWRITE As Integer = 312
    Public Const ASSIGN_AREA_VEHRESPCOMP As Integer = 313
    'New area constants
    Public Const ASSIGN_AREA_CONTS As Integer = 63

    'Assign Active Structural Solid Object types
    Public Const ASSIGN_SOLID_PROP As Integer = 401
    ''' <summary>
    ''' Solid codes run 401–409 without a gap, continuing from ASSIGN_SOLID_PROP at 401.
    ''' </summary>
    Public Const ASSIGN_SOLIDSPRINGS As Integer = 402
    Public Const ASSIGN_SOLIDMATTEMP As Integer = 403
    Public Const ASSIGN_SOLIDFACENUM As Integer = 404
    Public Const ASSIGN_SOLIDREVERSE As Integer = 405
    Public Const ASSIGN_SOLIDAXIS As Integer = 406
    Public Const ASSIGN_SOLIDMESH As Integer = 407
    Public Const ASSIGN_SOLID_EDGECONSTRAINT As Integer = 408
    Public Const ASSIGN_SOLID_VEHRESPCOMP As Integer = 409

    'Assign Active Structural Link Object types
    Public Const ASSIGN_NLLINKPROPS As Integer = 501
    ''' <summary>
    ''' Link assignment codes run 501–505. ASSIGN_NLLINKSYMBOL, however, is 965, which falls in the
    ''' 9xx range that the design codes ASSIGN_STEELER through ASSIGN_SLAB (901–907) also use. A
    ''' test on the 9xx range alone will not separate link symbols from design assignments.
    ''' </summary>
    Public Const ASSIGN_NLLINKAXIS As Integer = 502
    Public Const ASSIGN_NLLINKREVERSE As Integer = 503
    Public Const ASSIGN_NLLINKFDPROPS As Integer = 504
    Public Const ASSIGN_NLLINK_VEHRESPCOMP As Integer = 505
    Public Const ASSIGN_NLLINKSYMBOL As Integer = 965

#End Region

#Region "Rel 9.2"

#Region "New secitoncut constant"

    ''' <summary>
    ''' ASSIGN_SECTIONCUT 9001 and ASSIGN_COORDSYS 9002 are above every other ASSIGN_ code. No two
    ''' ASSIGN_ constants in the module share a value, so a new one must take an unused number to
    ''' keep them distinguishable.
    ''' </summary>
    Public Const ASSIGN_SECTIONCUT As Integer = 9001

#End Region

#Region "COORDINATE SYSTEMS"

    'new constants
    Public Const ASSIGN_COORDSYS As Integer = 9002
    ''' <summary>
    ''' SELECT_ codes form a separate family that overlaps the ASSIGN_ codes numerically. For
    ''' example, SELECT_LANE and ASSIGN_NLLINKLOADING are both 15, and SELECT_COMBOS and
    ''' ASSIGN_LINEMASSES are both 214. All are plain Integer constants, so the compiler does not
    ''' keep the families apart; a value means something only together with the parameter that
    ''' receives it. Within the module, the SELECT_ values are all distinct from one another.
    ''' </summary>
    Public Const SELECT_COORDSYSTEM As Integer = 1

#End Region

#Region "Line Possible Assignments"

    Public Const SELECT_LINESECTION As Integer = 2
    Public Const SELECT_AREASECTION As Integer = 3

#End Region


#Region "LOADS"

    'New point constants
    Public Const ASSIGN_POINTLOADING As Integer = 11
    'New line constants
    Public Const ASSIGN_LINELOADING As Integer = 12

    'New area constants
    Public Const ASSIGN_AREALOADING As Integer = 13

    'new solid constants
    Public Const ASSIGN_SOLIDLOADING As Integer = 14

    ''' <summary>
    ''' Loading assignments take the low codes 11–15 in the order point, line, area, solid, link.
    ''' Heat-transfer loading takes 17–20 below in the same order. Both ranges stay clear of the
    ''' 1xx–5xx property blocks.
    ''' </summary>
    Public Const ASSIGN_NLLINKLOADING As Integer = 15


    'Point object load types
    Public Const JOINTLOAD_FORCE As Integer = 1
    ''' <summary>
    ''' Load-type codes restart at 1 for each object kind, so one number names different loads.
    ''' Temperature is 6 for frames and areas but 4 for solids. Surface pressure is 4 for areas but
    ''' 2 for solids. A load type reads correctly only alongside the object kind it was stored with.
    ''' </summary>
    Public Const JOINTLOAD_GROUNDDISPL As Integer = 2

    'frame object load types
    Public Const LINELOAD_GRAVITY As Integer = 1
    ''' <summary>
    ''' Frame load codes run 1–11 and skip 7. Strain is 8 here, while the area list gives strain 10.
    ''' </summary>
    Public Const LINELOAD_POINT As Integer = 2
    Public Const LINELOAD_DISTRIBUTED As Integer = 3
    Public Const LINELOAD_TENDON_ASSIGN_DATA As Integer = 4
    Public Const LINELOAD_TENDON_CALCULATED_DATA As Integer = 5
    Public Const LINELOAD_TEMPERATURE As Integer = 6
    Public Const LINELOAD_STRAIN As Integer = 8
    Public Const LINELOAD_UNIFORM_FROM_AREA_TO_FRAME As Integer = 9
    Public Const LINELOAD_DEFORMATION As Integer = 10
    Public Const LINELOAD_TARGETFORCE As Integer = 11

    'area object load types
    Public Const AREALOAD_GRAVITY As Integer = 1
    ''' <summary>
    ''' Area load codes run 1–10 and, like the frame list, skip 7. That is why temperature lands on
    ''' 6 in both lists while the later codes diverge.
    ''' </summary>
    Public Const AREALOAD_UNIFORM As Integer = 2
    Public Const AREALOAD_UNIFORM_TO_FRAME As Integer = 3
    Public Const AREALOAD_SURFACE_PRESSURE As Integer = 4
    Public Const AREALOAD_PORE_PRESSURE As Integer = 5
    Public Const AREALOAD_TEMPERATURE As Integer = 6
    Public Const AREALOAD_ROTATE As Integer = 8
    Public Const AREALOAD_WIND As Integer = 9
    Public Const AREALOAD_STRAIN As Integer = 10

    'solid object load types
    Public Const SOLIDLOAD_GRAVITY As Integer = 1
    ''' <summary>
    ''' Solid load codes stop at 6 and skip 5. Here strain is 6, which is the temperature code for
    ''' frames and areas.
    ''' </summary>
    Public Const SOLIDLOAD_SURFACE_PRESSURE As Integer = 2
    Public Const SOLIDLOAD_PORE_PRESSURE As Integer = 3
    Public Const SOLIDLOAD_TEMPERATURE As Integer = 4
    Public Const SOLIDLOAD_STRAIN As Integer = 6


    'link object load types
    Public Const NLLINKLOAD_GRAVITY As Integer = 1
    ''' <summary>
    ''' NLLINKLOAD_DEFORMATION (2) and NLLINKLOAD_TARGETFORCE (3) match LINELOAD_DEFORMATION (10)
    ''' and LINELOAD_TARGETFORCE (11) by name only, not by number.
    ''' </summary>
    Public Const NLLINKLOAD_DEFORMATION As Integer = 2
    Public Const NLLINKLOAD_TARGETFORCE As Integer = 3

#End Region


#Region "Assign constants for Heat Transfer Analysis"

    'point
    Public Const ASSIGN_POINT_HEATCAP As Integer = 600
    ''' <summary>
    ''' Heat-transfer codes use the 600s. The tens digit gives the object kind: 60x point, 61x line,
    ''' 62x area, 63x solid. For lines, areas and solids the last digit gives the property: 0 heat
    ''' capacity, 1 conductivity, 2 convection, 3 radiation; for example, area convection is 620 + 2
    ''' = 622. Points have no conductivity code, so point convection is 601 and point radiation is
    ''' 602.
    ''' </summary>
    Public Const ASSIGN_POINT_CONVECTION As Integer = 601
    Public Const ASSIGN_POINT_RADIATION As Integer = 602
    'line
    Public Const ASSIGN_LINE_HEATCAP As Integer = 610
    Public Const ASSIGN_LINE_CONDUCTIVITY As Integer = 611
    Public Const ASSIGN_LINE_CONVECTION As Integer = 612
    Public Const ASSIGN_LINE_RADIATION As Integer = 613
    'area
    Public Const ASSIGN_AREA_HEATCAP As Integer = 620
    Public Const ASSIGN_AREA_CONDUCTIVITY As Integer = 621
    Public Const ASSIGN_AREA_CONVECTION As Integer = 622
    Public Const ASSIGN_AREA_RADIATION As Integer = 623
    'solid
    Public Const ASSIGN_SOLID_HEATCAP As Integer = 630
    Public Const ASSIGN_SOLID_CONDUCTIVITY As Integer = 631
    Public Const ASSIGN_SOLID_CONVECTION As Integer = 632
    Public Const ASSIGN_SOLID_RADIATION As Integer = 633

    'new point
    Public Const ASSIGN_POINTHTLOADING As Integer = 17
    'new LINE
    Public Const ASSIGN_LINEHTLOADING As Integer = 18
    'new area
    Public Const ASSIGN_AREAHTLOADING As Integer = 19
    'new solid
    Public Const ASSIGN_SOLIDHTLOADING As Integer = 20

#End Region

    'Other assignments
    'New constants for special assignments
    Public Const ASSIGN_PATTERNS As Integer = 30
    Public Const ASSIGN_GROUP As Integer = 31


    'new constants
    Public Const ASSIGN_COPY As Integer = 40
    ''' <summary>
    ''' ASSIGN_COPY 40 and ASSIGN_PASTE 41 have the same values as SELECT_CIS_LOADS and
    ''' SELECT_CIS_COMBS. These numbers identify the action only in a context that expects ASSIGN_
    ''' codes.
    ''' </summary>
    Public Const ASSIGN_PASTE As Integer = 41

    'New constants for special assignements for N3310 for custom interface
    Public Const ASSIGN_POINT_ID As Integer = 51
    ''' <summary>
    ''' ID codes 51–55 use the same object order as the loading codes 11–15: point, line, area,
    ''' solid, link. A solid, for example, is 14 for loading and 54 for ID.
    ''' </summary>
    Public Const ASSIGN_LINE_ID As Integer = 52
    Public Const ASSIGN_AREA_ID As Integer = 53
    Public Const ASSIGN_SOLID_ID As Integer = 54
    Public Const ASSIGN_NLLINK_ID As Integer = 55

#Region "PCC Project - Precast strand section properties"

    ''' <summary>
    ''' SELECT_CABLEPROP 44 and SELECT_TENDONPROP 45 fill the numbers between SELECT_SOLIDPROP 43
    ''' and SELECT_NAMEDVIEW_PONAMEDSET 46.
    ''' </summary>
    Public Const SELECT_CABLEPROP As Integer = 44
    Public Const SELECT_TENDONPROP As Integer = 45

#End Region

#Region "Steel Aluminum, Conc, Cold and Composite Project Constants"
#Region "Structural Design Constants"
#Region "Steel and Concrete Design Constants"
    ''' <summary>
    ''' Design assignment codes run 901–907 without a gap: steel, concrete, aluminum, cold formed,
    ''' composite, wall and slab.
    ''' </summary>
    Public Const ASSIGN_STEELER As Integer = 901
    Public Const ASSIGN_CONKER As Integer = 902
#End Region
#Region "Aluminum Design Constants"
    Public Const ASSIGN_ALUMINUM As Integer = 903
#End Region
#Region "Cold Formed Design Constants"
    Public Const ASSIGN_COLDFORMED As Integer = 904
#End Region
#Region "Composite Design Constants"
    Public Const ASSIGN_COMPOSITE As Integer = 905
#End Region

#Region "SHELL Design Constants"
    Public Const ASSIGN_WALL As Integer = 906
    Public Const ASSIGN_SLAB As Integer = 907
#End Region
#End Region
#End Region


#End Region

#End Region

#Region "GENERAL STRUCTURES AND CONSTANTS"

    'Masks for Edit.Undo and Edit.Redo when assigning.
    Public Const DRAWING_Constant As Integer = 0
    Public Const ASSIGNING As Integer = 1
    Public Const DISPLAYING As Integer = 2

    'Constants to assign the new Materials
    Public Const SELECT_MATERIALS As Integer = 47

    'Constants for the Link Properties
    Public Const SELECT_NLLINKPROP As Integer = 4
    ''' <summary>
    ''' SELECT_NLLINKPROP is 4, filling the slot after SELECT_AREASECTION 3. The force-deformation
    ''' selection SELECT_NLLINKFDPROP is a separate code, 48.
    ''' </summary>
    Public Const SELECT_NLLINKFDPROP As Integer = 48

    'Constants for the Solid Properties
    Public Const SELECT_SOLIDPROP As Integer = 43

    'Constants to select Joint Patterns and Groups
    Public Const SELECT_CONSTRAINTS As Integer = 5
    ''' <summary>
    ''' SELECT_GROUP (6), SELECT_GROUPS (9), SELECT_GROUPNAMES (10), SELECT_GROUPSFORCOLORS (37) and
    ''' SELECT_GROUPS_FOR_REPLICATE_OR_PASTE (50) are all different codes. Choose by exact name, not
    ''' by similarity.
    ''' </summary>
    Public Const SELECT_GROUP As Integer = 6
    Public Const SELECT_OUTTABLES As Integer = 7
    Public Const SELECT_PATTERN As Integer = 8
    Public Const SELECT_GROUPS As Integer = 9
    Public Const SELECT_GROUPNAMES As Integer = 10
    Public Const SELECT_WITHTOOL As Integer = 11
    Public Const SELECT_CONDITION As Integer = 12
    'Constants for the Name Design Section Selection dialog box
    Public Const SELECT_DESIGNSECTION As Integer = 14
    Public Const SELECT_LANE As Integer = 15
    Public Const SELECT_OUTPUT As Integer = 16
    'Constants for SECTIONCUT objects
    Public Const SELECT_SECTIONCUTS As Integer = 17

    'Constants for choosing Load Patterns from database groups
    Public Const SELECT_INDBNAMEDFORMAT As Integer = 19
    Public Const SELECT_SDN_LOADS As Integer = 20
    Public Const SELECT_SDN_COMBS As Integer = 21
    Public Const SELECT_LOADPATTERN As Integer = 22
    'Constants to select named views
    Public Const SELECT_NAMEDVIEW_RESPONSE_SPECTRUM As Integer = 31
    Public Const SELECT_NAMEDVIEW_TIMEHIST_TRACE As Integer = 32
    Public Const SELECT_NAMEDVIEW_NLSTATIC_TRACE As Integer = 33
    Public Const SELECT_NAMEDVIEW_VIRTUAL_WORK As Integer = 34
    Public Const SELECT_NAMEDVIEW_DATABASE_TABLE As Integer = 35

    Public Const SELECT_GROUPSFORCOLORS As Integer = 37
    Public Const SELECT_VIEW As Integer = 38

    Public Const SELECT_NAMEDREPORT As Integer = 39
    Public Const SELECT_CIS_LOADS As Integer = 40
    Public Const SELECT_CIS_COMBS As Integer = 41
    Public Const SELECT_START_SECTION As Integer = 42
    Public Const SELECT_NAMEDVIEW_PONAMEDSET As Integer = 46
    Public Const SELECT_GROUPS_FOR_REPLICATE_OR_PASTE As Integer = 50

#Region "Vehicle Response Constants"
    Public Const SELECT_FRAME_RD As Integer = 177
    Public Const SELECT_SHOW_VEHICLES_WITH_UNIFORM_LOAD As Integer = 178
#End Region

#Region "Combo Constants Mask"
    Public Const SELECT_COMBOS As Integer = 214
#End Region

#Region "Select Model Alive Display"
    Public Const SELECT_NAMEDDISPLAY As Integer = 222

#End Region

#Region "Output Step Constants"
    ''' <summary>
    ''' Step codes are all negative and grouped by magnitude. Frequency and spectral values take -40
    ''' to -50. Frame force envelope pairs take -21 to -32, each max one above its min, e.g.
    ''' STEP_P_MAX -21 and STEP_P_MIN -22. Joints take -101 to -112, frames -201 to -212, shells
    ''' -301 to -332, solids -401 to -412 and links -501 to -536.
    ''' </summary>
    Public Const STEP_REAL_AT_FREQ As Short = -50
    Public Const STEP_IMAG_AT_FREQ As Short = -49
    Public Const STEP_REAL_MIN As Short = -48
    Public Const STEP_REAL_MAX As Short = -47
    Public Const STEP_IMAG_MIN As Short = -46
    Public Const STEP_IMAG_MAX As Short = -45
    Public Const STEP_MAG_AT_FREQ As Short = -44
    Public Const STEP_MAG_MIN As Short = -43
    Public Const STEP_MAG_MAX As Short = -42
    Public Const STEP_RMS As Short = -41
    Public Const STEP_PSD_AT_FREQ As Short = -40
    Public Const STEP_M3_MIN As Short = -32
    Public Const STEP_M3_MAX As Short = -31
    Public Const STEP_M2_MIN As Short = -30
    Public Const STEP_M2_MAX As Short = -29
    Public Const STEP_T_MIN As Short = -28
    Public Const STEP_T_MAX As Short = -27
    Public Const STEP_V3_MIN As Short = -26
    Public Const STEP_V3_MAX As Short = -25
    Public Const STEP_V2_MIN As Short = -24
    Public Const STEP_V2_MAX As Short = -23
    Public Const STEP_P_MIN As Short = -22
    Public Const STEP_P_MAX As Short = -21
    ''' <summary>
    ''' In each object block the min codes repeat the max list in the same component order, offset
    ''' by that list's length. The offset is 6 for joints, frames and solids, 16 for shells and 18
    ''' for links. Examples: STEP_JOINT_MIN_U3 = -103 - 6 = -109; STEP_SHELL_MIN_V13 = -307 - 16 =
    ''' -323; STEP_LINK_MIN_TJ = -516 - 18 = -534.
    ''' </summary>
    Public Const STEP_JOINT_MAX_U1 As Short = -101
    Public Const STEP_JOINT_MAX_U2 As Short = -102
    Public Const STEP_JOINT_MAX_U3 As Short = -103
    Public Const STEP_JOINT_MAX_R1 As Short = -104
    Public Const STEP_JOINT_MAX_R2 As Short = -105
    Public Const STEP_JOINT_MAX_R3 As Short = -106
    Public Const STEP_JOINT_MIN_U1 As Short = -107
    Public Const STEP_JOINT_MIN_U2 As Short = -108
    Public Const STEP_JOINT_MIN_U3 As Short = -109
    Public Const STEP_JOINT_MIN_R1 As Short = -110
    Public Const STEP_JOINT_MIN_R2 As Short = -111
    Public Const STEP_JOINT_MIN_R3 As Short = -112
    Public Const STEP_FRAME_MAX_P As Short = -201
    Public Const STEP_FRAME_MAX_V2 As Short = -202
    Public Const STEP_FRAME_MAX_V3 As Short = -203
    Public Const STEP_FRAME_MAX_T As Short = -204
    Public Const STEP_FRAME_MAX_M2 As Short = -205
    Public Const STEP_FRAME_MAX_M3 As Short = -206
    Public Const STEP_FRAME_MIN_P As Short = -207
    Public Const STEP_FRAME_MIN_V2 As Short = -208
    Public Const STEP_FRAME_MIN_V3 As Short = -209
    Public Const STEP_FRAME_MIN_T As Short = -210
    Public Const STEP_FRAME_MIN_M2 As Short = -211
    Public Const STEP_FRAME_MIN_M3 As Short = -212
    Public Const STEP_SHELL_MAX_F11 As Short = -301
    Public Const STEP_SHELL_MAX_F22 As Short = -302
    Public Const STEP_SHELL_MAX_F12 As Short = -303
    Public Const STEP_SHELL_MAX_M11 As Short = -304
    Public Const STEP_SHELL_MAX_M22 As Short = -305
    Public Const STEP_SHELL_MAX_M12 As Short = -306
    Public Const STEP_SHELL_MAX_V13 As Short = -307
    Public Const STEP_SHELL_MAX_V23 As Short = -308
    Public Const STEP_SHELL_MAX_S11TOP As Short = -309
    Public Const STEP_SHELL_MAX_S22TOP As Short = -310
    Public Const STEP_SHELL_MAX_S12TOP As Short = -311
    Public Const STEP_SHELL_MAX_S11BOT As Short = -312
    Public Const STEP_SHELL_MAX_S22BOT As Short = -313
    Public Const STEP_SHELL_MAX_S12BOT As Short = -314
    Public Const STEP_SHELL_MAX_S13AVG As Short = -315
    Public Const STEP_SHELL_MAX_S23AVG As Short = -316
    Public Const STEP_SHELL_MIN_F11 As Short = -317
    Public Const STEP_SHELL_MIN_F22 As Short = -318
    Public Const STEP_SHELL_MIN_F12 As Short = -319
    Public Const STEP_SHELL_MIN_M11 As Short = -320
    Public Const STEP_SHELL_MIN_M22 As Short = -321
    Public Const STEP_SHELL_MIN_M12 As Short = -322
    Public Const STEP_SHELL_MIN_V13 As Short = -323
    Public Const STEP_SHELL_MIN_V23 As Short = -324
    Public Const STEP_SHELL_MIN_S11TOP As Short = -325
    Public Const STEP_SHELL_MIN_S22TOP As Short = -326
    Public Const STEP_SHELL_MIN_S12TOP As Short = -327
    Public Const STEP_SHELL_MIN_S11BOT As Short = -328
    Public Const STEP_SHELL_MIN_S22BOT As Short = -329
    Public Const STEP_SHELL_MIN_S12BOT As Short = -330
    Public Const STEP_SHELL_MIN_S13AVG As Short = -331
    Public Const STEP_SHELL_MIN_S23AVG As Short = -332
    Public Const STEP_SOLID_MAX_S11 As Short = -401
    Public Const STEP_SOLID_MAX_S22 As Short = -402
    Public Const STEP_SOLID_MAX_S33 As Short = -403
    Public Const STEP_SOLID_MAX_S12 As Short = -404
    Public Const STEP_SOLID_MAX_S13 As Short = -405
    Public Const STEP_SOLID_MAX_S23 As Short = -406
    Public Const STEP_SOLID_MIN_S11 As Short = -407
    Public Const STEP_SOLID_MIN_S22 As Short = -408
    Public Const STEP_SOLID_MIN_S33 As Short = -409
    Public Const STEP_SOLID_MIN_S12 As Short = -410
    Public Const STEP_SOLID_MIN_S13 As Short = -411
    Public Const STEP_SOLID_MIN_S23 As Short = -412
    Public Const STEP_LINK_MAX_U1 As Short = -501
    Public Const STEP_LINK_MAX_U2 As Short = -502
    Public Const STEP_LINK_MAX_U3 As Short = -503
    Public Const STEP_LINK_MAX_R1 As Short = -504
    Public Const STEP_LINK_MAX_R2 As Short = -505
    Public Const STEP_LINK_MAX_R3 As Short = -506
    Public Const STEP_LINK_MAX_PI As Short = -507
    Public Const STEP_LINK_MAX_V2I As Short = -508
    Public Const STEP_LINK_MAX_V3I As Short = -509
    Public Const STEP_LINK_MAX_TI As Short = -510
    Public Const STEP_LINK_MAX_M2I As Short = -511
    Public Const STEP_LINK_MAX_M3I As Short = -512
    Public Const STEP_LINK_MAX_PJ As Short = -513
    Public Const STEP_LINK_MAX_V2J As Short = -514
    Public Const STEP_LINK_MAX_V3J As Short = -515
    Public Const STEP_LINK_MAX_TJ As Short = -516
    Public Const STEP_LINK_MAX_M2J As Short = -517
    Public Const STEP_LINK_MAX_M3J As Short = -518
    Public Const STEP_LINK_MIN_U1 As Short = -519
    Public Const STEP_LINK_MIN_U2 As Short = -520
    Public Const STEP_LINK_MIN_U3 As Short = -521
    Public Const STEP_LINK_MIN_R1 As Short = -522
    Public Const STEP_LINK_MIN_R2 As Short = -523
    Public Const STEP_LINK_MIN_R3 As Short = -524
    Public Const STEP_LINK_MIN_PI As Short = -525
    Public Const STEP_LINK_MIN_V2I As Short = -526
    Public Const STEP_LINK_MIN_V3I As Short = -527
    Public Const STEP_LINK_MIN_TI As Short = -528
    Public Const STEP_LINK_MIN_M2I As Short = -529
    Public Const STEP_LINK_MIN_M3I As Short = -530
    Public Const STEP_LINK_MIN_PJ As Short = -531
    Public Const STEP_LINK_MIN_V2J As Short = -532
    Public Const STEP_LINK_MIN_V3J As Short = -533
    Public Const STEP_LINK_MIN_TJ As Short = -534
    Public Const STEP_LINK_MIN_M2J As Short = -535
    Public Const STEP_LINK_MIN_M3J As Short = -536
    ''' <summary>
    ''' STEP_MAX -2 and STEP_MIN -3 sit outside the per-object blocks. STEP_LAST_STEP, at -601, is
    ''' below every other step code. All these values fit well within Short's range of -32768 to
    ''' 32767.
    ''' </summary>
    Public Const STEP_MIN As Short = -3
    Public Const STEP_MAX As Short = -2
    Public Const STEP_LAST_STEP As Short = -601
#End Region

#Region "Drawing Object Constants"
    ''' <summary>
    ''' UNDEFORM_OBJ, DEFORMED_OBJ and SHADOW_OBJ (0–2) are a family separate from the object kind
    ''' codes that follow, where 1 and 2 mean point and line.
    ''' </summary>
    Public Const UNDEFORM_OBJ As Integer = 0
    Public Const DEFORMED_OBJ As Integer = 1
    Public Const SHADOW_OBJ As Integer = 2

    Public Const POINT_OBJECT As Integer = 1
    Public Const LINE_OBJECT As Integer = 2
    Public Const AREA_OBJECT As Integer = 3
    ''' <summary>
    ''' Each element code is its object code plus 100: AREA_ELEMENT 103 = AREA_OBJECT 3 + 100,
    ''' SOLID_ELEMENT 106 = 6 + 100 and NLLINK_ELEMENT 107 = 7 + 100. Only these three kinds have an
    ''' element code here. Between TENDON_OBJECT 12 and PRESTRESS_GENERAL_OBJECT 14 the number 13 is
    ''' not assigned.
    ''' </summary>
    Public Const AREA_ELEMENT As Integer = 103
    Public Const PLANE_OBJECT As Integer = 4
    Public Const ASOLID_OBJECT As Integer = 5
    Public Const SOLID_OBJECT As Integer = 6
    Public Const SOLID_ELEMENT As Integer = 106
    Public Const NLLINK_OBJECT As Integer = 7
    Public Const NLLINK_ELEMENT As Integer = 107
    Public Const TEXT_OBJECT As Integer = 8
    Public Const PANEL_ZONE As Integer = 9
    Public Const GRID_OBJECT As Integer = 10
    Public Const PICTUREBOX_OBJECT As Integer = 11
    Public Const TENDON_OBJECT As Integer = 12
    Public Const PRESTRESS_GENERAL_OBJECT As Integer = 14
    Public Const LANE_LOAD_POINT As Integer = 15
    Public Const CABLE_OBJECT As Integer = 16
    Public Const GENREFLINE_OBJECT As Integer = 17
    Public Const HINGE_OBJECT As Integer = 18
    Public Const AREA_OBJECT_EDGE As Integer = 19
    Public Const AREA_DIAGRAM_EDGE As Integer = 20
    Public Const DIAPHRAGM_OBJECT As Integer = 21
    Public Const WALL_OBJECT As Integer = 22
#End Region

#Region "Result Type Constants"
    ''' <summary>
    ''' Result type codes run 1–16. Each max/min pair has the max first and the min one higher:
    ''' MOVING 5/6, COMBO 9/10, HIST 11/12 and ENV 14/15.
    ''' </summary>
    Public Const LOAD_CASE As Integer = 1
    Public Const MODE_SHAPE As Integer = 2
    Public Const COMBINATION As Integer = 3
    Public Const RESP_SPEC As Integer = 4
    Public Const MOVING_MAX As Integer = 5
    Public Const MOVING_MIN As Integer = 6
    Public Const MOVING_LOAD As Integer = 7
    Public Const TIME_HIST As Integer = 8
    Public Const COMBO_MAX As Integer = 9
    Public Const COMBO_MIN As Integer = 10
    Public Const HIST_MAX As Integer = 11
    Public Const HIST_MIN As Integer = 12
    Public Const ENVELOP As Integer = 13
    Public Const ENV_MAX As Integer = 14
    Public Const ENV_MIN As Integer = 15
    Public Const NLSTATIC As Integer = 16

    ''' <summary>
    ''' Result object codes do not line up with the drawing object codes above. LINE_RESULTS is 1
    ''' but LINE_OBJECT is 2; AREA_RESULTS is 2 but AREA_OBJECT is 3; POINT_RESULTS is 3 but
    ''' POINT_OBJECT is 1. Only PLANE, ASOLID, SOLID and NLLINK share the numbers 4–7 across both
    ''' lists, so converting line, area or point codes needs an explicit mapping.
    ''' </summary>
    Public Const LINE_RESULTS As Integer = 1
    Public Const AREA_RESULTS As Integer = 2
    Public Const POINT_RESULTS As Integer = 3
    Public Const PLANE_RESULTS As Integer = 4
    Public Const ASOLID_RESULTS As Integer = 5
    Public Const SOLID_RESULTS As Integer = 6
    Public Const NLLINK_RESULTS As Integer = 7
    Public Const POINT_RESULTS_NOARROW As Integer = 8
    Public Const AREA_RESULTS_ARROW As Integer = 9
    Public Const AREA_RESULTS_PRINCIPAL As Integer = 9

    ''' <summary>
    ''' Both are Const True, so any If that tests them is settled at compile time. Turning either
    ''' off means editing the value and rebuilding, not setting it at run time.
    ''' </summary>
    Public Const AllowElementDrawing As Boolean = True
    Public Const AllowPoly As Boolean = True
#End Region

#Region "Colors"
    ''' <summary>
    ''' Colors are declared as a mix of Long and Integer, though every value, the largest being BLUE
    ''' at 16711680, fits in Integer. With Option Strict On, assigning a Long one to an Integer
    ''' target needs an explicit conversion.
    ''' </summary>
    Public Const ORANGE As Long = 33023
    Public Const YELLOW As Long = 65535
    Public Const BLUE As Integer = 16711680
    Public Const DARK_RED As Long = 128
    Public Const DARK_YELLOW As Long = 32896
    Public Const DARK_GREEN As Long = 32768
    Public Const DARK_CYAN As Integer = 8421376
    Public Const DARK_BLUE As Integer = 8388608
    Public Const DARK_MAGENTA As Integer = 8388736
    Public Const LIGHT_LIGHT_GRAY As Integer = 14737632
    Public Const LIGHT_GRAY As Integer = 12632256
    Public Const DARK_GRAY As Integer = 8421504
    Public Const DARK_DARK_GRAY As Integer = 4210752
    ''' <summary>
    ''' GRAY13 up to GRAY1 rises by 1052688 at each step, e.g. GRAY2 = 15790320 - 1052688 =
    ''' 14737632. Several steps equal the named grays: GRAY2 = LIGHT_LIGHT_GRAY, GRAY4 = LIGHT_GRAY,
    ''' GRAY8 = DARK_GRAY and GRAY12 = DARK_DARK_GRAY.
    ''' </summary>
    Public Const GRAY13 As Integer = 3158064
    Public Const GRAY12 As Integer = 4210752
    Public Const GRAY11 As Integer = 5263440
    Public Const GRAY10 As Integer = 6316128
    Public Const GRAY9 As Integer = 7368816
    Public Const GRAY8 As Integer = 8421504
    Public Const GRAY7 As Integer = 9474192
    Public Const GRAY6 As Integer = 10526880
    Public Const GRAY5 As Integer = 11579568
    Public Const GRAY4 As Integer = 12632256
    Public Const GRAY3 As Integer = 13684944
    Public Const GRAY2 As Integer = 14737632
    Public Const GRAY1 As Integer = 15790320
#End Region

#Region "Line Design Types"
    Public Const LINE_COLUMN As Integer = 1
    Public Const LINE_BEAM As Integer = 2
    Public Const LINE_BRACE As Integer = 3
    Public Const LINE_NULL As Integer = 4
    Public Const LINE_OTHER As Integer = 5
#End Region

#End Region

#Region "Arc Side Constants"
    ''' <summary>
    ''' The &amp; suffix makes each literal a Long, matching the declared type, so no conversion
    ''' happens at the declaration.
    ''' </summary>
    Public Const ARCSIDE_LEFT As Long = 1&
    Public Const ARCSIDE_RIGHT As Long = 2&
#End Region

#Region "BRIDGE DESIGN"

    Public Const MDIFORMLOADING As Integer = 3

    ''' <summary>
    ''' Unlike the constants around it, this is a writable field. As a Module member, it is a single
    ''' Boolean shared by the whole program. It starts as False until some code sets it, and every
    ''' reader sees the last value written.
    ''' </summary>
    Public OpenStructureLoadReadyForDisplay As Boolean

#End Region

#Region "Line Object Types"
    'these values must coincide with the EditLine constants in the interface
    Public Const LINETYPE_STRAIGHT As Long = 0
    ''' <summary>
    ''' With LINETYPE_STRAIGHT at 0, a Long line-type variable left at its default reads as
    ''' straight.
    ''' </summary>
    Public Const LINETYPE_CURVED As Long = 1
    Public Const LINETYPE_CABLE As Long = 2
    Public Const LINETYPE_TENDON As Long = 3
#End Region


#Region "Tendon Layout Types"

    ''' <summary>
    ''' Layout codes run 1–9, and NumberTendonLayoutTypes equals the highest, 9. The first seven
    ''' match BRIDGE_TENDON_LAYOUT_ and VARIATION_ code for code. Circular shapes differ: here
    ''' circular-previous-two-points is 8 and previous-and-next is 9, whereas VARIATION_ uses 10 and
    ''' 11 for them and gives 8 and 9 to circular initial and final slope. A value copied between
    ''' these lists keeps its meaning only for codes 1–7.
    ''' </summary>
    Public Const TENDON_LAYOUT_START_OF_TENDON As Long = 1
    Public Const TENDON_LAYOUT_TO_END_OF_TENDON As Long = 2
    Public Const TENDON_LAYOUT_LINEAR As Long = 3
    Public Const TENDON_LAYOUT_PARABOLIC_INITIAL_SLOPE As Long = 4
    Public Const TENDON_LAYOUT_PARABOLIC_FINAL_SLOPE As Long = 5
    Public Const TENDON_LAYOUT_PARABOLIC_PREVIOUS_TWO_POINTS As Long = 6
    Public Const TENDON_LAYOUT_PARABOLIC_PREVIOUS_AND_NEXT_POINTS As Long = 7
    Public Const TENDON_LAYOUT_CIRCULAR_PREVIOUS_TWO_POINTS As Long = 8
    Public Const TENDON_LAYOUT_CIRCULAR_PREVIOUS_AND_NEXT_POINTS As Long = 9

    Public Const NumberTendonLayoutTypes As Long = 9

#End Region

#Region "Area Division Types"
    ''' <summary>
    ''' Division codes run 0–6, with NONE at 0, the default of a Long, so an unset division type
    ''' reads as no division.
    ''' </summary>
    Public Const AREA_DIVIDE_TYPE_NONE As Long = 0
    Public Const AREA_DIVIDE_TYPE_NUM_OBJECTS As Long = 1
    Public Const AREA_DIVIDE_TYPE_MAX_SIZE As Long = 2
    Public Const AREA_DIVIDE_TYPE_POINTS_ON_EDGES As Long = 3
    Public Const AREA_DIVIDE_TYPE_COOKIE_CUT_FROM_LINES As Long = 4
    Public Const AREA_DIVIDE_TYPE_COOKIE_CUT_FROM_POINTS As Long = 5
    Public Const AREA_DIVIDE_TYPE_GENERAL As Long = 6
#End Region

#Region "BRIDGE DESIGN MODULE"

#Region "Bridge Modeling Constants"

#Region "Bridge Object Kinks"

    ''' <summary>
    ''' BRIDGE_KINKS_NONE is 0, so a kink setting left at its Integer default reads as none.
    ''' </summary>
    Public Const BRIDGE_KINKS_NONE As Integer = 0
    Public Const BRIDGE_KINKS_RIGHT As Integer = 1
    Public Const BRIDGE_KINKS_LEFT As Integer = 2

#End Region

#Region "Horizontal Segment Type"
    ''' <summary>
    ''' Horizontal segment codes run 1–6, and NumberHorizSegTypes equals the highest, so a loop 1 To
    ''' NumberHorizSegTypes visits each. The vertical list below matches the first four positions,
    ''' with grade in place of bearing; codes 5 and 6 differ between the two lists.
    ''' </summary>
    Public Const BRIDGE_HORIZ_SEGTYPE_INITIAL_STATION_AND_BEARING As Integer = 1  'first point only
    Public Const BRIDGE_HORIZ_SEGTYPE_STRAIGHT_AT_PREVIOUS_BEARING_TO_END As Integer = 2  'with last point
    Public Const BRIDGE_HORIZ_SEGTYPE_STRAIGHT_AT_PREVIOUS_BEARING As Integer = 3  'at previous tangent
    Public Const BRIDGE_HORIZ_SEGTYPE_STRAIGHT_AT_NEW_BEARING As Integer = 4
    Public Const BRIDGE_HORIZ_SEGTYPE_HIGHWAYCURVE_RIGHT As Integer = 5
    Public Const BRIDGE_HORIZ_SEGTYPE_HIGHWAYCURVE_LEFT As Integer = 6

    Public Const NumberHorizSegTypes As Integer = 6
#End Region

#Region "Vertical Segment Type"
    Public Const BRIDGE_VERT_SEGTYPE_INITIAL_STATION_AND_GRADE As Integer = 1 ' first point only
    Public Const BRIDGE_VERT_SEGTYPE_CONSTANT_AT_PREVIOUS_GRADE_TO_END As Integer = 2  'with last point
    Public Const BRIDGE_VERT_SEGTYPE_CONSTANT_AT_PREVIOUS_GRADE As Integer = 3
    Public Const BRIDGE_VERT_SEGTYPE_CONSTANT_AT_NEW_GRADE As Integer = 4
    Public Const BRIDGE_VERT_SEGTYPE_CONSTANT_TO_NEW_ELEVATION As Integer = 5
    Public Const BRIDGE_VERT_SEGTYPE_PARABOLIC_ARC As Integer = 6

    Public Const NumberVertSegTypes As Integer = 6
#End Region

#Region "Station Units"

    ''' <summary>
    ''' Station unit codes run 1–5, and NumberBridgeStationUnits equals the highest code.
    ''' </summary>
    Public Const BRIDGE_STATIONUNITS_FT As Integer = 1
    Public Const BRIDGE_STATIONUNITS_IN As Integer = 2
    Public Const BRIDGE_STATIONUNITS_M As Integer = 3
    Public Const BRIDGE_STATIONUNITS_CM As Integer = 4
    Public Const BRIDGE_STATIONUNITS_MM As Integer = 5

    Public Const NumberBridgeStationUnits As Integer = 5
#End Region

#Region "Bearing Options"

    ''' <summary>
    ''' Bearing, foundation and restrainer options all use the same pair, 1 for link and 2 for
    ''' user-defined, so one test works for all three.
    ''' </summary>
    Public Const BRIDGE_BEARING_LINK As Integer = 1
    Public Const BRIDGE_BEARING_USER As Integer = 2
#End Region

#Region "Local Axis Release Options"

    ''' <summary>
    ''' Release codes run 1–3, and NumberReleaseTypes equals the highest.
    ''' </summary>
    Public Const RELEASE_FREE As Integer = 1
    Public Const RELEASE_FIXED As Integer = 2
    Public Const RELEASE_PARTIAL_FIXITY_SPRING As Integer = 3
    Public Const NumberReleaseTypes As Integer = 3

#End Region

#Region "Foundation Options"

    Public Const BRIDGE_FOUNDATION_LINK As Integer = 1
    Public Const BRIDGE_FOUNDATION_USER As Integer = 2
#End Region

#End Region

#Region "Bridge Section Constants"

#Region "Bridge Section Constants"
    ''' <summary>
    ''' Box girder variants take 2–6, but AASHTO_PCI_ASBI (10) and ADVANCED (13) are also box
    ''' girders, so a box-girder test cannot be just 2 To 6. NumberBridgeSectionTypes is 13, the
    ''' highest code.
    ''' </summary>
    Public Const BRIDGE_SECTION_USER As Integer = 1

    Public Const BRIDGE_SECTION_BOX_GIRDER_VERTICAL As Integer = 2
    Public Const BRIDGE_SECTION_BOX_GIRDER_SLOPED As Integer = 3
    Public Const BRIDGE_SECTION_BOX_GIRDER_CLIPPED As Integer = 4
    Public Const BRIDGE_SECTION_BOX_GIRDER_RADIUS As Integer = 5
    Public Const BRIDGE_SECTION_BOX_GIRDER_SLOPED_MAX As Integer = 6

    Public Const BRIDGE_SECTION_TEE_BEAM As Integer = 7
    Public Const BRIDGE_SECTION_FLAT_SLAB As Integer = 8
    Public Const BRIDGE_SECTION_STEEL_GIRDER_1 As Integer = 9
    Public Const BRIDGE_SECTION_BOX_GIRDER_AASHTO_PCI_ASBI As Integer = 10
    Public Const BRIDGE_SECTION_CONC_GIRDER_I As Integer = 11
    Public Const BRIDGE_SECTION_CONC_GIRDER_U As Integer = 12
    Public Const BRIDGE_SECTION_BOX_GIRDER_ADVANCED As Integer = 13
    Public Const NumberBridgeSectionTypes As Integer = 13

#End Region

#Region "AASHTO PCI ASBI Template Constants"
    Public Const AASHTO_PCI_ASBI_SPAN_RANGE_30PT5_TO_45PT7 As Integer = 1
    Public Const AASHTO_PCI_ASBI_SPAN_RANGE_30PT5_TO_61PT0 As Integer = 2

    Public Const NumberAASHTOPCIASBISpanRanges As Integer = 2

    ''' <summary>
    ''' Each depth in the name comes with a trailing 1 or 2. The code is 2 times the depth's
    ''' position among 1800, 2100, 2400, 2700, 3000 (counting from 0), plus the trailing number.
    ''' Example: 2700_2 gives 2 × 3 + 2 = 8. The count constant, 10, is the code of 3000_2.
    ''' </summary>
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_1800_1 As Integer = 1
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_1800_2 As Integer = 2
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_2100_1 As Integer = 3
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_2100_2 As Integer = 4
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_2400_1 As Integer = 5
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_2400_2 As Integer = 6
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_2700_1 As Integer = 7
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_2700_2 As Integer = 8
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_3000_1 As Integer = 9
    Public Const AASHTO_PCI_ASBI_DEPTH_AND_TYPE_3000_2 As Integer = 10

    Public Const NumberAASHTOPCIASBIDepthAndTypes As Integer = 10

    ''' <summary>
    ''' Type 1 widths step by 300 from 8400 to 11400, so the code is (width - 8400) / 300 + 1.
    ''' Example: 10200 gives 1800 / 300 + 1 = 7.
    ''' </summary>
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_8400 As Integer = 1
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_8700 As Integer = 2
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_9000 As Integer = 3
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_9300 As Integer = 4
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_9600 As Integer = 5
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_9900 As Integer = 6
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_10200 As Integer = 7
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_10500 As Integer = 8
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_10800 As Integer = 9
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_11100 As Integer = 10
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_1_11400 As Integer = 11

    Public Const NumberAASHTOPCIASBIDeckWidthType1s As Integer = 11

    ''' <summary>
    ''' Type 2 restarts at 1 from 10800, so the code is (width - 10800) / 300 + 1; 12600 gives 7.
    ''' Widths 10800, 11100 and 11400 appear in both lists under different codes: 9, 10, 11 in type
    ''' 1 and 1, 2, 3 here.
    ''' </summary>
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_10800 As Integer = 1
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_11100 As Integer = 2
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_11400 As Integer = 3
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_11700 As Integer = 4
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_12000 As Integer = 5
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_12300 As Integer = 6
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_12600 As Integer = 7
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_12900 As Integer = 8
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_13200 As Integer = 9
    Public Const AASHTO_PCI_ASBI_DECK_WIDTH_TYPE_2_13500 As Integer = 10

    Public Const NumberAASHTOPCIASBIDeckWidthType2s As Integer = 10

#End Region

#Region "BRIDGE Frame Object Output Location Types for Bridge"
    ''' <summary>
    ''' The vertical and horizontal location codes are two independent 1–3 lists. Code 1 means CG
    ''' vertically but web center horizontally, so a value must stay with the axis it was set for.
    ''' </summary>
    Public Const BRIDGE_SECTION_GIRDER_LOC_TYPE_VERT_CG As Integer = 1
    Public Const BRIDGE_SECTION_GIRDER_LOC_TYPE_VERT_ABS_DIST As Integer = 2
    Public Const BRIDGE_SECTION_GIRDER_LOC_TYPE_VERT_REL_DIST As Integer = 3
    Public Const NumberBridgeGirderOutputLocVertTypes As Integer = 3

    Public Const BRIDGE_SECTION_GIRDER_LOC_TYPE_HORIZ_GIRDER_WEB_CENTER As Integer = 1
    Public Const BRIDGE_SECTION_GIRDER_LOC_TYPE_HORIZ_GIRDER_TRIB_WIDTH_CENTER As Integer = 2
    Public Const BRIDGE_SECTION_GIRDER_LOC_TYPE_HORIZ_ABS_DIST As Integer = 3
    Public Const NumberBridgeGirderOutputLocHorizTypes As Integer = 3

#End Region

#Region "Bridge Restrainer"

    Public Const BRIDGE_RESTRAINER_LINK As Integer = 1
    Public Const BRIDGE_RESTRAINER_USER As Integer = 2

#End Region

#Region "Bridge Diaphragms"

    ''' <summary>
    ''' Diaphragm type and brace type are separate lists that both start at 1, so
    ''' BRIDGE_DIAPHRAGM_BRACE_TYPE_V shares its number with BRIDGE_DIAPHRAGM_TYPE_SOLID.
    ''' </summary>
    Public Const BRIDGE_DIAPHRAGM_TYPE_SOLID As Integer = 1
    Public Const BRIDGE_DIAPHRAGM_TYPE_BRACE As Integer = 2
    Public Const BRIDGE_DIAPHRAGM_TYPE_BEAM As Integer = 3

    Public Const BRIDGE_DIAPHRAGM_BRACE_TYPE_V As Integer = 1
    Public Const BRIDGE_DIAPHRAGM_BRACE_TYPE_INVERTED_V As Integer = 2
    Public Const BRIDGE_DIAPHRAGM_BRACE_TYPE_X As Integer = 3

#End Region

#Region "Variation Type"

    ''' <summary>
    ''' Variation codes run 1–11, and NumberVariationTypes equals the highest. Codes 8–11 differ
    ''' from the tendon layout lists, as noted at TENDON_LAYOUT_START_OF_TENDON.
    ''' </summary>
    Public Const VARIATION_START_OF_SPAN As Integer = 1
    Public Const VARIATION_LINEAR_TO_END_OF_SPAN As Integer = 2
    Public Const VARIATION_LINEAR As Integer = 3
    Public Const VARIATION_PARABOLIC_INITIAL_SLOPE As Integer = 4
    Public Const VARIATION_PARABOLIC_FINAL_SLOPE As Integer = 5
    Public Const VARIATION_PARABOLIC_PREVIOUS_TWO_POINTS As Integer = 6
    Public Const VARIATION_PARABOLIC_PREVIOUS_AND_NEXT_POINTS As Integer = 7
    Public Const VARIATION_CIRCULAR_INITIAL_SLOPE As Integer = 8
    Public Const VARIATION_CIRCULAR_FINAL_SLOPE As Integer = 9
    Public Const VARIATION_CIRCULAR_PREVIOUS_TWO_POINTS As Integer = 10
    Public Const VARIATION_CIRCULAR_PREVIOUS_AND_NEXT_POINTS As Integer = 11

    Public Const NumberVariationTypes As Integer = 11

#End Region

#Region "Bridge Object Model Types"

    Public Const BRIDGEOBJECT_MODELTYPE_FRAME_SPLINE As Integer = 1
    Public Const BRIDGEOBJECT_MODELTYPE_AREA As Integer = 2
    Public Const BRIDGEOBJECT_MODELTYPE_SOLID As Integer = 3


#End Region

#Region "Prestress Types"
    ''' <summary>
    ''' Prestress types 1–2 and jacking types 1–3 each have a count constant equal to their highest
    ''' code.
    ''' </summary>
    Public Const PRESTRESS_TYPE_PRESTRESS As Integer = 1
    Public Const PRESTRESS_TYPE_POSTTENSION As Integer = 2
    Public Const NumberPrestressTypes As Integer = 2
#End Region

#Region "Jacking From End Types"
    Public Const BRIDGE_JACK_FROM_START As Integer = 1
    Public Const BRIDGE_JACK_FROM_END As Integer = 2
    Public Const BRIDGE_JACK_FROM_BOTH As Integer = 3
    Public Const NumberBridgeJackFromTypes As Integer = 3
#End Region

#Region "Tendon Start Types"
    ''' <summary>
    ''' Start and end types each use 1 for the tendon's own start or end and 2 for user-defined,
    ''' with counts of 2.
    ''' </summary>
    Public Const BRIDGE_TENDON_STARTTYPE_START As Integer = 1
    Public Const BRIDGE_TENDON_STARTTYPE_USER As Integer = 2
    Public Const NumberBridgeTendonStartTypes As Integer = 2
#End Region

#Region "Tendon End Types"
    Public Const BRIDGE_TENDON_ENDTYPE_END As Integer = 1
    Public Const BRIDGE_TENDON_ENDTYPE_USER As Integer = 2
    Public Const NumberBridgeTendonEndTypes As Integer = 2
#End Region

#Region "Bridge Tendon Layout Types"
    ''' <summary>
    ''' Codes 1–7 and their count, 7, match the first seven TENDON_LAYOUT_ codes; the two circular
    ''' layouts do not appear in this list.
    ''' </summary>
    Public Const BRIDGE_TENDON_LAYOUT_START_OF_TENDON As Integer = 1
    Public Const BRIDGE_TENDON_LAYOUT_TO_END_OF_TENDON As Integer = 2
    Public Const BRIDGE_TENDON_LAYOUT_LINEAR As Integer = 3
    Public Const BRIDGE_TENDON_LAYOUT_PARABOLIC_INITIAL_SLOPE As Integer = 4
    Public Const BRIDGE_TENDON_LAYOUT_PARABOLIC_FINAL_SLOPE As Integer = 5
    Public Const BRIDGE_TENDON_LAYOUT_PARABOLIC_PREVIOUS_TWO_POINTS As Integer = 6
    Public Const BRIDGE_TENDON_LAYOUT_PARABOLIC_PREVIOUS_AND_NEXT_POINTS As Integer = 7

    Public Const NumberBridgeTendonLayoutTypes As Integer = 7

#End Region

#Region "Bridge Stress Points"

    ''' <summary>
    ''' The top row runs 1–3 from left to right and the bottom row 4–6, so each bottom code is its
    ''' top code plus 3. Example: BOTTOM_CENTER 5 = TOP_CENTER 2 + 3.
    ''' </summary>
    Public Const BRIDGE_STRESS_POINT_TOP_LEFT As Integer = 1
    Public Const BRIDGE_STRESS_POINT_TOP_CENTER As Integer = 2
    Public Const BRIDGE_STRESS_POINT_TOP_RIGHT As Integer = 3
    Public Const BRIDGE_STRESS_POINT_BOTTOM_LEFT As Integer = 4
    Public Const BRIDGE_STRESS_POINT_BOTTOM_CENTER As Integer = 5
    Public Const BRIDGE_STRESS_POINT_BOTTOM_RIGHT As Integer = 6

    Public Const NumberBridgeStressPoints As Integer = 6

#End Region

#End Region

#Region "Bridge Vehicle Constants"


    Public Const NumberVehicleTypes As Short = 39

    Public Const VEHICLE_LOADTYPE_LEADING As Integer = 1
    Public Const VEHICLE_LOADTYPE_TRAILING As Integer = 2
    Public Const VEHICLE_LOADTYPE_FIXEDLENGTH As Integer = 3
    Public Const VEHICLE_LOADTYPE_VARIABLELENGTH As Integer = 4

    ''' <summary>
    ''' Uniform-width and axle-width codes share the VEHICLE_WIDTHTYPE_ prefix but are separate
    ''' lists starting at 1. Code 1 means zero-width uniform or a one-point axle, depending on which
    ''' setting holds it. The counts NumberVehicleUniformWidthTypes and NumberVehicleAxleWidthTypes
    ''' equal the highest code in each list.
    ''' </summary>
    Public Const VEHICLE_WIDTHTYPE_UNIFORM_ZEROWIDTH As Integer = 1
    Public Const VEHICLE_WIDTHTYPE_UNIFORM_LANEWIDTH As Integer = 2
    Public Const VEHICLE_WIDTHTYPE_UNIFORM_FIXEDWIDTH As Integer = 3

    Public Const VEHICLE_WIDTHTYPE_AXLE_ONEPOINT As Integer = 1
    Public Const VEHICLE_WIDTHTYPE_AXLE_TWOPOINTS As Integer = 2
    Public Const VEHICLE_WIDTHTYPE_AXLE_FOURPOINTS As Integer = 3
    Public Const VEHICLE_WIDTHTYPE_AXLE_LANEWIDTHLINE As Integer = 4
    Public Const VEHICLE_WIDTHTYPE_AXLE_FIXEDWIDTHLINE As Integer = 5

    Public Const NumberVehicleLoadTypes As Integer = 4
    Public Const NumberVehicleUniformWidthTypes As Integer = 3
    Public Const NumberVehicleAxleWidthTypes As Integer = 5

#End Region

#Region "PushOver Type"

    ''' <summary>
    ''' MAXNLPROPTYPES, 10, equals the highest eLinkPropType member, NLPROP_ISOLATOR3.
    ''' </summary>
    Public Const MAXNLPROPTYPES As Integer = 10
    Public Const MAXMLPNLPROPTYPES As Integer = 3
    ''' <summary>
    ''' MLP codes start at 0, so MAXMLPNLPROPTYPES (3) is the highest code, not the number of codes.
    ''' There are four, and a loop 0 To MAXMLPNLPROPTYPES covers them all.
    ''' </summary>
    Public Const MLP_NLPROP_ISOTROPIC As Integer = 0
    Public Const MLP_NLPROP_KINEMATIC As Integer = 1
    Public Const MLP_NLPROP_TAKEDA As Integer = 2
    Public Const MLP_NLPROP_PIVOT As Integer = 3

#End Region

#Region "Response Case Type Moved from Interface Data Structures"

    ''' <summary>
    ''' RESPONSE_CASE_ANALYSIS is 0, the Short default, so an unset response-case kind reads as an
    ''' analysis case rather than a combination.
    ''' </summary>
    Public Const RESPONSE_CASE_ANALYSIS As Short = 0
    Public Const RESPONSE_CASE_COMBO As Short = 1
    ''' <summary>
    ''' Equals the highest eLoadCaseType value, CASE_HYPERSTATIC = 14, and must move with that enum.
    ''' </summary>
    Public Const NumberAnalysisCaseTypes As Integer = 14

    ''' <summary>
    ''' HIST_, MODE_ and LOADTYPE_ each restart at 1. For example, 3 is nonlinear history, external
    ''' modes or mode loading depending on which field holds it.
    ''' </summary>
    Public Const HIST_LINEAR As Short = 1
    Public Const HIST_PERIODIC As Short = 2
    Public Const HIST_NONLINEAR As Short = 3
    Public Const MODE_EIGEN As Short = 1
    Public Const MODE_RITZ As Short = 2
    Public Const MODE_EXTERN As Short = 3
    Public Const LOADTYPE_LOAD As Short = 1
    Public Const LOADTYPE_ACCEL As Short = 2
    Public Const LOADTYPE_MODE As Short = 3
    Public Const LOADTYPE_NLLINK As Short = 4

    ''' <summary>
    ''' CASE_OPTION_ANALYSIS and CASE_OPTION_HEAT_TRANSFER form a two-value list starting at 1.
    ''' </summary>
    Public Const CASE_OPTION_ANALYSIS As Short = 1
    Public Const CASE_OPTION_HEAT_TRANSFER As Short = 2

#End Region

#Region "Steel API Punch Defination"
    ''' <summary>
    ''' Three consecutive codes, 10671–10673, above every other Integer code here.
    ''' </summary>
    Public Const STEEL_API_PUNCH_VALID_JOINT As Integer = 10671
    Public Const STEEL_API_PUNCH_SHEAR_RATIO_VALUES As Integer = 10672
    Public Const STEEL_API_FATIGUE_STRESS_RANGE_RATIO_VALUES As Integer = 10673

#End Region

#Region "GENREFLINE Obj"
    'Tool modes.
    Public Const GENREFLINE_MODE_NULL As Long = 0&
    ''' <summary>
    ''' GENREFLINE_MODE_NULL is 0, the Long default, so a tool mode never set reads as no mode.
    ''' </summary>
    Public Const GENREFLINE_MODE_DRAW_INITIAL_PLAN As Long = 1&
    Public Const GENREFLINE_MODE_EDIT As Long = 2&
#End Region

#Region "Hinge"
    ''' <summary>
    ''' The six single-component hinges follow the order P, V2, V3, T, M2, M3, the same order as the
    ''' frame step codes. Codes 7–10 combine components, fiber is 11, and NumberHingeTypes equals
    ''' that highest code.
    ''' </summary>
    Public Const HINGE_TYPE_P As Integer = 1
    Public Const HINGE_TYPE_V2 As Integer = 2
    Public Const HINGE_TYPE_V3 As Integer = 3
    Public Const HINGE_TYPE_T As Integer = 4
    Public Const HINGE_TYPE_M2 As Integer = 5
    Public Const HINGE_TYPE_M3 As Integer = 6
    Public Const HINGE_TYPE_PM2 As Integer = 7
    Public Const HINGE_TYPE_PM3 As Integer = 8
    Public Const HINGE_TYPE_M2M3 As Integer = 9
    Public Const HINGE_TYPE_PM2M3 As Integer = 10
    Public Const HINGE_TYPE_FIBER As Integer = 11
    Public Const NumberHingeTypes As Integer = 11

#End Region

#Region "Hinge Behavior Type"
    ''' <summary>
    ''' Two behavior codes, 1 force-controlled and 2 deformation-controlled, with no zero member.
    ''' </summary>
    Public Const HINGE_BEHAVIOR_FORCE_CONTROLLED As Integer = 1
    Public Const HINGE_BEHAVIOR_DEFORMATION_CONTROLLED As Integer = 2
#End Region
#Region "Auto Hinge Type"
    ''' <summary>
    ''' The auto hinge codes 1–2 have a count constant equal to the highest code.
    ''' </summary>
    Public Const AUTO_HINGE_TYPE_FEMA356 As Integer = 1
    Public Const AUTO_HINGE_TYPE_CALTRANS As Integer = 2
    Public Const NumberAutoHingeTypes As Integer = 2
#End Region

#End Region

End Module
