' Declares COM-visible records for hinge data. S_Hinge nests one S_HingeFEMA356 and one
' S_HingeCaltrans by value. S_HingeProp nests an S_HingeNLProp, four S_HingeIntSurface records and
' an S_HingeCurveData, and both S_HingeNLProp and S_HingeCurveData carry S_HingeSSCurve data.
' Because nested records are stored inline, assigning an S_HingeProp copies every nested record,
' while the arrays inside them stay shared between the copies.
Imports System.Math

Namespace SAP2000Form

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_Hinge
        Dim ipropass As Integer
        Dim iprop As Integer
        Dim AutoHingeType As Integer
        Dim ProgramGenerated As Integer
        Dim drel As Double
        ''' <summary>
        ''' Both nested records are stored inline in every S_Hinge, so a new S_Hinge starts with all
        ''' their numeric fields at zero and their Boolean fields False.
        ''' </summary>
        Dim FEMA356 As S_HingeFEMA356
        Dim Caltrans As S_HingeCaltrans
        Dim elm As Integer
        Dim rde As Double
        Dim n As Integer
        Dim readabsdist As Boolean
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeCaltrans

        Dim dof As Integer
        Dim HingeLength As Double
        Dim Idealized As Boolean

        Dim PFrom As Integer
        Dim nCase As Integer
        Dim ncombo As Integer

        Dim ProgramPCurrent As Double
        Dim ProgramPNext As Double
        Dim UserP As Double

        'otherwise
        Dim NumPMCurves As Integer
        Dim NumPtsOnPMCurve As Integer
        Dim AfterLastPt As Integer

    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeCurveData
        ''' <summary>
        ''' CurveDataExists is a plain flag beside curve; in a default record it is False and
        ''' curve's arrays are Nothing.
        ''' </summary>
        Dim CurveDataExists As Boolean

        Dim curve As S_HingeSSCurve
        Dim ForceFactor As Double
        Dim DeformFactor2 As Double
        Dim DeformFactor3 As Double

        Dim ang As Double
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeFEMA356

        Dim table As Integer
        Dim componenttype As Integer

        Dim dof As Integer

        Dim PAndVFrom As Integer
        Dim nCase As Integer
        Dim ncombo As Integer

        'programfrom is Yes
        Dim ProgramPCurrent As Double
        Dim ProgramV2Current As Double
        Dim ProgramV3Current As Double
        Dim ProgramPNext As Double
        Dim ProgramV2Next As Double
        Dim ProgramV3Next As Double

        'programfrom is No
        Dim UserP As Double
        Dim UserV2 As Double
        Dim UserV3 As Double

        Dim ReinfRatio As Integer
        Dim UserRatio As Double

        Dim ReinfIsNonConforming As Boolean

        'otherwise - not FromNonlinearMATs
        Dim NumPMCurves As Integer
        Dim NumPtsOnPMCurve As Integer
        Dim AfterLastPt As Integer

        Dim ForceControlLoadDrop As Integer
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeIntSurface
        Dim pflag As Integer
        Dim nCurves As Integer
        Dim npoints As Integer
        Dim dsymmetric As Boolean
        Dim circular As Boolean
        Dim PMSymmetric As Boolean
        ''' <summary>
        ''' surf3D is a one-dimensional Double array, so any two-dimensional arrangement of its
        ''' values is up to the code that fills and reads it.
        ''' </summary>
        Dim surf3D() As Double 'only used at very end of constructing surf  max 150x150
        Dim FirstP As Double
        Dim FirstM2 As Double
        Dim FirstM3 As Double
        Dim LastP As Double
        Dim LastM2 As Double
        Dim LastM3 As Double
        Dim SFForP As Double
        Dim SFForM2 As Double
        Dim SFForM3 As Double
        Dim intsurfflag As Integer
        Dim PForM2M3 As Double
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeNLProp
        Dim npoints As Integer
        Dim nCurves As Integer
        Dim calcyield As Boolean
        Dim calcdyield As Boolean
        Dim Yield As Double
        Dim dyield As Double
        Dim yieldn As Double
        Dim dyieldn As Double
        Dim hlength As Double
        Dim reldis As Boolean
        Dim type As Integer

        ''' <summary>
        ''' curve() is an array of S_HingeSSCurve records, each holding eight arrays of its own, so
        ''' a full independent copy of this data needs every level of arrays cloned separately.
        ''' </summary>
        Dim curve() As S_HingeSSCurve

        Dim symmetric As Boolean
        Dim SymmetryCondition As Integer
        ''' <summary>
        ''' Each of the four interaction sets (PMM, PM2, PM3, MM) pairs a force count and an angle
        ''' count with Double arrays. The counts are plain fields and are not checked against the
        ''' array lengths.
        ''' </summary>
        Dim nforcePMM As Integer
        Dim nanglePMM As Integer
        Dim ForcePMM() As Double
        Dim anglePMM() As Double
        Dim nforcePM2 As Integer
        Dim nanglePM2 As Integer
        Dim ForcePM2() As Double
        Dim anglePM2() As Double
        Dim nforcePM3 As Integer
        Dim nanglePM3 As Integer
        Dim ForcePM3() As Double
        Dim anglePM3() As Double
        Dim nforceMM As Integer
        Dim nangleMM As Integer
        Dim ForceMM() As Double
        Dim angleMM() As Double

        Dim AfterLastPt As Integer

        Dim ForceControlAllowType As Integer
        Dim ForceControlAllowProportionPositive As Double
        Dim ForceControlAllowProportionNegative As Double
        Dim ForceControlAllowForcePositive As Double
        Dim ForceControlAllowForceNegative As Double
        Dim ForceControlLoadDrop As Integer

        Dim MLPType As Integer
        Dim MLPAlpha1 As Double
        Dim MLPAlpha2 As Double
        Dim MLPBeta1 As Double
        Dim MLPBeta2 As Double
        Dim MLPEta As Double
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeOverwrites
        Dim AutoSubdivideLineObj As Boolean
        Dim AutoSubdivideRelLength As Double
        Dim DoNotDropLoad As Boolean
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeProp
        ''' <summary>
        ''' name has no BStr attribute, unlike the Name fields in the other SAP2000Form records, so
        ''' it uses the runtime's default string marshaling.
        ''' </summary>
        Dim name As String
        Dim type As Integer 'l_type
        Dim behavior As Integer
        Dim nlprop As S_HingeNLProp
        Dim intSurfPMM As S_HingeIntSurface
        Dim intSurfPM2 As S_HingeIntSurface
        Dim intSurfPM3 As S_HingeIntSurface
        Dim intSurfMM As S_HingeIntSurface
        Dim FiberHinge As TYFiberHinge
        Dim HingeCurveData As S_HingeCurveData
        Dim n As Integer
        Dim generated As Integer
        Dim obj As Integer
        Dim Selected As Boolean
        ''' <summary>
        ''' Selected and alive here, like every Boolean in these hinge records, have no MarshalAs
        ''' attribute. They therefore take the runtime's default Boolean marshaling rather than the
        ''' VARIANT_BOOL form used elsewhere in SAP2000Form.
        ''' </summary>
        Dim alive As Boolean
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_HingeSSCurve
        ''' <summary>
        ''' The eight arrays are independent references, and nothing here keeps d, F and the
        ''' acceptance arrays at equal lengths, so code that indexes them in step should check each
        ''' bound.
        ''' </summary>
        Dim d() As Double
        Dim F() As Double
        Dim fdep() As Double
        Dim kabs() As Integer
        Dim acceptpositive() As Double
        Dim acceptnegative() As Double
        Dim acceptpositiveFC() As Double
        Dim acceptnegativeFC() As Double
    End Structure

End Namespace
