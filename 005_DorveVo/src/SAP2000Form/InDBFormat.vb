' Declares three parallel COM-visible records keyed by the same list of quantity names.
' S_InDBFormat holds an Integer array per quantity, S_InDBIndex holds a single Integer per
' quantity, and S_InDBZeroFormat holds a Double per quantity. When REDUCEDINDB is not 0, the first
' two records drop every member from Coordinates through mps and keep only the Text and Unitless
' members. S_InDBZeroFormat keeps its full list in every build, so code that names Coordinates
' through mps in the first two records compiles only when REDUCEDINDB = 0 holds.
Namespace SAP2000Form

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_InDBFormat
#If REDUCEDINDB = 0 Then
		Dim Coordinates() As Integer
		Dim AbsDist() As Integer
		Dim RelDist() As Integer
		Dim angles() As Integer
		Dim length() As Integer
		Dim Length2() As Integer
		Dim Length3() As Integer
		Dim Length4() As Integer
		Dim RebarAreas() As Integer
		Dim RebarAreasOverL() As Integer
		Dim DisplTrans() As Integer
		Dim DisplRot() As Integer
		Dim drift() As Integer
		Dim LengthOverRad() As Integer
		Dim RadOverLength() As Integer
		Dim Force() As Integer
		Dim FOverL() As Integer
		Dim FOverL2() As Integer
		Dim Moment() As Integer
		Dim MomentOverL() As Integer
		Dim TempAbsolute() As Integer
		Dim TempChange() As Integer
		Dim TempOverL() As Integer
		Dim StressInput() As Integer
		Dim StressOutput() As Integer
		Dim StiffnessTrans() As Integer  'force/displ
		Dim StiffnessRot() As Integer  'moment/rotation
		Dim StiffnessTransRot() As Integer  'force/rot
		Dim StiffnessTransOverL() As Integer  'stiffness/length
		Dim StiffnessTransOverL2() As Integer  'stiffness/L2
		Dim period() As Integer
		Dim Frequency() As Integer
		Dim AccelTrans() As Integer
		Dim AccelRot() As Integer  '5.06 new
		Dim VelocityTrans() As Integer
		Dim VelocityRot() As Integer  '5.06 new
		Dim OtherTime() As Integer
		Dim Mass() As Integer
		Dim MassOverL() As Integer
		Dim MassOverL2() As Integer
		Dim MassOverL3() As Integer
		''' <summary>
		''' The blank lines that split this list are only layout; Visual Basic structures lay out
		''' sequentially, so the order of the member lines is what sets the record's field order.
		''' </summary>
		Dim weight() As Integer

		Dim WeightOverL3() As Integer
		Dim WeightTimesL2() As Integer
		Dim RotInert() As Integer
		Dim Length5() As Integer
		Dim ModParTrans() As Integer
		Dim ModParRot() As Integer
		Dim ModStiff() As Integer
		Dim ModMass() As Integer
		Dim ParMassRatio() As Integer
		Dim DampEffTrans() As Integer  'damp/velity
		Dim DampEffRot() As Integer  '5.06 new
		Dim DampTransRot() As Integer  '5.06 new
		Dim DampNLTrans() As Integer
		Dim DampNLRot() As Integer    '5.06 new
		Dim DampEffTransOverL() As Integer
		Dim DampEffTransOverL2() As Integer
		Dim dampratio() As Integer
		Dim OneOverLength() As Integer
		Dim ENERGY() As Integer
		Dim ThermCoeff() As Integer

		Dim SliderRate() As Integer
		Dim Power() As Integer
		Dim PowerOverTemp() As Integer
		Dim PowerOverTemp4() As Integer
		Dim PowerOverL() As Integer
		Dim PowerOverL2() As Integer
		Dim PowerOverL3() As Integer
		Dim PowerOverTempL() As Integer
		Dim PowerOverTemp4L() As Integer
		Dim PowerOverTempL2() As Integer
		Dim PowerOverTemp4L2() As Integer
		Dim EnergyOverTemp() As Integer
		Dim EnergyOverTempL3() As Integer
		Dim TempOverTime() As Integer
		Dim FrequencyRadPerSec() As Integer

		''' <summary>
		''' EigenValue, kM, mph, kpa and mps close the conditional block, so they are the last
		''' members a reduced build loses.
		''' </summary>
		Dim EigenValue() As Integer
		Dim kM() As Integer
		Dim mph() As Integer
		Dim kpa() As Integer
		Dim mps() As Integer
#End If
		''' <summary>
		''' TextShort through UnitlessOneOverSec2 sit outside the #If block, so these fourteen
		''' members exist in every build.
		''' </summary>
		Dim TextShort() As Integer
		Dim TextRegular() As Integer
		Dim TextLong() As Integer
		Dim TextVeryLong() As Integer
		Dim TextVeryVeryLong() As Integer
		Dim TextLongest() As Integer
		Dim TextYesNo() As Integer
		Dim UnitlessLong() As Integer
		Dim UnitlessSingle() As Integer
		Dim UnitlessDouble() As Integer
		Dim UnitlessEFormat() As Integer
		Dim UnitlessPercent() As Integer
		Dim UnitlessOneOverSec() As Integer
		Dim UnitlessOneOverSec2() As Integer
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_InDBIndex
#If REDUCEDINDB = 0 Then
		Dim Coordinates As Integer
		Dim AbsDist As Integer
		Dim RelDist As Integer
		Dim angles As Integer
		Dim length As Integer
		Dim Length2 As Integer
		Dim Length3 As Integer
		Dim Length4 As Integer
		Dim RebarAreas As Integer
		Dim RebarAreasOverL As Integer
		Dim DisplTrans As Integer
		Dim DisplRot As Integer
		Dim drift As Integer
		Dim LengthOverRad As Integer
		Dim RadOverLength As Integer
		Dim Force As Integer
		Dim FOverL As Integer
		Dim FOverL2 As Integer
		Dim Moment As Integer
		Dim MomentOverL As Integer
		Dim TempAbsolute As Integer
		Dim TempChange As Integer
		Dim TempOverL As Integer
		Dim StressInput As Integer
		Dim StressOutput As Integer
		Dim StiffnessTrans As Integer  'force/displ
		Dim StiffnessRot As Integer  'moment/rotation
		Dim StiffnessTransRot As Integer  'force/rot
		Dim StiffnessTransOverL As Integer  'stiffness/length
		Dim StiffnessTransOverL2 As Integer  'stiffness/L2
		Dim period As Integer
		Dim Frequency As Integer
		Dim AccelTrans As Integer
		Dim AccelRot As Integer  '5.06 new
		Dim VelocityTrans As Integer
		Dim VelocityRot As Integer '5.06 new
		Dim OtherTime As Integer
		Dim Mass As Integer
		Dim MassOverL As Integer  '5.06 new
		Dim MassOverL2 As Integer
		Dim MassOverL3 As Integer
		Dim weight As Integer
		Dim WeightOverL3 As Integer
		Dim WeightTimesL2 As Integer
		Dim RotInert As Integer
		Dim Length5 As Integer
		Dim ModParTrans As Integer
		Dim ModParRot As Integer
		Dim ModStiff As Integer
		Dim ModMass As Integer
		Dim ParMassRatio As Integer
		Dim DampEffTrans As Integer  'damp/velity
		Dim DampEffRot As Integer  '5.06 new
		Dim DampTransRot As Integer  '5.06 new
		Dim DampNLTrans As Integer
		Dim DampNLRot As Integer  '5.06 new
		Dim DampEffTransOverL As Integer
		Dim DampEffTransOverL2 As Integer
		Dim dampratio As Integer
		Dim OneOverLength As Integer
		Dim ENERGY As Integer
		Dim ThermCoeff As Integer
		Dim SliderRate As Integer
		Dim Power As Integer
		Dim PowerOverTemp As Integer
		Dim PowerOverTemp4 As Integer
		Dim PowerOverL As Integer
		Dim PowerOverL2 As Integer
		Dim PowerOverL3 As Integer
		Dim PowerOverTempL As Integer
		Dim PowerOverTemp4L As Integer
		Dim PowerOverTempL2 As Integer
		Dim PowerOverTemp4L2 As Integer
		Dim EnergyOverTemp As Integer
		Dim EnergyOverTempL3 As Integer
		Dim TempOverTime As Integer
		Dim FrequencyRadPerSec As Integer
		Dim EigenValue As Integer
		Dim kM As Integer
		Dim mph As Integer
		Dim kpa As Integer
		Dim mps As Integer
#End If
		''' <summary>
		''' These fourteen Text and Unitless indexes remain when REDUCEDINDB is not 0, matching the
		''' arrays in S_InDBFormat that are present in every build.
		''' </summary>
		Dim TextShort As Integer
		Dim TextRegular As Integer
		Dim TextLong As Integer
		Dim TextVeryLong As Integer
		Dim TextVeryVeryLong As Integer
		Dim TextLongest As Integer
		Dim TextYesNo As Integer
		Dim UnitlessLong As Integer
		Dim UnitlessSingle As Integer
		Dim UnitlessDouble As Integer
		Dim UnitlessEFormat As Integer
		Dim UnitlessPercent As Integer
		Dim UnitlessOneOverSec As Integer
		Dim UnitlessOneOverSec2 As Integer
	End Structure

	''' <summary>
	''' The record has no MarshalAs attributes, so its Double members marshal to COM as plain 8-byte
	''' reals.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_InDBZeroFormat
		''' <summary>
		''' Each member is 0 in a default instance, and code that reads the entry for a quantity
		''' compiled out of S_InDBFormat still finds a field here.
		''' </summary>
		Dim Coordinates As Double
		Dim AbsDist As Double
		Dim RelDist As Double
		Dim angles As Double
		Dim length As Double
		Dim Length2 As Double
		Dim Length3 As Double
		Dim Length4 As Double
		Dim RebarAreas As Double
		Dim RebarAreasOverL As Double
		Dim DisplTrans As Double
		Dim DisplRot As Double
		Dim drift As Double
		Dim LengthOverRad As Double
		Dim RadOverLength As Double
		Dim Force As Double
		Dim FOverL As Double
		Dim FOverL2 As Double
		Dim Moment As Double
		Dim MomentOverL As Double
		Dim TempAbsolute As Double
		Dim TempChange As Double
		Dim TempOverL As Double
		Dim StressInput As Double
		Dim StressOutput As Double
		Dim StiffnessTrans As Double  'force/displ
		Dim StiffnessRot As Double  'moment/rotation
		Dim StiffnessTransRot As Double  'force/rot
		Dim StiffnessTransOverL As Double  'stiffness/length
		Dim StiffnessTransOverL2 As Double  'stiffness/L2
		Dim period As Double
		Dim Frequency As Double
		Dim AccelTrans As Double
		Dim AccelRot As Double  '5.06 new
		Dim VelocityTrans As Double
		Dim VelocityRot As Double    '5.06 new
		Dim OtherTime As Double
		Dim Mass As Double
		Dim MassOverL As Double '5.06 new
		Dim MassOverL2 As Double
		Dim MassOverL3 As Double
		Dim weight As Double
		Dim WeightOverL3 As Double
		Dim WeightTimesL2 As Double
		Dim RotInert As Double
		Dim Length5 As Double
		Dim ModParTrans As Double
		Dim ModParRot As Double
		Dim ModStiff As Double
		Dim ModMass As Double
		Dim ParMassRatio As Double
		Dim DampEffTrans As Double  'damp/velity
		Dim DampEffRot As Double  '5.06 new
		Dim DampTransRot As Double  '5.06 new
		Dim DampNLTrans As Double
		Dim DampNLRot As Double  '5.06 new
		Dim DampEffTransOverL As Double
		Dim DampEffTransOverL2 As Double
		Dim dampratio As Double
		Dim OneOverLength As Double
		Dim ENERGY As Double
		Dim ThermCoeff As Double
		Dim SliderRate As Double
		Dim Power As Double
		Dim PowerOverTemp As Double
		Dim PowerOverTemp4 As Double
		Dim PowerOverL As Double
		Dim PowerOverL2 As Double
		Dim PowerOverL3 As Double
		Dim PowerOverTempL As Double
		Dim PowerOverTemp4L As Double
		Dim PowerOverTempL2 As Double
		Dim PowerOverTemp4L2 As Double
		Dim EnergyOverTemp As Double
		Dim EnergyOverTempL3 As Double
		Dim TempOverTime As Double
		Dim FrequencyRadPerSec As Double
		Dim EigenValue As Double
		Dim kM As Double
		Dim mph As Double
		Dim kpa As Double
		Dim mps As Double
		''' <summary>
		''' The Text and Unitless members are Doubles here as well, even though the matching
		''' S_InDBIndex entries are Integers.
		''' </summary>
		Dim TextShort As Double
		Dim TextRegular As Double
		Dim TextLong As Double
		Dim TextVeryLong As Double
		Dim TextVeryVeryLong As Double
		Dim TextLongest As Double
		Dim TextYesNo As Double
		Dim UnitlessLong As Double
		Dim UnitlessSingle As Double
		Dim UnitlessDouble As Double
		Dim UnitlessEFormat As Double
		Dim UnitlessPercent As Double
		Dim UnitlessOneOverSec As Double
		Dim UnitlessOneOverSec2 As Double
	End Structure

End Namespace
