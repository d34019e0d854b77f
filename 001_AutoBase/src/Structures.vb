Imports ZedGraph
' The data types that the connection, the drawing and the model classes share.

Public Enum Sectype
    I
    II
    UU
    Box
End Enum

''' <summary>
''' SetConnection picks ASD when rdoASD is checked and LRFD otherwise.
''' </summary>
Public Enum DsignType
    ASD
    LRFD
End Enum

Public Structure SSection
    Public Name As String
    Public H, B, tf, tw, k, s, W, A, e As Double
    Public type As Sectype
End Structure

''' <summary>
''' The plan draws the plate outline from List(0). Bolt centres also come from List(0), which must
''' then hold at least Bolts.Number points.
''' </summary>
Public Structure SPoint
    Public List() As PointPairList
End Structure

Public Structure SForce
    Public NumberItems As Integer
    Public JointName(), CmbName(), StepType(), CmbGenerateName() As String
    Public IsSpecial() As Boolean
    Public P(), M1(), M2(), V1(), V2() As Double
End Structure

Public Structure SMaterial
    Public fc, Fy, Fu, NooC, NooS, Ec, GC, KCFactor As Double
End Structure

Public Structure SGuideLine
    ''' <summary>
    ''' A NumberItem above zero means guide lines exist, and changes to plate size, offset,
    ''' orientation or placement then clear the stiffeners.
    ''' </summary>
    Public NumberItem, XNumber, YNumber As Integer
    Public Distance(), X(), Y() As Double
    Public IsParallelX() As Boolean
End Structure

Public Structure SMainGuidLine
    ''' <summary>
    ''' The placement buttons read only index 1. X(1) is paired with By to give the Y offset, and
    ''' Y(1) with Bx to give the X offset.
    ''' </summary>
    Public X(), Y() As Double
End Structure

Public Structure SStiffner
    ''' <summary>
    ''' XNumber and YNumber are the counts of ListX and ListY entries drawn, so each array needs at
    ''' least that many lists.
    ''' </summary>
    Public XNumber, YNumber As Integer
    Public ListX(), ListY() As PointPairList
End Structure

Public Structure DrawBaseList
    Public Arrow() As ArrowObj
    Public TextAxis() As TextObj
    Public List() As PointPairList
    Public MyCurve As LineItem
End Structure

''' <summary>A plate node resting on the concrete: its place, tributary area and bearing per combination.</summary>
Public Structure SSupportedPoint
    Public Name As String
    Public X, Y, EffectiveArea As Double
    Public ConnectedArea() As String
    Public ConnectedAreaArea() As Double
    Public ConnectedAreaNumber As Integer
    ''' <summary>
    ''' Supports are coloured by the FpRatio entry that the selected ListBox1 index picks.
    ''' </summary>
    Public Reaction(), Fp(), FpRatio() As Double
End Structure

Public Structure SPointConnect
    Public EffectArea As Double
End Structure

Public Structure SAreaStress
    Public ASDAllowdStress, LRFDAllowdStress, AllowdStress As Double
    Public Ratio11_max, Ratio22_max, S11_Max, S22_Max As Double
    Public FpAlowed, FpMax_Ratio, FpMax_Fp, FpMax_Aeffect, FpMax_Rz As Double
    ''' <summary>
    ''' The ratio plot sizes its arrays to NumberItems * 4, so SupportedPointNumber must stay within
    ''' that.
    ''' </summary>
    Public NumberItems, SupportedPointNumber As Integer
    Public Name() As String
    Public PointNames(,,) As String
    Public S11Bot(,,), S11Top(,,), S22Bot(,,), S22Top(,,), S12Bot(,,), S12Top(,,) As Double
    Public Ratio11Bot(,,), Ratio22Bot(,,), Ratio11Top(,,), Ratio22Top(,,) As Double
    Public Combo11_Max, Combo22_Max, AreaName11_Max, AreaName22_Max As String
    Public PointName11_Max, PointName22_Max, FpMax_PointName, FpMax_ComboName As String
    Public DesignIsGood11, DesignIsGood22, FpMax_DesignIsgood As Boolean
    Public SupportedPoint() As SSupportedPoint
    Public PointReaction(,,), PointFp(,,), PointFpRatio(,,) As Double
    Public PointConnect(,,) As SPointConnect
End Structure

Public Structure SBoltStress
    Public Rnt(,), ft(,), Ratio(,) As Double
    Public DesignIsGood(,) As Boolean
    Public Rnv(), AllowedFtLRFD(), AllowedFtASD(), AllowedStress(), fv() As Double
    Public Fnt, Fnv, Ratio_Max As Double
    Public DsignIsGoodAll As Boolean
End Structure
