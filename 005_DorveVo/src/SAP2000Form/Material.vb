' Declares COM-visible material records. S_Material holds identity strings, flags and a counted
' array of S_MT records. Each S_MT nests one record per material kind, plus damping and
' heat-transfer records, by value. Because those nested records are stored inline, every S_MT has
' room for all kinds of property data at once, and copying an S_MT copies them while their arrays
' stay shared.
Namespace SAP2000Form

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_MaterialPropertiesAluminum
		Dim type As Integer
		''' <summary>
		''' The BStr attributes make these strings marshal to COM as BSTR values.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Alloy As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim temperalpha As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim tempernumeric As String
		Dim Ftu As Double
		Dim Fty As Double
		Dim Fcy As Double
		Dim Fsu As Double
		Dim sstype As Integer
		Dim SSHysType As Integer
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_MaterialPropertiesColdFormed
		Dim fy As Double
		Dim Fu As Double
		Dim sstype As Integer
		Dim SSHysType As Integer
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_MaterialDamping
		Dim ModalRatio As Double
		Dim ViscousMassCoeff As Double
		Dim ViscousStiffCoeff As Double
		Dim HystereticMassCoeff As Double
		Dim HystereticStiffCoeff As Double
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_MaterialHeatTransfer
		Dim Heat As Double
		''' <summary>
		''' Conductivity, XKT and XKP are arrays while Heat and CT are scalars; in a default record
		''' the three arrays are Nothing.
		''' </summary>
		Dim Conductivity() As Double
		Dim XKT() As Double
		Dim CT As Double
		Dim XKP() As Double
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_MT
		'property relevant
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
		Dim T As Double
		Dim m As Double
		Dim w As Double
		''' <summary>
		''' e, g, u and a are Double arrays whose lengths are not fixed here, so each S_MT needs its
		''' own allocation, and a copied S_MT shares these arrays with its source.
		''' </summary>
		Dim e() As Double
		Dim g() As Double
		Dim u() As Double
		Dim a() As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim SteelProps As S_MaterialPropertiesSteel
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ConcreteProps As S_MaterialPropertiesConcrete
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim AluminumProps As S_MaterialPropertiesAluminum
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ColdFormedProps As S_MaterialPropertiesColdFormed
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim RebarProps As S_MaterialPropertiesRebar
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim TendonProps As S_MaterialPropertiesTendon
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim OtherProps As S_MaterialPropertiesOther
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim SSCurve As S_SSCurve
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim damping As S_MaterialDamping
		''' <summary>
		''' This Heat field is an S_MaterialHeatTransfer record, distinct from the scalar Heat field
		''' inside that record.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim Heat As S_MaterialHeatTransfer
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_Material
		''' <summary>
		''' alive and the other Boolean flags of these material records use VariantBool, so COM
		''' clients see True as -1.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim name As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim guid As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim notes As String
		Dim color As Integer
		Dim mtype As Integer
		Dim SymType As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim TempDependent As Boolean
		''' <summary>
		''' NumberMTs is a separate count and is not tied to MT's length, so code that adds or
		''' removes S_MT entries has to update both.
		''' </summary>
		Dim NumberMTs As Integer
		Dim MT() As S_MT
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim StandardsData As S_StandardsData
	End Structure

End Namespace
