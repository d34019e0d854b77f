' Declares COM-visible value types for report layout (tables, fields, fonts, pictures, sections,
' text, page size), per-node load and temperature records, section properties, shell layers,
' stress-strain curves, analysis control data, steel-check results and solid objects. None of them
' has methods. Each is a plain record whose field order and MarshalAs attributes decide how its
' values cross the interop boundary: scalar Booleans are marked VariantBool and scalar Strings are
' marked BStr. Several records come in parallel shapes, such as the report table and its numbered
' variants, or load data held either as eight fixed fields or as an array with a separate count.
' Code that moves data between these shapes has to map the fields by hand. Counts stored beside
' arrays are not tied to the array lengths by anything declared here.
Namespace SAP2000Form
''' <summary>
''' VB.NET lays out Structure fields sequentially by default, so the order of these fields is the
''' unmanaged layout. Inserting, removing or reordering a field shifts every later field as seen by
''' the code on the other side.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportDBTable
    ''' <summary>
    ''' VariantBool marshals the Boolean as a 16-bit VARIANT_BOOL, where True is -1 and False is 0,
    ''' rather than the 4-byte BOOL that Boolean struct fields use by default.
    ''' </summary>
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    ''' <summary>
    ''' nfields is stored apart from the field array, and nothing in this structure keeps it equal
    ''' to the length of field, so the two can disagree if only one is updated.
    ''' </summary>
    Dim nfields As Integer
    ''' <summary>
    ''' This base table holds S_ReportField elements, while every numbered table variant holds
    ''' S_ReportField1179, so a field array cannot be assigned between them without converting each
    ''' element.
    ''' </summary>
    Dim field() As S_ReportField
    ''' <summary>
    ''' BStr marshals the string as a length-prefixed BSTR, so no fixed size is imposed on tname or
    ''' the other BStr strings here.
    ''' </summary>
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tname As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tkey As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim filterexists As Boolean
    Dim filtertype As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim QuickFilterFieldKey As String
    Dim QuickFilterOperator As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim QuickFilterValue As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim AdvancedFilterString As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim sortexists As Boolean
    ''' <summary>
    ''' sortfieldkey and sorttype are separate arrays with no declared link, so code that pairs them
    ''' by index has to keep their lengths matching.
    ''' </summary>
    Dim sortfieldkey() As String
    Dim sorttype() As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FileName As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FormatFileName As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsNumbered As Boolean
    ''' <summary>
    ''' The two page-break flags and the two blank-line counts recur on the picture, section, text
    ''' and other-item records, so each report item carries the same spacing controls.
    ''' </summary>
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakbefore As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakafter As Boolean
    Dim NumberBlankLinesBefore As Integer
    Dim NumberBlankLinesAfter As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportDBTable1049
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim nfields As Integer
    Dim field() As S_ReportField1179
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tname As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tkey As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim filterexists As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim AdvancedFilterString As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim sortexists As Boolean
    Dim sortfield() As String
    Dim sorttype() As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FileName As String
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportDBTable1179
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim nfields As Integer
    Dim field() As S_ReportField1179
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tname As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tkey As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim filterexists As Boolean
    Dim filtertype As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim QuickFilterField As String
    Dim QuickFilterOperator As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim QuickFilterValue As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim AdvancedFilterString As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim sortexists As Boolean
    Dim sortfield() As String
    Dim sorttype() As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FileName As String
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportDBTable879
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim nfields As Integer
    Dim field() As S_ReportField1179
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tname As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim tkey As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim filterexists As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim sortexists As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim sortfield0 As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim sortfield1 As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim sortfield2 As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim sortfield3 As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim sortfield4 As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim sortfield5 As String
    Dim sorttype0 As Integer
    Dim sorttype1 As Integer
    Dim sorttype2 As Integer
    Dim sorttype3 As Integer
    Dim sorttype4 As Integer
    Dim sorttype5 As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FileName As String
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportField
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim fkey As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FieldName As String
    Dim fieldtype As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim fieldvalue As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Repeat As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim splitafterbyuser As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim splitafterbyprogram As Boolean
    Dim Alignment As Integer
    Dim widthunits As Integer
    Dim Width As Double
    Dim numchars As Integer
    Dim ZeroTol As Double
    Dim Decimals As Integer
    Dim sigfigs As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alwaysuseEformat As Boolean
    Dim Units As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseCurrentUnits As Boolean
    Dim FilterOperator As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim filtervalue As String
    Dim DBIndex As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim fieldhasunits As Boolean
    Dim displayorder As Integer
    Dim flxgridrow As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportField1179
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim fkey As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FieldName As String
    Dim fieldtype As Integer
    ''' <summary>
    ''' fieldtypeinAccess sits directly after fieldtype, so every later member is offset relative to
    ''' the matching member of S_ReportField.
    ''' </summary>
    Dim fieldtypeinAccess As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim fieldvalue As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Repeat As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim splitafterbyuser As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim splitafterbyprogram As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim modifyfieldname As Boolean
    ''' <summary>
    ''' userfieldname is a separate BSTR from FieldName, so setting one leaves the other unchanged;
    ''' modifyfieldname is an independent flag beside them.
    ''' </summary>
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim userfieldname As String
    Dim Alignment As Integer
    Dim widthunits As Integer
    Dim Width As Double
    Dim numchars As Integer
    Dim ZeroTol As Double
    Dim Decimals As Integer
    Dim sigfigs As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alwaysuseEformat As Boolean
    Dim Units As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseCurrentUnits As Boolean
    Dim FilterOperator As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim filtervalue As String
    Dim DBIndex As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim fieldhasunits As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim userdefinedfield As Boolean
    Dim displayorder As Integer
    Dim flxgridrow As Integer
End Structure


<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportFont
    ''' <summary>
    ''' Each nested font record is marked UnmanagedType.Struct, while its own members keep their
    ''' VariantBool and BStr markings.
    ''' </summary>
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim SectionHeading As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim SectionHeading2 As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim SectionHeading3 As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim FigureCaption As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim textheading As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim Text As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim tabletitle As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim fieldheading As S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Dim tabledata As S_ReportFontData
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportFontData
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim name As String
    Dim size As Double
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Bold As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Italic As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Underline As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim strikethrough As Boolean
    ''' <summary>
    ''' color is a plain 32-bit Integer with no structure of its own declared here.
    ''' </summary>
    Dim color As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportHyperLink
    Dim type As Integer
    Dim ReportItemNumber As Integer
    Dim DBTableSplit As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim Item As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim bookmark As String
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportOtherItem
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim type As Integer
    Dim group As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakbefore As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakafter As Boolean
    Dim NumberBlankLinesBefore As Integer
    Dim NumberBlankLinesAfter As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportPaperSize
    Dim pagesetupunits As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim DeviceName As String
    Dim PaperWidth As Integer
    Dim PaperHeight As Integer
    Dim margintop As Integer
    Dim marginbottom As Integer
    Dim marginleft As Integer
    Dim marginright As Integer
    Dim headerdist As Integer
    Dim footerdist As Integer
    Dim minimummargin As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportPicture
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim FileName As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim Caption As String
    Dim PictureAlignment As Integer
    Dim CaptionAlignment As Integer
    Dim CaptionLocation As Integer
    Dim maxheight As Double
    Dim maxwidth As Double
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsNumbered As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakbefore As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakafter As Boolean
    Dim NumberBlankLinesBefore As Integer
    Dim NumberBlankLinesAfter As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportSection
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim Caption As String
    Dim CaptionAlignment As Integer
    Dim Level As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsNumbered As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakbefore As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakafter As Boolean
    Dim NumberBlankLinesBefore As Integer
    Dim NumberBlankLinesAfter As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ReportText
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim heading As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim Text As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakbefore As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim pagebreakafter As Boolean
    Dim NumberBlankLinesBefore As Integer
    Dim NumberBlankLinesAfter As Integer
End Structure


<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SHSTR
    Dim Bot() As Double
    Dim top() As Double
    Dim min() As Double
    Dim Max() As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SpanLayoutPoint
    Dim x As Double
    Dim y As Double
    Dim z As Double
    Dim station As Double
    Dim skew As Double
    Dim SuperElev As Double
    Dim Curvature As Double
    Dim inwindow() As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SolidClosureStartAbument As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SolidClosureEndAbutment As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SolidClosureBentInPreviousSpan As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SolidClosureBentInCurrentSpan As Boolean
    ''' <summary>
    ''' The three SolidClosureFor values are Integers, unlike the four SolidClosure flags above, so
    ''' each can hold more than two states.
    ''' </summary>
    Dim SolidClosureForStartSideOfHinge As Integer
    Dim SolidClosureForEndSideOfHinge As Integer
    Dim SolidClosureForDiaphragm As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SectionBridge
    Dim NumberPolygons As Integer
    Dim Polygon() As S_Polygon
    Dim RefPtX As Double
    Dim RefPtY As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SoPPLoadAsmbld
    Dim p1 As Double
    Dim p2 As Double            ' a vector of Pressure Pattern Load per unit area at joints A, B, C, D, E, F, G, H
    Dim p3 As Double
    Dim p4 As Double            ' a vector of Pressure Pattern Load per unit area at joints A, B, C, D, E, F, G, H
    Dim P5 As Double
    Dim P6 As Double            ' a vector of Pressure Pattern Load per unit area at joints A, B, C, D, E, F, G, H
    Dim P7 As Double
    Dim P8 As Double            ' a vector of Pressure Pattern Load per unit area at joints A, B, C, D, E, F, G, H
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShPPLoadAsmbld
    ''' <summary>
    ''' num is a separate Integer, not computed from P, so the count and the array length can
    ''' disagree if only one is updated.
    ''' </summary>
    Dim P() As Double
    Dim num As Integer    ' # Of Nodes
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShTLoadAsmbld
    Dim T() As Double            ' a vector of Temperature Caused Thermal Stress per unit area at joints A, B, C, D, E, F, G, H
    Dim num As Integer    ' # Of Nodes
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SoTLoadAsmbld
    Dim T1 As Double
    Dim t2 As Double
    Dim t3 As Double
    Dim t4 As Double
    Dim t5 As Double
    Dim t6 As Double
    Dim t7 As Double
    Dim t8 As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SoMatTempAsmbld
    Dim T1 As Double
    Dim t2 As Double
    Dim t3 As Double
    Dim t4 As Double
    Dim t5 As Double
    Dim t6 As Double
    Dim t7 As Double
    Dim t8 As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShMatTempAsmbld
    Dim T() As Double
    Dim num As Integer        ' # Of Nodes
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShGLoadAsmbld
    Dim u() As Double
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LoadExists As Boolean
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SoGLoadAsmbld
    Dim u() As Double
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LoadExists As Boolean
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShULoadAsmbld
    Dim P() As Double      ' a vector of Surface Uniform Load per unit area at joints A, B, C, D, E, F, G, H
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShSPLoadAsmbld
    Dim P() As Double      ' a vector of Surface Pressure Load per unit area at joints A, B, C, D, E, F, G, H
    Dim num As Integer        ' # Of Nodes
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SoSPLoadAsmbld
    Dim p1 As Double
    Dim p2 As Double
    Dim p3 As Double
    Dim p4 As Double
    Dim P5 As Double
    Dim P6 As Double
    Dim P7 As Double
    Dim P8 As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShWPLoadAsmbld
    Dim P() As Double
    Dim num As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SpringAsmbld
    Dim XJPS() As Double            ' a vector of Si to 2nd Joint, Kr to 2nd Joint, Si1, Kr1, Si2, Kr2, Si3, Kr3, Si4, Kr4, Si5 and   
    ' Kr5 correspond to the "4" 5 Degree of Freedom, Siy and Krz
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SpringExists As Boolean
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Coupled As Boolean
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SectProperties
    Dim area As Double
    Dim Torsion As Double
    Dim Ixx As Double
    Dim Iyy As Double
    Dim Ixy As Double
    Dim Ipolar As Double
    Dim asy As Double
    Dim asx As Double
    Dim sxxt As Double
    Dim syyt As Double
    Dim sxxb As Double
    Dim syyb As Double
    Dim zxx As Double
    Dim zyy As Double
    Dim rxx As Double
    Dim ryy As Double
    Dim rpolar As Double
    Dim xcg As Double
    Dim ycg As Double
    Dim Ang As Double
    Dim Xpna As Double
    Dim Ypna As Double
    Dim Aream As Double
    Dim Areaw As Double
End Structure


<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SASSISoilLayer
    Dim n As Integer
    Dim g As Double
    Dim w As Double
    Dim VS As Double
    Dim Vp As Double
    Dim ds As Double
    Dim dp As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SASSIControl
    Dim Nopt As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim HED As String
    Dim Maxc As Integer
    Dim Maxt As Integer
    Dim Muse As Integer
    Dim Numnp As Integer
    Dim Numgp As Integer
    Dim Numeg As Integer
    Dim Numl As Integer
    Dim Numlm As Integer
    Dim Nsympl As Integer
    ''' <summary>
    ''' Nimp and Ndim are 16-bit Short, unlike the 32-bit Integer counts around them, so they only
    ''' hold values from -32768 to 32767.
    ''' </summary>
    Dim Nimp As Short
    Dim Ndim As Short
    Dim grav As Double

    Dim Zsrfce As Double


    Dim ElementGroup As Integer
    Dim InteractionGroup As Integer
    Dim InterfaceGroup As Integer
    Dim IntermediateGroup As Integer
    Dim InternalGroup As Integer

    ''' <summary>
    ''' DOFs and DataFileNames are arrays whose lengths are not recorded anywhere else in this
    ''' structure.
    ''' </summary>
    Dim DOFs() As Integer
    Dim DataFileNames() As String

    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim ProgramLocation As String

End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_StandardsData
    Dim StandardID As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim RefDescription As String
    ''' <summary>
    ''' BStr carries its own length and no SizeConst is given, so this declaration does not cap the
    ''' string at the size named in the comment.
    ''' </summary>
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> Dim description As String    ' 0 to SIZE_LONG_ITEM_NAME-1
End Structure


<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SteelCheckAllowables
    ''' <summary>
    ''' Done is an Integer rather than a Boolean, so it can carry more than two states; the same
    ''' holds in the other steel-check records.
    ''' </summary>
    Dim Done As Integer
    Dim a11 As Double
    Dim Bminor As Double
    Dim Bmajor As Double
    Dim fac As Double
    Dim Fat As Double
    Dim FBminor As Double
    Dim FBmajor As Double
    Dim MBmajor As Double
    Dim FVmajor As Double
    Dim FVminor As Double
    Dim Tr As Double
    Dim fac0 As Double
    Dim FPEminor As Double
    Dim FPEmajor As Double
    Dim FBTminor As Double
    Dim FBTmajor As Double
    Dim FBmajorNLTB As Double
    Dim FBminorNLTB As Double
    Dim FBmajort As Double
    Dim FBminort As Double
    ''' <summary>
    ''' In VB.NET every name in a multi-name Dim takes the type after As, so FBmajor0 and FBminor0
    ''' are both Double and occupy two consecutive fields in that order.
    ''' </summary>
    Dim FBmajor0, FBminor0 As Double
    Dim LambdaMajor As Double
    Dim LambdaMinor As Double
    Dim LambdaLTB As Double



End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SteelCheckAllowablesChinese
    Dim Done As Integer
    Dim fy As Double
    Dim FaAllow As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SteelCheckDoublerPlate
    Dim Done As Integer
    Dim tdp As Double
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialCombo As Boolean
    Dim Warning As Integer
    Dim Failure As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SteelCheckContinuityPlate
    Dim Done As Integer
    Dim Acp As Double
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialCombo As Boolean
    Dim Warning As Integer
    Dim Failure As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SteelCheckBCCRatio
    Dim Done As Integer
    Dim ratio As Double
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialCombo As Boolean
    Dim Warning As Integer
    Dim Failure As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SteelCheckFactors
    Dim Done As Integer
    Dim CMminor As Double
    Dim CMmajor As Double
    Dim CB As Double
    ''' <summary>
    ''' xlmajor, xlminor and xlLTB are all Double and each is its own field in this order; the
    ''' paired Dims for DB and DS below work the same way.
    ''' </summary>
    Dim xlmajor, xlminor, xlLTB As Double
    Dim xkmajor As Double
    Dim xkminor As Double
    Dim xkLTB As Double
    Dim xkmajorBraced As Double
    Dim xkminorBraced As Double
    Dim DBminor, DBmajor As Double
    Dim DSminor, DSmajor As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SSCurve
    ''' <summary>
    ''' NumberPoints is stored apart from the PointID, Strain and Stress arrays, and the structure
    ''' ties their lengths neither to it nor to each other.
    ''' </summary>
    Dim NumberPoints As Integer
    Dim PointID() As Integer
    Dim Strain() As Double
    Dim Stress() As Double

End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ShellSectionLayer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
    Dim dist As Double
    Dim Thickness As Double
    Dim Mindex As Integer
    Dim Matang As Double
    Dim stype As Integer
    Dim S11Type As Integer
    Dim S22Type As Integer
    Dim S12Type As Integer
    Dim NumIntegrationPts As Integer
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_SOLIDOBJECTS
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim name As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim guid As String
    Dim point() As Integer
    Dim prop As Integer
    Dim dir1 As Integer      ' Index to global axis used for the first local 1 axis, 0=sap global X, etc.
    Dim Volume() As Double
    Dim Centroid() As Double
    Dim a As Double        ' rotation (deg) about 3, ccw into 1
    Dim B As Double        ' rotation (deg) about 1, ccw into 2
    Dim c As Double        ' rotation (deg) about 2 ccw into 3

    Dim useraxes As Integer    ' Flag; 1 means the user specified the local axes.
    Dim plane2 As Integer    ' Index to global axis used to locate the second local 1-2 plane
    ''' <summary>
    ''' axvect and plvect are TYVectorSpecification records marked UnmanagedType.Struct, placed
    ''' between the Integer axis flags and the transformation arrays.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim axvect As TYVectorSpecification        ' User X vector for the first local 1 axis
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim plvect As TYVectorSpecification        ' User Y vector for the 1-2 plane, determines 2 axis direction

    Dim T() As Double        ' transformation matrix treating the 3x4 Cartesian coordinates
    ''' <summary>
    ''' tg is two-dimensional, as is exterior below, and its bounds are set wherever it is
    ''' allocated, not in this declaration.
    ''' </summary>
    Dim tg(,) As Double        ' transformation matrix treating the all 12 degrees of freedom
    ' as a six component tensor.

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
    ''' <summary>
    ''' visible and inwindow are Boolean arrays with no VariantBool marking, unlike the scalar alive
    ''' and Selected flags above.
    ''' </summary>
    Dim visible() As Boolean    ' true if the solid is to be drawn
    Dim inwindow() As Boolean    'true if the solid is drawn
    Dim exterior(,) As Integer    'index to the port elements

    '  the following variables are used when the solid is auto generated by calculated from the 
    '  bridge object width polygons.
    '  they work together to indicate wether this solid break should be created.
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoBridgeSolid As Boolean
    Dim BridgeObjectIndex As Integer
    Dim BridgeObjectSpanIndex As Integer
    Dim BridgeElementType As Integer
    Dim BridgeObjectStartStation As Double
    Dim BridgeObjectEndStation As Double
    ' end of Bridge  for the flag of bridge auto-generated solid

    Dim automesh As Integer  ' 1 means automesh is turned on
    Dim automeshn1 As Integer ' Automesh number of divisions
    Dim automeshn2 As Integer ' Automesh number of divisions
    Dim automeshn3 As Integer ' Automesh number of divisions
    ''' <summary>
    ''' Each automeshmaxsize suffix from 1 to 3 matches an automeshn suffix, so the record carries
    ''' an Integer division count and a Double size for each suffix.
    ''' </summary>
    Dim automeshmaxsize1 As Double
    Dim automeshmaxsize2 As Double
    Dim automeshmaxsize3 As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoMeshConstraintsOnEdges As Boolean ' True means there are constraints on the edges of the solid
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoMeshConstraintsOnSurfaces As Boolean 'True means there are constraints on the faces on the solid
    ''' <summary>
    ''' autoEdgeConstraint and autoSurfaceConstraint are Integers kept beside the two Boolean
    ''' constraint flags above, so each flag and its value are stored separately.
    ''' </summary>
    Dim autoEdgeConstraint As Integer
    Dim autoSurfaceConstraint As Integer

    ''' <summary>
    ''' nelm and elm1 end the sequential layout, so fields appended after them leave every existing
    ''' offset unchanged, while inserting a field anywhere above would move them.
    ''' </summary>
    Dim nelm As Integer
    Dim elm1 As Integer

End Structure
End Namespace
