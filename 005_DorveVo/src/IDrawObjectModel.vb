' Declares the drawing contract for a model view. Points, lines, areas, solids and links each have
' their own draw method, alongside primitives for lines, polygons, circles, text and tiny meshes.
' An initialize and a finalize method share the same ipw view index as every draw call except
' DrawText, which takes none. A nested DXTriangle structure holds per-vertex coordinate arrays.
' With Option Strict Off, implementations and callers may rely on implicit narrowing conversions
' and late binding.
Option Strict Off
Option Explicit On


''' <summary>
''' Every per-object draw method takes a SAP2000Form.WINDOWSTATEARRAY, so implementations depend on
''' that form's type.
''' </summary>
Public Interface IDrawObjectModel

    Function InitializeObjectModel(ByVal ipw As Integer, ByVal KeepExistingLimits As Boolean, ByVal Bubblesize As Double, ByVal MarginFact As Double, ByVal FontName As String, ByVal UseTransparency As Boolean, ByVal UseAntiAliasing As Boolean, ByVal UseNPatchTesselation As Boolean, ByVal FocusPointX As Double, ByVal FocusPointY As Double) As Boolean

    Function DrawOnePointObject(ByVal ipw As Integer, ByVal r As Integer, ByVal color As Integer, ByVal symbol As String, ByVal itag As Integer, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

    Function DrawOneLineObject(ByVal ipw As Integer, ByVal obj As Integer, ByVal seg As Integer, ByVal lcolor As Integer, ByVal itag As Integer, ByVal Transparency As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

    Function DrawOneAreaObject(ByVal ipw As Integer, ByVal r As Integer, ByVal tmpEdgeColor As Integer, ByVal tmpFillColorPos As Integer, ByVal tmpFillColorNeg As Integer, ByVal itag As Integer, ByVal Transparency As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

    ''' <summary>
    ''' Face is Long (64-bit in VB.NET), so Integer arguments widen implicitly here.
    ''' </summary>
    Function DrawOneSolidObject(ByVal ipw As Integer, ByVal r As Integer, ByVal Face As Long, ByVal tmpEdgeColor As Integer, ByVal tmpFillColor As Integer, ByVal itag As Integer, ByVal Transparency As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

    ''' <summary>
    ''' Unlike the other object methods, r is Long here.
    ''' </summary>
    Function DrawOneNLLinkObject(ByVal ipw As Integer, ByVal r As Long, ByVal lcolor As Integer, ByVal itag As Integer, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

    Function FinalizeObjectModel(ByVal ipw As Integer) As Boolean

    ''' <summary>
    ''' Optional defaults are fixed at the call site, so callers omitting Width and Transparency
    ''' pass 1 and 0.
    ''' </summary>
    Sub DrawLine(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal color As Integer, ByVal Thick As Integer, Optional ByVal Width As Single = 1, Optional ByVal Transparency As Double = 0)

    ''' <summary>
    ''' Arrays are reference types even when passed ByVal, so an implementation could change the
    ''' caller's elements. Trans is Integer here, whereas DrawLine's Transparency is Double.
    ''' </summary>
    Sub DrawNSided(ByVal ipw As Integer, ByVal NumPnts As Integer, ByVal x As Double(), ByVal y As Double(), ByVal z As Double(), ByVal FillColor As Integer, ByVal Trans As Integer, ByVal SamePlane As Boolean)


    Sub DrawNSidedForTriangles(ByVal ipw As Integer, ByVal NumPnts As Integer, ByVal x As Double(), ByVal y As Double(), ByVal z As Double(), ByVal FillColor As Integer, ByVal Trans As Integer)

    ''' <summary>
    ''' Every parameter is ByRef, so an implementation can overwrite the caller's variables. A
    ''' literal or property argument passes only a temporary copy.
    ''' </summary>
    Sub TinyDraw3D(ByRef ipw As Integer, ByRef NumberTinyNo As Integer, ByRef NumberTinyEl As Integer, ByRef RefineOrder As Integer, ByRef contours As Integer, ByRef EdgeColor As Integer, ByRef Tfactor As Integer, ByRef SuitableThickness As Single, Optional ByRef UseSameColorForEdges As Boolean = False, Optional ByRef ObjNo As Integer = 0, Optional ByRef ObjectType As Integer = 0, Optional ByRef DoSorting As Boolean = True, Optional ByVal MeshIt As Boolean = True)

    Sub DrawText(ByVal inText As String, ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal z2 As Single, ByVal Size As Single, ByVal Color As Integer, ByVal angle As Single, Optional ByVal Align As Char = "C"c, Optional ByVal VertAlign As Char = "C"c)


    Function DrawCircleX3D(ByVal ipw As Integer, ByVal cenx As Double, ByVal ceny As Double, ByVal radius As Single, ByVal startAngle As Single, ByVal sweepAngle As Single, ByVal Color As Integer, ByVal Tfactor As Integer, ByVal style As Integer, ByVal Width As Single, ByVal ShowEndCap As Integer, ByVal ShowingSelection As Boolean, ByVal ZEvevation As Double) As Boolean

    ''' <summary>
    ''' A structure's array fields stay Nothing until initialize is called.
    ''' </summary>
    Structure DXTriangle
        Dim x() As Single
        Dim y() As Single
        Dim z() As Single
        ''' <summary>
        ''' ReDim x(3) makes four elements, indices 0 through 3.
        ''' </summary>
        Sub initialize()
            ReDim x(3)
            ReDim y(3)
            ReDim z(3)
        End Sub
    End Structure

End Interface
