' Defines COM-visible enumerations for design kinds, concrete shapes, built-up item types,
' database table types, component call modes and cold-formed check conditions. Each is an
' Integer-based enum whose numeric values pass to COM unchanged.
Namespace SAP2000Form
''' <summary>
''' NONE is 9, between COLDFORMED and BRIDGE, and no member is 0, so a default DESIGN value matches
''' no named member.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Enum DESIGN
    <Runtime.InteropServices.ComVisible(True)> STEEL = 1
    <Runtime.InteropServices.ComVisible(True)> CONCRETE = 2
    <Runtime.InteropServices.ComVisible(True)> COMPOSITE = 3
    <Runtime.InteropServices.ComVisible(True)> JOIST = 4
    <Runtime.InteropServices.ComVisible(True)> WALL = 5
    <Runtime.InteropServices.ComVisible(True)> SLAB = 6
    <Runtime.InteropServices.ComVisible(True)> ALUMINUM = 7
    <Runtime.InteropServices.ComVisible(True)> COLDFORMED = 8
    <Runtime.InteropServices.ComVisible(True)> NONE = 9
    <Runtime.InteropServices.ComVisible(True)> BRIDGE = 10
End Enum

''' <summary>
''' The values are not in declaration order, and 0 is not a member.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Enum ConcreteShape
    RCRectangular = 8
    RCCircular = 9
    RCSDSection = 13
    RCTShape = 3
    RCLShape = 4
    RCMixed = 98
    RCUnknown = 99

End Enum
''' <summary>
''' Uses the same three values as BUILTUP_ITEMTYPE, so converting between the two through the number
''' maps each member to its counterpart.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Enum BUILTUP_ITEMTYPE2
    SECTION = 1
    TOP_COVERPLATE = 2
    BOTTOM_COVERPLATE = 3
End Enum
<Runtime.InteropServices.ComVisible(True)> Public Enum BUILTUP_ITEMTYPE
	BUILTUP_ITEMTYPE_SECTION = 1
	BUILTUP_ITEMTYPE_TOP_COVERPLATE = 2
	BUILTUP_ITEMTYPE_BOTTOM_COVERPLATE = 3
End Enum
''' <summary>
''' USER is 99, set apart from the consecutive range 1 to 13.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Enum DBTABLETYPE
	INPUT = 1
	OUTPUT = 2
	DESIGN_STEEL = 3
	DESIGN_STEEL_DETAILED = 4
	DESIGN_CONCRETE = 5
	DESIGN_CONCRETE_DETAILED = 6
	DESIGN_ALUMINUM = 7
	DESIGN_ALUMINUM_DETAILED = 8
	DESIGN_COLDFORMED = 9
	DESIGN_COLDFORMED_DETAILED = 10
	DESIGN_PUNCHAPI = 11
	DESIGN_PUNCHAPI_DETAILED = 12
	DESIGN_BRIDGE = 13
	USER = 99
End Enum
''' <summary>
''' Starts at 0, so a value that is never set reads as OutOfCoreExe.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Enum CallSapComponentAsENUM
    OutOfCoreExe = 0
    OutOfCoreDLL = 1
    InCoreDLL = 2
End Enum


<Runtime.InteropServices.ComVisible(True)> Public Enum ColdFormedCheckStiffeningCondition
    cfUnstiffened = 1
    cfStiffened = 2
    cfPartiallyStiffened = 3
End Enum
<Runtime.InteropServices.ComVisible(True)> Public Enum ColdFormedCheckStessCondition
    cfUniformCompression = 1
    cfStressGradient = 2
    cfTensionStress = 3
    cfNoneStress = 4
End Enum

End Namespace
