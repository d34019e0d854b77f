' Collects the drawing of one child window into graphics models that DirectX later buffers and
' shows. A pass runs in a fixed order. First, InitializeObjectModel either empties the window's
' dx, when view and limits still match the stored window state, or builds a new one around the
' centre of the structure, and then opens a first model. Next, the point, line and area methods
' filter each object by visibility, window and group and add points, lines, texts, triangles or
' meshes, with the line and area methods opening a new model per call through SetOneGraphicsModel.
' Last, FinalizeObjectModel rebuilds every model's buffers, sorts, redraws once and hands the
' window states back. All primitives go to the shared m_OneGraphicsModel, so the model opened last
' receives everything drawn after it, and TinyDraw3D reads the TinyNo and TinyEl arrays that
' FillTinyDraw must fill first.
Imports Microsoft.DirectX

Partial Public Class DirectXDraw
    Implements IDrawObjectModel

    ''' <summary>
    ''' Shared, so every DirectXDraw instance writes into the same current model. Each DrawSphere,
    ''' DrawPoint, DrawLine, DrawText, DrawNSided and TinyDraw3D call adds to whatever it holds, so
    ''' SetOneGraphicsModel must run first (directly or through InitializeObjectModel); otherwise
    ''' the With blocks act on Nothing and raise a NullReferenceException.
    ''' </summary>
    Private Shared m_OneGraphicsModel As GraphicsModel
    ''' <summary>
    ''' Instance property over the shared field: assigning it redirects the target of every later
    ''' draw call on all instances, not just on this one.
    ''' </summary>
    Public Property OneGraphicsModel() As GraphicsModel
        Get
            Return m_OneGraphicsModel
        End Get
        Set(ByVal Value As GraphicsModel)
            m_OneGraphicsModel = Value
        End Set
    End Property
    ''' <summary>
    ''' Creates a GraphicsModel named Name on the window's device, appends it to that window's model
    ''' list and makes it the current target. Each successful call adds a new model even when Name
    ''' repeats, so two segments with design ID 7 give two models both named Line7. When the window
    ''' or its dx is missing the current model is left as it was; any exception inside also yields
    ''' False.
    ''' </summary>
    Public Function SetOneGraphicsModel(ByVal ipw As Integer, ByVal Name As String, Optional ByVal DoNotUpdateDrawObjectModel As Boolean = False) As Boolean
        Dim gm As GraphicsModel
        Try
            Dim frm As ChildForm = xMdi.GetChildForm(ipw)
            If frm Is Nothing Then Return False
            If frm.dx Is Nothing Then Return False
            ' The flag is set False right here, so the model is always created and added.
            Dim DoAddMultiFrame As Boolean = False
            If Not DoAddMultiFrame Then
                gm = New GraphicsModel(Name, frm.dx.m_D3DDev)
                frm.dx.GraphicsObjects.Models.Add(gm)
            End If
            m_OneGraphicsModel = gm
            ' The draw methods pass False explicitly, so each of them also installs this instance
            ' as the window's DrawObjectModel.
            If DoNotUpdateDrawObjectModel = False Then frm.DrawObjectModel = Me
            ' These copies run on every call, so the window's symbol size, ortho view and aperture
            ' angle are refreshed from ws(ipw).Display each time a model is opened.
            frm.PerSymDim = frm.PerFontDim
            frm.orthoView = ws(ipw).Display.Orthoview
            frm.aperAngle = ws(ipw).Display.AperAngle
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Answers True unless all eight stored limits of the window's dx (four display bounds, four
    ''' maximum bounds) agree with ws.Display within an absolute 0.001; with no dx the answer is
    ''' True. Example: DisplayXmax 10.0 against XPmax 10.0004 differs by 0.0004 and counts as equal,
    ''' while 10.002 differs by 0.002 and makes the result True.
    ''' </summary>
    Public Function WindowLimitsChanged(ByVal chfrm As ChildForm, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean
        Dim WindowsLimitsChanged As Boolean = True
        Dim Tol As Double = 0.001
        With chfrm
            If Not .dx Is Nothing Then
                If _
                Math.Abs(.dx.DisplayXmax - ws.Display.XPmax) < Tol AndAlso _
                Math.Abs(.dx.DisplayYmax - ws.Display.YPmax) < Tol AndAlso _
                Math.Abs(.dx.DisplayXmin - ws.Display.XPmin) < Tol AndAlso _
                Math.Abs(.dx.DisplayYmin - ws.Display.YPmin) < Tol AndAlso _
                Math.Abs(.dx.MaxXmax - ws.Display.XMmax) < Tol AndAlso _
                Math.Abs(.dx.MaxYmax - ws.Display.YMmax) < Tol AndAlso _
                Math.Abs(.dx.MaxXmin - ws.Display.XMmin) < Tol AndAlso _
                Math.Abs(.dx.MaxYmin - ws.Display.YMmin) < Tol Then

                    WindowsLimitsChanged = False

                End If
            End If
        End With
        Return WindowsLimitsChanged
    End Function
    ''' <summary>
    ''' Returns True while the view held by the window's dx still matches ws.Display and False once
    ''' it does not; OrthoHasChanged carries that meaning as the code sets it. With no dx the result
    ''' stays True.
    ''' </summary>
    Public Function KeepExistingLimitsCheck(ByVal chfrm As ChildForm, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean
        Dim OrthoHasChanged As Boolean = True
        Dim PlanAngle As Double
        Dim ElevAngle As Double
        With chfrm
            If Not .dx Is Nothing Then
                ' OrthoView 0 is the only case where plan angle, elevation angle and aperture are
                ' compared; if the dx cannot report its angles the result is False.
                If .dx.OrthoView = 0 Then
                    If Not .dx.GetPlanAndElevAngleinDegrees(PlanAngle, ElevAngle) Then
                        OrthoHasChanged = False
                    Else
                        ' Angles count as equal within 1 degree: a stored plan angle of 30.0
                        ' against 30.8 passes, against 31.5 it fails. Only matching view code,
                        ' both angles in tolerance and an equal aperture jump to NotChanged; a
                        ' different aperture, or a ws Orthoview other than 0, falls through to
                        ' HasChanged.
                        If (ws.Display.Orthoview = .dx.OrthoView) Then
                            If (Math.Abs(PlanAngle - ws.Display.PlanAngle) > 1) Then
                                GoTo HasChanged
                            ElseIf (Math.Abs(ElevAngle - ws.Display.ElevAngle) > 1) Then
                                GoTo HasChanged
                            ElseIf (ws.Display.AperAngle = .dx.ApertureAngle) Then
                                GoTo NotChanged
                            End If
                        End If
' Both labels sit inside this Else branch, so the GoTo jumps only steer this one decision and
' leave the outer If structure intact.
HasChanged:
                        OrthoHasChanged = False
NotChanged:
                    End If
                Else
                    ' For the other view codes only the code itself is compared; angles and
                    ' aperture play no part.
                    If (ws.Display.Orthoview <> .dx.OrthoView) Then
                        OrthoHasChanged = False
                    End If
                End If
            End If
        End With
        Return OrthoHasChanged
    End Function
    ''' <summary>
    ''' Call this before the objects of window ipw are drawn. With KeepExistingLimits, and a view
    ''' and limits that still match the window state, the present dx is kept and only emptied.
    ''' Otherwise a new dx is built: the focus at the centre of the structure, the eye at the
    ''' window's camera distance along its plan and elevation angles (straight above for a plan or
    ''' elevation view). A first model is then opened for drawing and Refreshing is set until
    ''' FinalizeObjectModel. It returns False when the window is missing.
    ''' </summary>
    Public Function InitializeObjectModel(ByVal ipw As Integer, ByVal KeepExistingLimits As Boolean, ByVal Bubblesize As Double, ByVal MarginFact As Double, ByVal FontName As String, ByVal UseTransparency As Boolean, ByVal UseAntiAliasing As Boolean, ByVal UseNPatchTesselation As Boolean, ByVal FocusPointX As Double, ByVal FocusPointY As Double) As Boolean Implements IDrawObjectModel.InitializeObjectModel
        Dim frm As ChildForm = xMdi.GetChildForm(ipw)
        If frm Is Nothing Then Return False
        ' The drawing routines read the window states from the local copy, which
        ' FinalizeObjectModel hands back to the host.
        cSapDataStructures.GetWs()
        ' Every later read of window state in this method comes from w, taken after GetWs has
        ' refreshed the stored states.
        Dim w As SAP2000Form.WINDOWSTATEARRAY = OneWs(ipw)
        ' AndAlso keeps the order safe: both checks dereference .dx, so they run only after the
        ' Nothing test, and not at all when KeepExistingLimits is False.
        If Not frm.dx Is Nothing AndAlso KeepExistingLimits AndAlso KeepExistingLimitsCheck(frm, w) AndAlso Not WindowLimitsChanged(frm, w) Then
            ' Keeping the dx keeps its camera and limits; only the graphics objects of the
            ' previous pass are dropped.
            frm.dx.ClearGraphicsObjects()
        Else
            Dim s As SAP2000Form.STRUCTUREARRAY = cSapDataStructures.StructureSize
            ' Fallback chain for the camera distance: a stored value of 0 or less becomes twice
            ' the structure's diagonal (diagonal 50 gives 100), and if that is still 0 or less, as
            ' for a structure without extent, it becomes 1.
            Dim dist As Double = w.Display.CameraDistance
            If dist <= 0 Then dist = 2 * s.GetDiagonal()
            If dist <= 0 Then dist = 1
            ' The focus is the midpoint of the structure's bounding box on each axis, e.g. x from
            ' 0 to 20 gives 10.
            Dim focus As New Vector3(CSng((s.xMax + s.xMin) / 2), CSng((s.yMax + s.yMin) / 2), CSng((s.zMax + s.zMin) / 2))
            ' Window angles are stored in degrees while Math.Cos and Math.Sin take radians, so 90
            ' becomes about 1.5708.
            Dim p As Double = w.Display.PlanAngle * Math.PI / 180
            Dim e As Double = w.Display.ElevAngle * Math.PI / 180
            Dim aper As Double = w.Display.AperAngle * Math.PI / 180
            ' Unit vector from the plan angle around z and the elevation above the xy plane; its
            ' length is 1 because cos²e·(cos²p + sin²p) + sin²e = 1. Plan 90 with elevation 0
            ' gives (0, 1, 0); elevation 90 gives (0, 0, 1) up to rounding.
            Dim dir As New Vector3(CSng(Math.Cos(e) * Math.Cos(p)), CSng(Math.Cos(e) * Math.Sin(p)), CSng(Math.Sin(e)))
            ' Any non-zero Orthoview overrides the angles: the eye goes straight above the focus
            ' and the aperture is forced to 0.
            If w.Display.Orthoview <> 0 Then
                dir = New Vector3(0, 0, 1)
                aper = 0
            End If
            ' Eye = focus + dir × dist; focus (10, 5, 3) with dir (0, 0, 1) and dist 100 puts the
            ' eye at (10, 5, 103).
            Dim eye As New Vector3(CSng(focus.X + dir.X * dist), CSng(focus.Y + dir.Y * dist), CSng(focus.Z + dir.Z * dist))
            ' p goes in as the PlanAngle argument in radians, and the window's display and maximum
            ' limits go in unchanged, so a new dx starts with the limits that WindowLimitsChanged
            ' compares on the next pass.
            DefineNewDX(ipw, frm.dx, frm.picDX, w, eye, focus, dist, s, Bubblesize, aper, _
                        w.Display.XPmin, w.Display.XPmax, w.Display.YPmin, w.Display.YPmax, MarginFact, _
                        w.Display.XMmin, w.Display.XMmax, w.Display.YMmin, w.Display.YMmax, _
                        FocusPointX, FocusPointY, FontName, UseTransparency, UseAntiAliasing, UseNPatchTesselation, p)
        End If
        ' Refreshing stays True across all draw calls of this pass; FinalizeObjectModel clears it.
        frm.dx.Refreshing = True
        ' The first model is named "Model" & ipw, e.g. "Model2" for window 2, and its success
        ' decides the result.
        Return SetOneGraphicsModel(ipw, "Model" & ipw)
    End Function
    ''' <summary>
    ''' Replaces the caller's dx with a new one built from camera, structure bounds, limits and
    ''' display options; because dx is ByRef, the caller's variable ends up holding the new object.
    ''' </summary>
    Public Function DefineNewDX(ByVal ipw As Integer, ByRef dx As GraphicsDX, ByRef picdx As PictureBox, ByVal ws As SAP2000Form.WINDOWSTATEARRAY, ByVal eye As Microsoft.DirectX.Vector3, ByVal focus As Microsoft.DirectX.Vector3, ByVal InitialDistance As Double, ByVal StructureSize As SAP2000Form.STRUCTUREARRAY, ByVal bubblesize As Double, ByVal aper As Double, ByVal dXmin As Double, ByVal dXmax As Double, ByVal dYmin As Double, ByVal dYmax As Double, ByVal marginFact As Double, ByVal mXmin As Double, ByVal mXmax As Double, ByVal mYmin As Double, ByVal mYmax As Double, ByVal FocusPointX As Double, ByVal FocusPointY As Double, ByVal FontName As String, ByVal UseTransparency As Boolean, ByVal UseAntiAliasing As Boolean, ByVal UseNPatchTesselation As Boolean, ByVal PlanAngle As Double) As Boolean

        ' The old object is disposed before its reference is overwritten, so its resources are
        ' released at once rather than left to the garbage collector.
        If Not dx Is Nothing Then
            dx.Dispose()
            dx = Nothing
        End If

        ' Both the degree aperture from ws and the caller's aperture (radians, or 0 for ortho
        ' views) are handed over; the distance argument is InitialDistance × 10.
        dx = New GraphicsDX(ipw, picdx, eye, focus, ws.Display.Orthoview, ws.Display.AperAngle, InitialDistance * 10, 1, _
                            StructureSize.xMax, StructureSize.xMin, StructureSize.yMax, _
                            StructureSize.yMin, StructureSize.zMax, StructureSize.zMin, bubblesize, aper, dXmin, dXmax, dYmin, dYmax, marginFact, mXmin, mXmax, mYmin, mYmax, FocusPointX, FocusPointY, FontName, UseTransparency, UseAntiAliasing, UseNPatchTesselation, PlanAngle)
    End Function
    ''' <summary>
    ''' Closes a drawing pass opened by InitializeObjectModel: rebuilds the buffers of each model,
    ''' prepares sorting, clears Refreshing, redraws once and returns window states to the host.
    ''' Returns False without changes when the window or its dx is missing.
    ''' </summary>
    Public Function FinalizeObjectModel(ByVal ipw As Integer) As Boolean Implements IDrawObjectModel.FinalizeObjectModel
        Dim frm As ChildForm = xMdi.GetChildForm(ipw)
        If frm Is Nothing Then Return False
        If frm.dx Is Nothing Then Return False
        ' The animation button's visibility is captured here and put back at the end, whatever the
        ' steps in between do to it.
        Dim Animating As Boolean = xApplication.MDIMe.cmdAnimation.Visible

        'note that this calls are not performed at a form level to allow a single (by document instead of form) handling of these events,
        'They might be set to True or false at a global level ...
        Microsoft.DirectX.Direct3D.Device.IsUsingEventHandlers = False

        ' The progress bar gets one step per model, matching the single PercentUpdate in each pass
        ' of the loop below.
        xMdi.PercentStart(frm.dx.GraphicsObjects.Models.Count, "Finalizing ...")
        frm.dx.GraphicsObjects.DoRefreshBufferAll = False
        Dim i As Integer
        ' Because the flag is cleared just above, the per-model branch is the one that runs.
        If frm.dx.GraphicsObjects.DoRefreshBufferAll Then
            With frm.dx
                .GraphicsObjects.RefreshBufferInOne(.m_D3DDev)
            End With
        Else
            'refresh all graphic objects buffers
            For i = 0 To frm.dx.GraphicsObjects.Models.Count - 1
                ' Each model rebuilds its line and triangle buffers and recomputes its extents;
                ' this covers every model that SetOneGraphicsModel added during the pass.
                frm.dx.GraphicsObjects.Models.Item(i).Lines.RefreshBuffer()
                frm.dx.GraphicsObjects.Models.Item(i).Triangles.RefreshBuffer()
                frm.dx.GraphicsObjects.Models.Item(i).FindMaxMin()
                xMdi.PercentUpdate()
            Next
        End If
        xMdi.PercentEnd()

        ' Sorting runs only after all buffers are rebuilt, so it sees the final content of every
        ' model.
        frm.dx.PrepareSortedList(True, True)

        'meshes are better handled at global document level sin e they don't move
        'just be efficient when updating them...
        Microsoft.DirectX.Direct3D.Device.IsUsingEventHandlers = True
        'Note that during refresh, refreshing is set to true to avoid requests to refresh
        'by other event handlers, now that all is complete, call refresh once
        frm.dx.Refreshing = False
        With frm.dx
            ' Every pan offset is zero, so the view stays where it is while the window redraws.
            .PerformPan(frm.picDX, 0, 0, 0, 0, 0, 0)
        End With
        ' Hands the window states back to the host, including ItemShow switches changed during
        ' drawing.
        cSapDataStructures.SetWs()
        xApplication.MDIMe.cmdAnimation.Visible = Animating
        Return True
    End Function
    'Line elements
    Public Function DrawOneLineObject(ByVal ipw As Integer, ByVal obj As Integer, ByVal seg As Integer, ByVal lcolor As Integer, ByVal itag As Integer, ByVal Transparency As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean Implements IDrawObjectModel.DrawOneLineObject
        If xApplication.ProgramForRelease Then
            ' In release builds any runtime error jumps to GeneralExit, which returns False and
            ' skips the remaining steps.
            On Error GoTo GeneralExit
        End If
        Dim elmno As Integer
        Dim designID As Integer
        Dim dj1 As Double
        Dim dj2 As Double
        Dim yje As Double
        Dim IsCable As Boolean
        Dim cableelemini As Integer
        Dim cableflag As Integer = 0
        Dim d(1) As Double
        Dim eleminc As Integer
        Dim mx As Integer
        Dim tObj As SAP2000Form.S_LINEOBJECTS
        Dim ii As Integer
        Dim c1 As Integer
        Dim c2 As Integer
        Dim Length As Double
        Dim alpha As Double
        Dim cc As Integer
        Dim Alpha1 As Double
        Dim Beta1 As Double
        Dim Alpha2 As Double
        Dim Beta2 As Double
        Dim cX1 As Double
        Dim cy1 As Double
        Dim cZ1 As Double
        Dim cX2 As Double
        Dim cy2 As Double
        Dim cZ2 As Double
        Dim X1 As Double
        Dim Y1 As Double
        Dim Z1 As Double
        Dim X2 As Double
        Dim Y2 As Double
        Dim Z2 As Double
        Dim i As Double
        Dim TrueTransparency As Integer
        ' VB gives <> precedence over And, so the first test reads PlotElements And
        ' (AnalysisModelReady <> 0); the cable search runs only for itag 1 and a real segment.
        If (cSapDataStructures.ws(ipw).PlotElements And cSapDataStructures.AnalysisModelReady <> 0) AndAlso (itag = 1 And seg > 0) Then
            tObj = LineObjects(obj)
            ' Only cables not modelled with frames get cableflag 1. The loop stops at the first
            ' element whose control-point range c1..c2 covers both seg and seg + 1, and c1 then
            ' still holds that element's first control point.
            If tObj.LineType = 2 And Not LineObjects(obj).CableData.ModelUsingFrames Then
                cableflag = 1
                ReDim d(1)
                For ii = 1 To LineObjects(obj).nelm
                    tObj = LineObjects(obj)
                    cDraw.GetCableElementEndCPoints(tObj.elm1 + ii - 1, c1, c2)
                    If c1 <= seg And c2 >= seg + 1 Then
                        cableelemini = tObj.elm1 + ii - 1
                        Exit For
                    End If
                Next ii
                ' Control-point steps per element: 11 control points over 5 elements give (11 − 1)
                ' / 5 = 2.
                eleminc = CInt((LineObjects(obj).cpoints - 1) / LineObjects(obj).nelm)
            End If
        End If

        ' Opacity on a 0–255 scale: Transparency 0 gives 255, 0.25 gives CInt(191.25) = 191, and 1
        ' gives 0.
        TrueTransparency = CInt((1 - Transparency) * 255)
        ' Types 0 and 1 obey the frame switch, 2 the cable switch and 3 the tendon switch; any
        ' other type skips this test.
        Select Case LineObjects(obj).LineType
            Case 0, 1
                If Not cSapDataStructures.ws(ipw).ItemShow.LineShowFrame Then
                    Return False
                End If
            Case 2
                If Not cSapDataStructures.ws(ipw).ItemShow.LineShowCable Then
                    Return False
                End If
            Case 3
                If Not cSapDataStructures.ws(ipw).ItemShow.LineShowTendon Then
                    Return False
                End If
        End Select
        If Not LineObjects(obj).inwindow(ipw) Then
            Return False
        End If
        'Now select line elements according to their group
        If Not InActiveGroup(ipw, obj, 2) Then
            Return False
        End If
        'Code for linelabeled
        designID = LineObjects(obj).DesignID
        'code to take into account fill codes
        Dim icolor As Integer = lcolor
        ' Color types 2 to 4 replace the given color with the object's own color, except for itag
        ' 2 and while duplicates are displayed.
        If itag <> 2 And Not DisplayingDuplicates Then
            If cSapDataStructures.ws(ipw).ItemShow.colortype > 1 And cSapDataStructures.ws(ipw).ItemShow.colortype < 5 Then
                icolor = ObjectColor(ipw, 2, obj)
            End If
        End If

        'convert x,y,z from source coords to global coords and determine if it is in window
        If seg = 0 Then
            FillXAs(ipw, 2, obj, itag, cSapDataStructures.ws(ipw), False)
        Else
            'determine coordinates of the end points is present coordinate system and get the corresponding
            'end to end vector
            'Get Starting Point
            dj1 = LineObjects(obj).cpoint(seg).x
            dj2 = LineObjects(obj).cpoint(seg).y
            yje = LineObjects(obj).cpoint(seg).z
            cDraw.CoordinatesGet2(dj1, dj2, yje, PresentCoordSystem, 0, 0, cX1, cy1, cZ1)
            ' With itag 1 each end is moved by its displacement times ScaleFactor. A cable adds
            ' the displacement read at its element position to the raw control point and converts
            ' again; any other line adds the Vect value of the element's end point after
            ' conversion.
            If itag = 1 Then
                If cableflag > 0 Then
                    dj1 = LineObjects(obj).cpoint(seg).x
                    dj2 = LineObjects(obj).cpoint(seg).y
                    yje = LineObjects(obj).cpoint(seg).z
                    ' Position inside the cable element, counted from its first control point in
                    ' units of eleminc: seg 5, c1 3 and eleminc 2 give 1.0 here and (5 − 3 + 1) /
                    ' 2 = 1.5 for the far end below.
                    d(1) = (seg - c1) / CDbl(eleminc)
                    cReadSAP.ReadFrameDispAllOne(cableelemini, 2, 1, d, False)
                    dj1 = dj1 + ResponseDisps(1, 1).x * ScaleFactor
                    dj2 = dj2 + ResponseDisps(1, 1).y * ScaleFactor
                    yje = yje + ResponseDisps(1, 1).z * ScaleFactor
                    cDraw.CoordinatesGet2(dj1, dj2, yje, PresentCoordSystem, 0, 0, cX1, cy1, cZ1)
                Else
                    ' Segment seg maps to line element elm1 + seg − 1, so seg 1 is the object's
                    ' first element.
                    elmno = LineElement(LineObjects(obj).elm1 + seg - 1).point(1)
                    cX1 = cX1 + Vect(elmno).x * ScaleFactor
                    cy1 = cy1 + Vect(elmno).y * ScaleFactor
                    cZ1 = cZ1 + Vect(elmno).z * ScaleFactor
                End If
            End If
            cDraw.SetProjectedCoor(ipw, cX1, cy1, cZ1, xa, ya, za, Ha, ws)
            dj1 = LineObjects(obj).cpoint(seg + 1).x
            dj2 = LineObjects(obj).cpoint(seg + 1).y
            yje = LineObjects(obj).cpoint(seg + 1).z
            cDraw.CoordinatesGet2(dj1, dj2, yje, PresentCoordSystem, 0, 0, cX2, cy2, cZ2)
            If itag = 1 Then
                If cableflag > 0 Then
                    dj1 = LineObjects(obj).cpoint(seg + 1).x
                    dj2 = LineObjects(obj).cpoint(seg + 1).y
                    yje = LineObjects(obj).cpoint(seg + 1).z
                    d(1) = (seg - c1 + 1) / CDbl(eleminc)
                    cReadSAP.ReadFrameDispAllOne(cableelemini, 2, 1, d, False)
                    dj1 = dj1 + ResponseDisps(1, 1).x * ScaleFactor
                    dj2 = dj2 + ResponseDisps(1, 1).y * ScaleFactor
                    yje = yje + ResponseDisps(1, 1).z * ScaleFactor
                    cDraw.CoordinatesGet2(dj1, dj2, yje, PresentCoordSystem, 0, 0, cX2, cy2, cZ2)
                Else
                    elmno = LineElement(LineObjects(obj).elm1 + seg - 1).point(2)
                    cX2 = cX2 + Vect(elmno).x * ScaleFactor
                    cy2 = cy2 + Vect(elmno).y * ScaleFactor
                    cZ2 = cZ2 + Vect(elmno).z * ScaleFactor
                End If
            End If
            cDraw.SetProjectedCoor(ipw, cX2, cy2, cZ2, xb, yb, zb, Hb, ws)
        End If
        'now actually draw the element
        '==============================================================
        '================ only implementation change to frames ========
        If (cSapDataStructures.ws(ipw).PlotType = 2 Or cSapDataStructures.ws(ipw).PlotType = 11) And cSapDataStructures.ws(ipw).MemberForce.DEFORMED Then
            If seg = 0 Then
                elmno = LineObjects(obj).point(1)
                X1 = PointObjects(elmno).x + Vect(elmno).x * ScaleFactor
                Y1 = PointObjects(elmno).y + Vect(elmno).y * ScaleFactor
                Z1 = PointObjects(elmno).z + Vect(elmno).z * ScaleFactor
                elmno = LineObjects(obj).point(2)
                X2 = PointObjects(elmno).x + Vect(elmno).x * ScaleFactor
                Y2 = PointObjects(elmno).y + Vect(elmno).y * ScaleFactor
                Z2 = PointObjects(elmno).z + Vect(elmno).z * ScaleFactor
            Else
                If cableflag <= 0 Then
                    elmno = LineElement(LineObjects(obj).elm1 + seg - 1).point(1)
                    X1 = PointElement(elmno).x + Vect(elmno).x * ScaleFactor
                    Y1 = PointElement(elmno).y + Vect(elmno).y * ScaleFactor
                    Z1 = PointElement(elmno).z + Vect(elmno).z * ScaleFactor
                    elmno = LineElement(LineObjects(obj).elm1 + seg - 1).point(2)
                    X2 = PointElement(elmno).x + Vect(elmno).x * ScaleFactor
                    Y2 = PointElement(elmno).y + Vect(elmno).y * ScaleFactor
                    Z2 = PointElement(elmno).z + Vect(elmno).z * ScaleFactor
                End If
            End If
            If seg = 0 Or cableflag <= 0 Then
                cDraw.SetProjectedCoor(ipw, X1, Y1, Z1, xa, ya, za, i, ws)
                cDraw.SetProjectedCoor(ipw, X2, Y2, Z2, xb, yb, zb, i, ws)
            End If
        End If
        '=================================================================
        SetOneGraphicsModel(ipw, "Line" & designID, False)
        ' In model-build plot type with extrusion on, the object is drawn once (extruded for type
        ' 0, as a plain line otherwise). The early return then skips shrink, labels and every
        ' display below.
        If cSapDataStructures.ws(ipw).PlotType = 0 Then  ' MainControlMode condition added so the box is displayed properly in model build mode
            If (cSapDataStructures.ws(ipw).ItemShow.Extrude And Not DrawSelectedObjects And (MainControlMode <> 0)) Then
                ' With Thick l,we no longer can use the tiny buffer as it cannot
                'accomodate lines that are not visible ...
                cSapDataStructures.TinyColor = icolor
                If LineObjects(obj).LineType = 0 Then
                    cTinySect.ExtrudeLineObject(ws, ipw, obj, seg, icolor, TrueTransparency, False)

                Else
                    ' When thick lines are not possible the 3D DrawLine is used; otherwise
                    ' DrawWideLine receives only the x and y values.
                    If DrawingWithThickLinePossible = False Then
                        DrawLine(ipw, xa, ya, za, xb, yb, zb, icolor, 0, SuitableScreenLineThickness)
                    Else
                        DrawWideLine(xa, ya, xb, yb, icolor, 0, SuitableScreenLineThickness, 0)
                    End If
                End If
                Return False
            End If
        End If
        If cSapDataStructures.ws(ipw).ItemShow.shrink Then
            ShrinkObject(ipw, ShrinkFact, 2, xa, ya, xb, yb, xc, yc, xd, yd, Ha, Hb, Hc, Hd)
        End If

        ' tzviewcorrectt is True while this object's parts are drawn and is set back to False once
        ' they are done.
        tzviewcorrectt = True
        'draw line object
        If Not DrawSelectedObjects Then
            If cSapDataStructures.ws(ipw).DisplayMode = 12 Then cDisplay.DisplayStuff(12, ipw, obj, seg)
            ' Force diagrams show for PlotType 2, or PlotType 11 while the saved plot type is 2,
            ' and only with member force element 1; the plain line here uses lcolor, not the
            ' fill-code color.
            If ((cSapDataStructures.ws(ipw).PlotType = 2) Or (cSapDataStructures.ws(ipw).PlotType = 11 And savws.PlotType = 2)) And cSapDataStructures.ws(ipw).MemberForce.Element = 1 Then
                DrawForceDiagrams(ipw, obj, seg)           'Draw Force or Stress Diagrams depending on what's asked
                DrawLine(ipw, xa, ya, za, xb, yb, zb, lcolor, 0)
            End If
            'Draw line contour
            If cSapDataStructures.ws(ipw).PlotType = 13 Then
                ' Both entries of Pt get the same energy value before LineContours runs.
                Pt(1) = LineEnergy(obj)
                Pt(2) = LineEnergy(obj)
                LineContours(ipw, obj)
                DrawEnergyValues(ipw, obj, "LineObject")
            End If
            If cSapDataStructures.ws(ipw).DisplayMode = 202 Then cDisplay.DisplayStuff(202, ipw, obj, 0)
            ' Code 203 also draws whenever the LinePins switch is on; each other code draws only
            ' when DisplayMode equals that exact value.
            If cSapDataStructures.ws(ipw).DisplayMode = 203 Or cSapDataStructures.ws(ipw).ItemShow.LinePins Then cDisplay.DisplayStuff(203, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 225 Then DrawHinges(ipw, obj)
            If cSapDataStructures.ws(ipw).DisplayMode = 217 Then cDisplay.DisplayStuff(217, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 218 Then cDisplay.DisplayStuff(218, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 211 Then cDisplay.DisplayStuff(211, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 222 Then cDisplay.DisplayStuff(222, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 209 Then cDisplay.DisplayStuff(209, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 213 Then cDisplay.DisplayStuff(213, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 214 Then cDisplay.DisplayStuff(214, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 216 Then cDisplay.DisplayStuff(216, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 219 Then cDisplay.DisplayStuff(219, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 220 Then cDisplay.DisplayStuff(220, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 223 Then cDisplay.DisplayStuff(223, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 224 Then cDisplay.DisplayStuff(224, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 226 Then cDisplay.DisplayStuff(226, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 227 Then cDisplay.DisplayStuff(227, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 901 Then cDisplay.DisplayStuff(901, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 903 Then cDisplay.DisplayStuff(903, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 904 Then cDisplay.DisplayStuff(904, ipw, obj, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 902 Then cDisplay.DisplayStuff(902, ipw, obj, 0)

        End If
        ' With line contours off, an analysed object drawn with itag 1 is shown deformed; anything
        ' else becomes a straight line.
        If Not cSapDataStructures.ws(ipw).DisplayLineContours Then
            If LineObjects(obj).sanalysis > 0 And itag = 1 And Not DrawSelectedObjects Then
                DrawDeformedFrameObject(ipw, obj, icolor, 0, TrueTransparency)
            Else
                If DrawingWithThickLinePossible = False Then
                    DrawLine(ipw, xa, ya, za, xb, yb, zb, icolor, 0, SuitableScreenLineThickness)
                Else
                    DrawWideLine(xa, ya, xb, yb, icolor, 0, SuitableScreenLineThickness, 0)
                End If
            End If
            ' And binds tighter than Or, so hinges draw for case type 2, or for type 8 only while
            ' DisplayNLHingeStatus is set, and in both cases only when FrameHingeAssignDimed
            ' holds.
            If (cSapDataStructures.ws(ipw).PlotType = 1 Or cSapDataStructures.ws(ipw).PlotType = 11) And cSapDataStructures.ws(ipw).DeformedShape.casetype = 0 Then
                If (AnalysisCase(cSapDataStructures.ws(ipw).DeformedShape.casenumber).casetype = 2 Or _
                AnalysisCase(cSapDataStructures.ws(ipw).DeformedShape.casenumber).casetype = 8 And DisplayNLHingeStatus) AndAlso FrameHingeAssignDimed Then DrawHinges(ipw, obj)
            End If
        End If
        '=================================================================
        'draw element identification in elements mode only
        If Not DrawSelectedObjects Then
            ' Labels and sections are skipped while only selected objects are drawn.
            If cSapDataStructures.ws(ipw).ItemShow.LineIDs Then cDisplay.DisplayStuff(52, ipw, obj, 0)
            'draw frame object's section name
            If cSapDataStructures.ws(ipw).ItemShow.LineSections Or cSapDataStructures.ws(ipw).DisplayMode = 201 Then cDisplay.DisplayStuff(201, ipw, obj, 0)
            'display SAP2000 design section
            If cSapDataStructures.ws(ipw).ItemShow.LineSections Or cSapDataStructures.ws(ipw).DisplayMode = 251 Then cDisplay.DisplayStuff(251, ipw, obj, 0)
            ' The LineSections switch alone triggers codes 201, 251 and 252 together.
            If cSapDataStructures.ws(ipw).ItemShow.LineSections Or cSapDataStructures.ws(ipw).DisplayMode = 252 Then cDisplay.DisplayStuff(252, ipw, obj, 0) 'used to be line section (invalid specs)
            'draw line axes if needed
            If cSapDataStructures.ws(ipw).ItemShow.LineAxes Or cSapDataStructures.ws(ipw).DisplayMode = 204 Then cDisplay.DisplayStuff(204, ipw, obj, 0)
            'draw line offsets
            If cSapDataStructures.ws(ipw).ItemShow.LineRigidEnds Or cSapDataStructures.ws(ipw).DisplayMode = 205 Then cDisplay.DisplayStuff(205, ipw, obj, 0)
            'Draw line segment divisions
            If cSapDataStructures.ws(ipw).ItemShow.LineSegments Or cSapDataStructures.ws(ipw).DisplayMode = 207 Then cDisplay.DisplayStuff(207, ipw, obj, 0)
        End If
        tzviewcorrectt = False
' Normal flow also passes through this label, so both the error path and the normal path end in
' the same Return False.
GeneralExit:
        Return False
    End Function
    'point elements
    Public Function DrawOnePointObject(ByVal ipw As Integer, ByVal r As Integer, ByVal color As Integer, ByVal symbol As String, ByVal itag As Integer, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean Implements IDrawObjectModel.DrawOnePointObject
        If NonPwPbIsDrawing Then Exit Function
        ' Under the point tool the window's ItemShow switches are changed in place, so points
        ' become visible and shown for later calls as well.
        If CurrentTool = "PointTool" Then cSapDataStructures.ws(ipw).ItemShow.pointInvisible = False

        If CurrentTool = "PointTool" Then _
      cSapDataStructures.ws(ipw).ItemShow.pointShow = True

        If itag <> 2 And Not DisplayingDuplicates Then
            If cSapDataStructures.ws(ipw).ItemShow.colortype > 1 And cSapDataStructures.ws(ipw).ItemShow.colortype < 5 Then
                ' Color types 2 to 4 replace the given color with the point's own color, except
                ' for itag 2 and while duplicates are displayed.
                color = cDraw.ObjectColor(ipw, 1, r)
            End If
        End If

        Dim isVisible As Integer
        Dim TrueDraw As Integer = 0
        Dim TrueDrawPunch As Integer = 0
        ' For r > 0, punch results (PlotType 17) and fatigue results (PlotType 20) can recolor the
        ' point from a finished envelope and force the dot to be drawn once results exist.
        If r > 0 Then
            Select Case cSapDataStructures.ws(ipw).PlotType
                Case 17
                    If PunchAPIResultsAvailable Then
                        If PunchAPIEnvelopes(r).Done Then color = PunchAPIEnvelopes(r).color
                        TrueDraw = -1
                    End If
                    Exit Select
                Case 20
                    If FatigueAPIResultsAvailable Then
                        If FatigueAPIEnvelopes(r).Done Then color = FatigueAPIEnvelopes(r).color
                        TrueDrawPunch = -1
                    End If
            End Select
        End If

        ' These tests come after the envelope lookups, so a hidden point, or one outside the
        ' window, not alive or in an inactive group, has its color computed but is not drawn.
        If Not cSapDataStructures.ws(ipw).ItemShow.pointShow Then Exit Function
        If Not PointObjects(r).inwindow(ipw) Then Exit Function 'stays in window
        If Not PointObjects(r).alive Then Exit Function 'for ploting in each step
        If Not InActiveGroup(ipw, r, 1) Then Exit Function

        FillXAs(ipw, 1, r, itag, cSapDataStructures.ws(ipw), False)
        tzviewcorrectt = True
        If symbol = "DOT" Then
            isVisible = 0
            If Not cSapDataStructures.ws(ipw).ItemShow.pointInvisible Then isVisible = -1
            ' Each flag is 0 or −1 and their Or is nonzero when any is set, so a dot hidden by
            ' pointInvisible is still drawn when punch or fatigue results exist.
            If (isVisible Or TrueDraw Or TrueDrawPunch) Then
                ' cDraw.DrawPoint takes the window and two values, unlike this class's
                ' four-argument DrawPoint.
                cDraw.DrawPoint(ipw, xa, ya, color)
            End If
        End If
        If symbol = "CROSS" Then
            DrawCross(ipw, xa, ya, color)
        End If
        Dim lc As Integer
        If Not DrawSelectedObjects Then
            If cSapDataStructures.ws(ipw).ItemShow.pointIDs Then
                'display object IDs
                cDisplay.DisplayStuff(51, ipw, r, 0)
            End If
            'DrawPoint displays
            If cSapDataStructures.ws(ipw).ItemShow.pointConstraints Or cSapDataStructures.ws(ipw).DisplayMode = 102 Then cDisplay.DisplayStuff(102, ipw, r, 0)
            If cSapDataStructures.ws(ipw).ItemShow.pointMasses Or cSapDataStructures.ws(ipw).DisplayMode = 104 Then cDisplay.DisplayStuff(104, ipw, r, 0)
            If cSapDataStructures.ws(ipw).ItemShow.pointMasses Or cSapDataStructures.ws(ipw).DisplayMode = 106 Then cDisplay.DisplayStuff(106, ipw, r, 0)
            If cSapDataStructures.ws(ipw).ItemShow.pointAxes Or cSapDataStructures.ws(ipw).DisplayMode = 105 Then cDisplay.DisplayStuff(105, ipw, r, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 108 Then cDisplay.DisplayStuff(108, ipw, r, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 109 Then cDisplay.DisplayStuff(109, ipw, r, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 11 Then cDisplay.DisplayStuff(11, ipw, r, 0)
            If cSapDataStructures.ws(ipw).DisplayMode = 30 Then cDisplay.DisplayStuff(30, ipw, r, 0)
            'draw joint loads
            If cSapDataStructures.ws(ipw).DisplayMode = 12 And cSapDataStructures.ws(ipw).DisplayInteger(3) Then
                ' DisplayInteger(2) = 4 draws the assembled loads of every coordinate-system slot
                ' from 1 to NumberCoordSystems + 1; any other value draws slot 1 only.
                If cSapDataStructures.ws(ipw).DisplayInteger(2) <> 4 Then
                    If JFLoadAsmbld(r, 1).LoadExists Then
                        cDraw.DrawJointLoads(ipw, JFLoadAsmbld(r, 1).F, r, ac.Texts, 1, 1)
                    End If
                Else
                    For lc = 1 To NumberCoordSystems + 1
                        If JFLoadAsmbld(r, lc).LoadExists Then
                            cDraw.DrawJointLoads(ipw, JFLoadAsmbld(r, lc).F, r, ac.Texts, 1, lc)
                        End If
                    Next lc
                End If
            ElseIf cSapDataStructures.ws(ipw).DisplayMode = 12 And cSapDataStructures.ws(ipw).DisplayType = 9 Then
                If NumberJFLoadShUFs > 0 Then
                    If JFLoadAsmbld(r, 1).LoadExists Then
                        cDraw.DrawJointLoads(ipw, JFLoadAsmbld(r, 1).F, r, ac.Texts, 1, 1)
                    End If
                End If
            End If
            ' Reaction plots (element 3 or 8 under PlotType 2) end here after resetting
            ' tzviewcorrectt, so restraints and springs are not drawn over the reactions.
            If cSapDataStructures.ws(ipw).PlotType = 2 And (cSapDataStructures.ws(ipw).MemberForce.Element = 3 Or cSapDataStructures.ws(ipw).MemberForce.Element = 8) Then
                DrawJointReactions(ipw, r, ac.Texts, False)
                tzviewcorrectt = False
                Exit Function
            End If
        End If
        ' Restraints and springs draw when their switch is on or when DisplayMode names them.
        If Not DrawSelectedObjects Then
            If cSapDataStructures.ws(ipw).ItemShow.pointRestraints Or cSapDataStructures.ws(ipw).DisplayMode = 101 Then cDisplay.DisplayStuff(101, ipw, r, 0)
            'draw point springs
            If cSapDataStructures.ws(ipw).ItemShow.pointSprings Or cSapDataStructures.ws(ipw).DisplayMode = 103 Then cDisplay.DisplayStuff(103, ipw, r, 0)
        End If
        tzviewcorrectt = False
    End Function
    'area elements
    Public Function DrawOneAreaObject(ByVal ipw As Integer, ByVal r As Integer, ByVal tmpEdgeColor As Integer, ByVal tmpFillColorPos As Integer, ByVal tmpFillColorNeg As Integer, ByVal itag As Integer, ByVal Transparency As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean Implements IDrawObjectModel.DrawOneAreaObject
        Dim inp As Boolean
        Dim tNumberNodes As Integer
        Dim infill As Boolean
        Dim outedge As Boolean
        Dim draft As Integer
        Dim TrueTransparency As Integer
        ' Same 0–255 opacity as for lines: Transparency 0.4 gives 153.
        TrueTransparency = CInt((1 - Transparency) * 255)
        If Not cSapDataStructures.ws(ipw).ItemShow.AreaShow Then Exit Function
        If Not AreaObjects(r).inwindow(ipw) Then Exit Function
        If Not InActiveGroup(ipw, r, 3) Then Exit Function
        'code to take into account fill codes
        Dim iColorEdge As Integer = tmpEdgeColor
        Dim iColorPos As Integer = tmpFillColorPos
        Dim iColorNeg As Integer = tmpFillColorNeg
        If itag <> 2 And Not DisplayingDuplicates Then
            ' Color types 2 to 4 give edge, positive fill and negative fill the object's single
            ' color.
            If cSapDataStructures.ws(ipw).ItemShow.colortype > 1 And cSapDataStructures.ws(ipw).ItemShow.colortype < 5 Then
                iColorPos = ObjectColor(ipw, 3, r)
                iColorNeg = iColorPos
                iColorEdge = iColorPos
            End If
        End If
        ' With neither fill nor extrusion shown, the edge takes the positive fill color.
        If (Not cSapDataStructures.ws(ipw).ItemShow.AreaFill) And (Not cSapDataStructures.ws(ipw).ItemShow.Extrude) Then
            iColorEdge = iColorPos
        End If

        SetOneGraphicsModel(ipw, "Area" & r, False)
        ' The MainControlMode condition draws shadow extruded areas inside the window in model build mode
        If cSapDataStructures.ws(ipw).PlotType = 0 AndAlso (cSapDataStructures.ws(ipw).ItemShow.Extrude And Not DrawSelectedObjects And (MainControlMode <> 0)) Then
            cTinySect.TinyColor = iColorPos
            cDraw.DrawPoly(ipw, r, True, False, ac.ShadowLines, 0, itag, TrueTransparency, SuitableScreenAreaThickness, cSapDataStructures.ws(ipw))
            ExtrudeAreaObject(ipw, r, iColorPos, iColorNeg, iColorEdge, ShellSection(AreaObjects(r).prop).Thickness, TrueTransparency, False)
        Else
            ' Selected objects are outlined in the edge color with a line thickness of 0.
            If DrawSelectedObjects Then
                DrawPoly(ipw, r, True, False, iColorEdge, 0, itag, TrueTransparency, 0, cSapDataStructures.ws(ipw))
            End If
            infill = False
            ' itag 2 always fills. Otherwise filling needs three things: no selection drawing,
            ' none of the three contour displays, and a plot type other than 1 or 11.
            If itag = 2 Then
                infill = True
            End If
            If (Not DrawSelectedObjects And Not cSapDataStructures.ws(ipw).DisplayAreaContours And Not cSapDataStructures.ws(ipw).DisplayPlaneContours And Not cSapDataStructures.ws(ipw).DisplayAsolidContours And cSapDataStructures.ws(ipw).PlotType <> 1 And cSapDataStructures.ws(ipw).PlotType <> 11) Then
                infill = True
            End If

            If (infill) Then
                ' Fill colors and draft go through AreaObjectFillColor before DrawPoly, which uses
                ' the AreaEdge and AreaFill switches to decide outline and fill.
                AreaObjectFillColor(ipw, r, iColorPos, iColorNeg, draft, cSapDataStructures.PositiveShowing)
                outedge = CType(cSapDataStructures.ws(ipw).ItemShow.AreaEdge, Boolean)
                inp = CType(cSapDataStructures.ws(ipw).ItemShow.AreaFill, Boolean)
                DrawPoly(ipw, r, outedge, inp, iColorEdge, draft, itag, TrueTransparency, SuitableScreenAreaThickness, cSapDataStructures.ws(ipw))
            End If
            tzviewcorrectt = True
            If Not DrawSelectedObjects Then
                ' Each code draws only when DisplayMode equals that exact value.
                If cSapDataStructures.ws(ipw).DisplayMode = 13 Then cDisplay.DisplayStuff(13, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 302) Then cDisplay.DisplayStuff(302, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 304) Then cDisplay.DisplayStuff(304, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 305) Then cDisplay.DisplayStuff(305, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 306) Then cDisplay.DisplayStuff(306, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 307) Then cDisplay.DisplayStuff(307, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 308) Then cDisplay.DisplayStuff(308, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 310) Then cDisplay.DisplayStuff(310, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 311) Then cDisplay.DisplayStuff(311, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 312) Then cDisplay.DisplayStuff(312, ipw, r, 0)
                If (cSapDataStructures.ws(ipw).DisplayMode = 313) Then cDisplay.DisplayStuff(313, ipw, r, 0)
            End If
            If Not DrawSelectedObjects Then
                ' Thickness and axes draw when their switch is on or when DisplayMode names them;
                ' IDs depend on their switch alone.
                If cSapDataStructures.ws(ipw).ItemShow.AreaIDs Then cDisplay.DisplayStuff(53, ipw, r, 0)
                If cSapDataStructures.ws(ipw).ItemShow.AreaThicks Or cSapDataStructures.ws(ipw).DisplayMode = 301 Then cDisplay.DisplayStuff(301, ipw, r, 0)
                If cSapDataStructures.ws(ipw).ItemShow.AreaAxes Or cSapDataStructures.ws(ipw).DisplayMode = 303 Then cDisplay.DisplayStuff(303, ipw, r, 0)
            End If
            tzviewcorrectt = False
        End If
    End Function
    'solid elements
    Public Function DrawOneSolidObject(ByVal ipw As Integer, ByVal r As Integer, ByVal Face As Long, ByVal tmpEdgeColor As Integer, ByVal tmpFillColor As Integer, ByVal itag As Integer, ByVal Transparency As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean Implements IDrawObjectModel.DrawOneSolidObject
    End Function
    Public Function DrawOneNLLinkObject(ByVal ipw As Integer, ByVal r As Long, ByVal lcolor As Integer, ByVal itag As Integer, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean Implements IDrawObjectModel.DrawOneNLLinkObject
    End Function

    ''' <summary>
    ''' Adds a sphere to the current model; the optional offsets and rotations default to 0 and are
    ''' passed on as given.
    ''' </summary>
    Public Sub DrawSphere(ByVal radius1 As Single, ByVal slices As Integer, ByVal stacks As Integer, ByVal clr As Integer, Optional ByVal Ux As Single = 0, Optional ByVal UY As Single = 0, Optional ByVal Uz As Single = 0, Optional ByVal Rx As Single = 0, Optional ByVal Ry As Single = 0, Optional ByVal Rz As Single = 0)
        With m_OneGraphicsModel
            .Meshes.AddSphere(radius1, slices, stacks, clr, Ux, UY, Uz, Rx, Ry, Rz)
        End With
    End Sub
    ''' <summary>
    ''' Adds one point with its color to the current model.
    ''' </summary>
    Public Sub DrawPoint(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal clr As Integer)
        With m_OneGraphicsModel
            .Points.AddOne2dPoint(x1, y1, z1, clr)
        End With
    End Sub
    ''' <summary>
    ''' Adds one opaque two-vertex line to the current model. The color integer keeps red in its
    ''' lowest byte: FromArgb(&amp;HFF) reads as blue 255, and rebuilding it as (255, B, G, R) makes
    ''' it opaque red.
    ''' </summary>
    Public Sub DrawLine(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal color As Integer, ByVal Thick As Integer, Optional ByVal Width As Single = 1, Optional ByVal Transparency As Double = 0) Implements IDrawObjectModel.DrawLine
        Dim c As System.Drawing.Color
        Dim tcolor(2) As Integer
        Dim vx(2) As Single
        Dim vy(2) As Single
        Dim vZ(2) As Single

        c = System.Drawing.Color.FromArgb(color)
        c = System.Drawing.Color.FromArgb(255, c.B, c.G, c.R) 'I made the alpha 255 so line will be opaque

        'Sets the locations (in the order the arrrive) to the entry arrays  
        vx(1) = CSng(x1)
        vy(1) = CSng(y1)
        vZ(1) = CSng(z1)
        tcolor(1) = c.ToArgb

        vx(2) = CSng(x2)
        vy(2) = CSng(y2)
        vZ(2) = CSng(z2)
        tcolor(2) = c.ToArgb

        'Note that if color is -1 then color is being taken from vertex pair
        With m_OneGraphicsModel
            .Lines.AddLines(2, vx, vy, vZ, tcolor)
        End With
    End Sub
    ''' <summary>
    ''' Returns the direction of (xDiff, yDiff) in radians, from 0 up to but not including 2π. Axis
    ''' cases are set directly, so (0, −2) gives 3π/2, and when both are 0 the second test wins and
    ''' the result is 0. Off the axes Atan gives the reference angle, which is placed in its
    ''' quadrant: (−1, 1) gives π − π/4 = 3π/4 and (1, −1) gives 2π − π/4 = 7π/4.
    ''' </summary>
    Public Function CalCulateAngle2(ByVal xDiff As Double, ByVal yDiff As Double) As Double
        Dim PI As Double = Math.PI
        Dim alpha As Double
        If xDiff = 0 Then
            If yDiff >= 0 Then
                alpha = PI / 2
            Else
                alpha = PI / 2 * 3
            End If
        End If
        If yDiff = 0 Then
            If xDiff >= 0 Then
                alpha = 0
            Else
                alpha = PI
            End If
        End If
        If xDiff <> 0 And yDiff <> 0 Then
            alpha = Math.Atan((yDiff / xDiff))
            If xDiff > 0 And yDiff > 0 Then
                alpha = Math.Abs(alpha)
            ElseIf xDiff < 0 And yDiff > 0 Then
                alpha = PI - Math.Abs(alpha)
            ElseIf xDiff < 0 And yDiff < 0 Then
                alpha = PI + Math.Abs(alpha)
            Else
                alpha = 2 * PI - Math.Abs(alpha)
            End If
        End If
        Return alpha
    End Function

    ''' <summary>
    ''' Adds the text with both anchor points, size, color, angle and alignments to the current
    ''' model; both alignments default to "C".
    ''' </summary>
    Public Sub DrawText(ByVal inText As String, ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal z2 As Single, ByVal Size As Single, ByVal Color As Integer, ByVal angle As Single, Optional ByVal Align As Char = "C"c, Optional ByVal VertAlign As Char = "C"c) Implements IDrawObjectModel.DrawText
        With m_OneGraphicsModel
            .Texts.AddOneText(inText, x1, y1, z1, x2, y2, z2, Size, Color, angle, Align, VertAlign)
        End With
    End Sub
    'Code for area elements=============================================
    Public Sub DrawNSided(ByVal ipw As Integer, ByVal NumPnts As Integer, ByVal x As Double(), ByVal y As Double(), ByVal z As Double(), ByVal FillColor As Integer, ByVal Trans As Integer, ByVal SamePlane As Boolean) Implements IDrawObjectModel.DrawNSided
        'Tfactor: A Factor from 0-128 to represent the transparency of the tiny colors
        Dim ColorTransFactor As Integer    'the transparency factor that needs to be set to tiny colors
        Dim c As Color
        Dim cTiny As Color

        'Set the color for all the data to be entered
        '--------------------------------------------------------------
        c = Color.FromArgb(FillColor)
        ' Same byte swap as DrawLine, with Trans as alpha; this color feeds the mesh branch's
        ' vertex colors.
        c = Color.FromArgb(Trans, c.B, c.G, c.R)      'so alpha can be the combination of Tfactor and the colorTransFactor

        'Determine number of vertices and triangles to be created
        '--------------------------------------------------------------
        Dim NumVertex As Integer
        Dim NumTriangles As Integer

        ' Triangle count: 3 points give 1, and 4 points give 2 as a fan from point 1. More points
        ' are triangulated by cPoly.PolyTrianglesxy from x and y alone, which leaves the count in
        ' NumberPolyTriangles and the corners in PolyTriangle.
        Select Case NumPnts
            Case 0, 1, 2
                Exit Sub
            Case 3
                NumVertex = 3
                NumTriangles = 1
            Case 4
                NumVertex = 4
                NumTriangles = 2
            Case Else
                cPoly.PolyTrianglesxy(x, y, NumPnts)
                NumVertex = NumPnts
                NumTriangles = NumberPolyTriangles
        End Select

        'Set all the buffers ( vertexes, triangles, color) for vertices and triangles
        '--------------------------------------------------------------
        Dim vx() As Single
        Dim vy() As Single
        Dim vZ() As Single
        Dim tcolor() As Integer
        Dim triangleInput(,) As Integer
        ' Arrays are sized to the counts so indices 1 to NumVertex and 1 to NumTriangles are
        ' usable; index 0 is left empty.
        ReDim vx(NumVertex)
        ReDim vy(NumVertex)
        ReDim vZ(NumVertex)
        ReDim tcolor(NumVertex)
        ReDim triangleInput(NumTriangles, 3)

        Dim i As Integer
        For i = 1 To NumPnts
            vx(i) = CSng(x(i))
            vy(i) = CSng(y(i))
            vZ(i) = CSng(z(i))
            tcolor(i) = c.ToArgb
        Next
        'Set the array needed for the triangles creation
        '--------------------------------------------------------------
        Select Case NumPnts
            Case 3
                triangleInput(1, 1) = 1
                triangleInput(1, 2) = 2
                triangleInput(1, 3) = 3
            Case 4
                triangleInput(1, 1) = 1
                triangleInput(1, 2) = 2
                triangleInput(1, 3) = 3
                ' The quad split shares the diagonal 1–3: triangles (1, 2, 3) and (1, 3, 4).
                triangleInput(2, 1) = 1
                triangleInput(2, 2) = 3
                triangleInput(2, 3) = 4
            Case Else
                For i = 1 To NumberPolyTriangles
                    triangleInput(i, 1) = PolyTriangle(i).j1
                    triangleInput(i, 2) = PolyTriangle(i).j2
                    triangleInput(i, 3) = PolyTriangle(i).j3
                Next
        End Select

        cTiny = GetColorFromInteger(FillColor, 255)                     'tiny color does not use Trans \ alpha value

        If SamePlane Then

            'Triangles Creation
            '--------------------------------------------------------------
            Dim xvector() As IDrawObjectModel.DXTriangle
            Dim xvectorCount As Integer = NumTriangles
            Dim segment As Integer
            Dim ThreeLocationsArray(3) As Vector3
            ' Each triangle reads its three corners from the polygon's own points.
            ReDim xvector(xvectorCount)
            For segment = 1 To xvectorCount
                ' Arrays are reference types, so every entry points at the same three vertex
                ' arrays rather than at copies.
                xvector(segment).x = vx : xvector(segment).y = vy : xvector(segment).z = vZ
            Next
            For segment = 1 To xvectorCount
                With xvector(segment)
                    ' Corners are stored in reverse: ThreeLocationsArray(1) gets the third corner,
                    ' so an input triangle (a, b, c) is added as (c, b, a).
                    ThreeLocationsArray(3).x = .x(triangleInput(segment, 1))
                    ThreeLocationsArray(3).y = .y(triangleInput(segment, 1))
                    ThreeLocationsArray(3).z = .z(triangleInput(segment, 1))
                    ThreeLocationsArray(2).x = .x(triangleInput(segment, 2))
                    ThreeLocationsArray(2).y = .y(triangleInput(segment, 2))
                    ThreeLocationsArray(2).z = .z(triangleInput(segment, 2))
                    ThreeLocationsArray(1).x = .x(triangleInput(segment, 3))
                    ThreeLocationsArray(1).y = .y(triangleInput(segment, 3))
                    ThreeLocationsArray(1).z = .z(triangleInput(segment, 3))
                    ' For the reversed order GetPerpendicularVector returns the opposite of the
                    ' input triangle's normal, so negating it restores the normal of the original
                    ' order. All three vertices share it, and each triangle uses the opaque cTiny
                    ' color.
                    Dim perpVector As Vector3 = GetPerpendicularVector(ThreeLocationsArray(1).x, ThreeLocationsArray(1).y, ThreeLocationsArray(1).z, ThreeLocationsArray(2).x, ThreeLocationsArray(2).y, ThreeLocationsArray(2).z, ThreeLocationsArray(3).x, ThreeLocationsArray(3).y, ThreeLocationsArray(3).z)
                    perpVector.Normalize()
                    With m_OneGraphicsModel
                        .Triangles.AddOneTriangle(ThreeLocationsArray(1).x, ThreeLocationsArray(1).y, ThreeLocationsArray(1).z, _
                        ThreeLocationsArray(2).x, ThreeLocationsArray(2).y, ThreeLocationsArray(2).z, _
                         ThreeLocationsArray(3).x, ThreeLocationsArray(3).y, ThreeLocationsArray(3).z, _
                         -perpVector.X, -perpVector.Y, -perpVector.Z, -perpVector.X, -perpVector.Y, -perpVector.Z, -perpVector.X, -perpVector.Y, -perpVector.Z, _
                        cTiny.ToArgb, cTiny.ToArgb, cTiny.ToArgb)
                    End With
                End With
            Next

        Else

            'Meshes creation
            '--------------------------------------------------------------
            Dim meshIndex As Integer
            With m_OneGraphicsModel
                meshIndex = .Meshes.AddOneMesh(NumVertex, NumTriangles, triangleInput, _
                    vx, vy, vZ, _
                    tcolor, c.ToArgb, True)
                ' The mesh computes its own normals. The material takes the opaque fill color for
                ' ambient, alpha 128 for diffuse, and half of each channel for specular (200
                ' becomes 100).
                CType(.Meshes.CurrentMesh(meshIndex), Microsoft.DirectX.Direct3D.BaseMesh).ComputeNormals()
                Dim oMaterial As New Microsoft.DirectX.Direct3D.Material

                oMaterial.Ambient = Color.FromArgb(255, cTiny.B, cTiny.G, cTiny.R)
                oMaterial.Diffuse = Color.FromArgb(128, cTiny.B, cTiny.G, cTiny.R)
                oMaterial.Specular = Color.FromArgb(255, CInt(cTiny.B / 2.0), CInt(cTiny.G / 2.0), CInt(cTiny.R / 2.0))
                oMaterial.SpecularSharpness = 16

                .Meshes.Material = oMaterial
            End With
        End If

    End Sub
    ''' <summary>
    ''' Splits the polygon like DrawNSided but always adds separate flat triangles. Their color
    ''' comes from GetColorFromInteger with Trans, so transparency applies here, while DrawNSided's
    ''' triangle branch passes 255.
    ''' </summary>
    Public Sub DrawNSidedForTriangles(ByVal ipw As Integer, ByVal NumPnts As Integer, ByVal x As Double(), ByVal y As Double(), ByVal z As Double(), ByVal FillColor As Integer, ByVal Trans As Integer) Implements IDrawObjectModel.DrawNSidedForTriangles
        'Tfactor: A Factor from 0-128 to represent the transparency of the tiny colors
        Dim ColorTransFactor As Integer    'the transparency factor that needs to be set to tiny colors
        Dim c As Color

        'Set the color for all the data to be entered
        '--------------------------------------------------------------
        c = Color.FromArgb(FillColor)
        c = Color.FromArgb(Trans, c.B, c.G, c.R)      'so alpha can be the combination of Tfactor and the colorTransFactor

        'Determine number of vertices and triangles to be created
        '--------------------------------------------------------------
        Dim NumVertex As Integer
        Dim NumTriangles As Integer

        Select Case NumPnts
            Case 0, 1, 2
                Exit Sub
            Case 3
                NumVertex = 3
                NumTriangles = 1
            Case 4
                NumVertex = 4
                NumTriangles = 2
            Case Else
                cPoly.PolyTrianglesxy(x, y, NumPnts)
                NumVertex = NumPnts
                NumTriangles = NumberPolyTriangles
        End Select

        'Set all the buffers ( vertexes, triangles, color) for vertices and triangles
        '--------------------------------------------------------------
        Dim vx() As Single
        Dim vy() As Single
        Dim vZ() As Single
        Dim tcolor() As Integer
        Dim triangleInput(,) As Integer
        ReDim vx(NumVertex)
        ReDim vy(NumVertex)
        ReDim vZ(NumVertex)
        ReDim tcolor(NumVertex)
        ReDim triangleInput(NumTriangles, 3)

        Dim i As Integer
        For i = 1 To NumPnts
            vx(i) = CSng(x(i))
            vy(i) = CSng(y(i))
            vZ(i) = CSng(z(i))
            tcolor(i) = c.ToArgb
        Next
        'Set the array needed for the triangles creation
        '--------------------------------------------------------------
        Select Case NumPnts
            Case 3
                triangleInput(1, 1) = 1
                triangleInput(1, 2) = 2
                triangleInput(1, 3) = 3
            Case 4
                triangleInput(1, 1) = 1
                triangleInput(1, 2) = 2
                triangleInput(1, 3) = 3
                triangleInput(2, 1) = 1
                triangleInput(2, 2) = 3
                triangleInput(2, 3) = 4
            Case Else
                For i = 1 To NumberPolyTriangles
                    triangleInput(i, 1) = PolyTriangle(i).j1
                    triangleInput(i, 2) = PolyTriangle(i).j2
                    triangleInput(i, 3) = PolyTriangle(i).j3
                Next
        End Select

        c = GetColorFromInteger(FillColor, Trans)

        'Triangles Creation
        '--------------------------------------------------------------
        Dim segment As Integer
        Dim ThreeLocationsArray(3) As Vector3
        For segment = 1 To NumTriangles
            ' Same reversed corner storage and negated normal as in DrawNSided.
            ThreeLocationsArray(3).x = vx(triangleInput(segment, 1))
            ThreeLocationsArray(3).y = vy(triangleInput(segment, 1))
            ThreeLocationsArray(3).z = vZ(triangleInput(segment, 1))
            ThreeLocationsArray(2).x = vx(triangleInput(segment, 2))
            ThreeLocationsArray(2).y = vy(triangleInput(segment, 2))
            ThreeLocationsArray(2).z = vZ(triangleInput(segment, 2))
            ThreeLocationsArray(1).x = vx(triangleInput(segment, 3))
            ThreeLocationsArray(1).y = vy(triangleInput(segment, 3))
            ThreeLocationsArray(1).z = vZ(triangleInput(segment, 3))
            Dim perpVector As Vector3 = GetPerpendicularVector(ThreeLocationsArray(1).x, ThreeLocationsArray(1).y, ThreeLocationsArray(1).z, ThreeLocationsArray(2).x, ThreeLocationsArray(2).y, ThreeLocationsArray(2).z, ThreeLocationsArray(3).x, ThreeLocationsArray(3).y, ThreeLocationsArray(3).z)
            perpVector.Normalize()
            With m_OneGraphicsModel
                .Triangles.AddOneTriangle(ThreeLocationsArray(1).x, ThreeLocationsArray(1).y, ThreeLocationsArray(1).z, _
                ThreeLocationsArray(2).x, ThreeLocationsArray(2).y, ThreeLocationsArray(2).z, _
                 ThreeLocationsArray(3).x, ThreeLocationsArray(3).y, ThreeLocationsArray(3).z, _
                 -perpVector.X, -perpVector.Y, -perpVector.Z, -perpVector.X, -perpVector.Y, -perpVector.Z, -perpVector.X, -perpVector.Y, -perpVector.Z, _
                c.ToArgb, c.ToArgb, c.ToArgb)
            End With
        Next
    End Sub
    ''' <summary>
    ''' Unit normal of the triangle through three points: the cross product of the vectors from the
    ''' centroid to the first and second point. For (0, 0, 0), (1, 0, 0), (0, 1, 0) the centroid is
    ''' (1/3, 1/3, 0), the cross product's z is 1/9 + 2/9 &gt; 0, and the result is (0, 0, 1), so
    ''' counterclockwise order seen from +z points to +z.
    ''' </summary>
    Private Shared Function GetPerpendicularVector(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double) As Vector3
        Dim va As Vector3
        Dim vb As Vector3
        Dim vp As Vector3
        Dim xc As Double = (x1 + x2 + x3) / 3
        Dim yc As Double = (y1 + y2 + y3) / 3
        Dim zc As Double = (z1 + z2 + z3) / 3
        va = New Vector3(CSng(x1 - xc), CSng(y1 - yc), CSng(z1 - zc))
        vb = New Vector3(CSng(x2 - xc), CSng(y2 - yc), CSng(z2 - zc))
        ' Normalizing va and vb first changes only the length of the cross product, not its
        ' direction.
        va.Normalize()
        vb.Normalize()
        vp = Vector3.Cross(va, vb)
        vp.Normalize()
        Return vp
    End Function

    'filling the Buffer for tiny triangles
    Public Sub FillTinyDraw(ByVal ipw As Integer, ByVal ws As SAP2000Form.WINDOWSTATEARRAY, ByVal NN As Integer, ByVal xc() As Double, ByVal yc() As Double, ByVal zc() As Double, ByVal NE As Integer, ByVal IC() As Integer, ByVal JC() As Integer, ByVal LC() As Integer, ByVal KC() As Integer, ByVal FColor() As Integer, ByVal IJEdge() As Boolean, ByVal IKEdge() As Boolean, ByVal JLEdge() As Boolean, ByVal KLEdge() As Boolean)
        'set the size of tinyNo & tinyEl and then use the temp variable
        Dim ipoint As Integer
        ' Fills the TinyNo and TinyEl arrays that TinyDraw3D reads, so it must run first. ReDim
        ' without Preserve drops any earlier content, and both arrays are used from index 1.
        ReDim TinyNo(NN)
        For ipoint = 1 To NN
            With TinyNo(ipoint)
                .xc = xc(ipoint)
                .yc = yc(ipoint)
                .zc = zc(ipoint)
                ' For a non-zero Orthoview each node also gets its projected values; TinyDraw3D
                ' uses those instead of xc, yc, zc in that case.
                If ws.Display.Orthoview <> 0 Then _
                c2D.SetProjectedCoor(ipw, .xc, .yc, .zc, .X3D, .Y3D, .z, .H, ws)
            End With
        Next

        ReDim TinyEl(NE)
        For ipoint = 1 To NE
            With TinyEl(ipoint)
                .IC = IC(ipoint)
                .JC = JC(ipoint)
                .KC = KC(ipoint)
                .lc = LC(ipoint)
                ' These edge flags decide which of the four sides TinyDraw3D outlines.
                .IJEdge = IJEdge(ipoint)
                .IKEdge = IKEdge(ipoint)
                .JLEdge = JLEdge(ipoint)
                .KLEdge = KLEdge(ipoint)
                .Fcolor = FColor(ipoint)
            End With
        Next

    End Sub
    'Watch out ... the indexing array is different ...
    ''' <summary>
    ''' This functions draws any number of triangles in "TinyDraw" representation
    ''' </summary>
    ''' <param name="ipw">0 based window number</param>
    ''' <param name="NumberTinyNo">Number of "Tiny Nodes" making up the "Tiny Dras" triangles</param>
    ''' <param name="NumberTinyEl">Number of tiny triangles (twice the number of elements)</param>
    ''' <param name="RefineOrder"></param>
    ''' <param name="contours">The type of contour plotting 3: lines, 4: bands, ...</param>
    ''' <param name="EdgeColor">The color for the lines of the triangles</param>
    ''' <param name="Tfactor">The transparency factor for the triangles</param>
    ''' <param name="SuitableThickness">The thickness of lines (only used if tiny triangles are mapped as lines)</param>
    ''' <param name="UseSameColorForEdges">Should the same color be used for edges</param>
    Public Sub TinyDraw3D(ByRef ipw As Integer, ByRef NumberTinyNo As Integer, ByRef NumberTinyEl As Integer, _
            ByRef RefineOrder As Integer, ByRef contours As Integer, ByRef EdgeColor As Integer, _
            ByRef Tfactor As Integer, ByRef SuitableThickness As Single, Optional ByRef UseSameColorForEdges As Boolean = False, _
            Optional ByRef ObjNo As Integer = 0, Optional ByRef ObjectType As Integer = 0, _
            Optional ByRef DoSorting As Boolean = True, Optional ByVal MeshIt As Boolean = True) Implements IDrawObjectModel.TinyDraw3D

        'TinyNo : Represents the node 
        'Nnodes : Number of equivalent nodes for tiny element : Probabily 3
        'TinyEl : Represents the element needs to be very optimized

        Dim TinyColor As Color
        Dim ShadingMode As Integer              'Shading mode can be set up by a global variable
        'Tfactor: A Factor from 0-128 to represent the transparency of the tiny colors
        Dim ColorTransFactor As Integer    'the transparency factor that needs to be set to tiny colors
        Dim c As Color
        Dim i As Integer
        Dim k As Integer
        Dim m As Integer
        Dim Nx As Integer
        Dim NumberTotalNo As Integer
        Dim NumberTinyTriangles As Integer
        Dim iva() As Integer
        Dim rx As Integer
        Dim ry As Integer
        Dim rz As Integer
        Dim io As Integer
        Dim jo As Integer
        Dim ko As Integer
        Dim lo As Integer
        Dim ix() As Single
        Dim iy() As Single
        Dim iz() As Single
        Dim tcolor() As Integer
        Dim u() As Single
        Dim v() As Single
        Dim triangleInput(,) As Integer
        Dim TempIX() As Single
        Dim TempIY() As Single
        Dim TempIZ() As Single
        Dim TempColor() As Integer


        ' Draws the tiny elements stored by FillTinyDraw into the current model. Each element is a
        ' quad with corners IC, JC, LC, KC, split into two triangles and drawn either as one mesh
        ' or as separate triangles; its flagged sides are then drawn as lines. With no elements
        ' nothing is drawn.
        NumberTotalNo = NumberTinyNo
        NumberTinyTriangles = NumberTinyEl * 2
        If NumberTinyTriangles = 0 Then Exit Sub
        ' Node arrays are 1-based to match the node numbers stored in TinyEl.
        ReDim ix(NumberTotalNo)             'True x,y & z for calculating the nodes
        ReDim iy(NumberTotalNo)
        ReDim iz(NumberTotalNo)
        ReDim tcolor(NumberTotalNo)         'Color for the node
        ReDim u(NumberTotalNo)              'To set the u & v index for NodeBuffer
        ReDim v(NumberTotalNo)

        ReDim triangleInput(NumberTinyTriangles, 3)        'Triangles - vertexArray & IndexArray to be creaetd in D3DX mesh

        ' Every node takes the first element's color with Tfactor as alpha, bytes swapped as in
        ' DrawLine; the colors of later elements do not change the fill.
        io = TinyEl(1).Fcolor
        TinyColor = Color.FromArgb(io)  'Color
        TinyColor = Color.FromArgb(Tfactor, TinyColor.B, TinyColor.G, TinyColor.R)
        io = TinyColor.ToArgb      'RGBValue of Color

        'Define & prepare data for filling triangles
        '----------------------------------------------
        For i = 1 To NumberTotalNo
            ' Orthoview 0 uses the true coordinates; otherwise the projected values from
            ' FillTinyDraw are used with z set to 0.
            If cSapDataStructures.ws(ipw).Display.Orthoview = 0 Then
                ix(i) = TinyNo(i).xc
                iy(i) = TinyNo(i).yc
                iz(i) = TinyNo(i).zc
            Else
                ix(i) = TinyNo(i).X3D
                iy(i) = TinyNo(i).Y3D
                iz(i) = 0.0
            End If
            tcolor(i) = io
        Next

        'Define U,V coordinates
        Dim a(4) As Double, a1(4) As Double, b(4) As Double

        Dim Cent1 As Double, Cent2 As Double, Cent3 As Double, Cent4 As Double, CentX As Double, CentY As Double, CentZ As Double
        Dim xu1 As Double, xu2 As Double, xv1 As Double, xv2 As Double
        Dim CentXPlus1 As Double, CentYPlus1 As Double, CentZPlus1 As Double
        Dim CentXPlus2 As Double, CentYPlus2 As Double, CentZPlus2 As Double

        i = 1
        a(1) = ix(TinyEl(i).IC)
        a1(1) = iy(TinyEl(i).IC)
        b(1) = iz(TinyEl(i).IC)
        a(2) = ix(TinyEl(i).JC)
        a1(2) = iy(TinyEl(i).JC)
        b(2) = iz(TinyEl(i).JC)
        a(3) = ix(TinyEl(i).lc)
        a1(3) = iy(TinyEl(i).lc)
        b(3) = iz(TinyEl(i).lc)
        a(4) = ix(TinyEl(i).KC)
        a1(4) = iy(TinyEl(i).KC)
        b(4) = iz(TinyEl(i).KC)

        ' The midpoints of side IC–JC (Cent1 to Cent3) and side LC–KC (Cent4 to Cent6) of the
        ' first element alone decide the drawing mode.
        Cent1 = (a(1) + a(2)) / 2
        Cent2 = (a1(1) + a1(2)) / 2
        Cent3 = (b(1) + b(2)) / 2
        Cent4 = (a(3) + a(4)) / 2
        Dim Cent5 As Double = (a1(3) + a1(4)) / 2
        Dim Cent6 As Double = (b(3) + b(4)) / 2

        ' Meshing is dropped when the two midpoints differ in z and also in x or y. IC (0,0,0), JC
        ' (2,0,0), LC (0,0,3), KC (2,0,3) give (1,0,0) and (1,0,3), equal in x and y, so MeshIt
        ' stays as passed; moving LC and KC to y = 2 gives (1,2,3) and sets MeshIt False.
        If Cent3 - Cent6 <> 0 Then
            If Cent1 - Cent4 = 0 And Cent2 - Cent5 = 0 Then
            Else
                MeshIt = False
            End If
        End If


        ' Step 3 plus the i + 3 inside advance six nodes per pass, and each exit test stops once
        ' fewer than three nodes remain.
        For i = 1 To NumberTotalNo Step 3
            xv1 = 1
            If i + 2 > NumberTotalNo Then Exit For

            'Calculate the 3 sides of the triangle
            xu1 = Math.Sqrt((ix(i) - ix(i + 1)) ^ 2 + (iy(i) - iy(i + 1)) ^ 2 + (iz(i) - iz(i + 1)) ^ 2) / 100
            xu2 = Math.Sqrt((ix(i + 2) - ix(i + 1)) ^ 2 + (iy(i + 2) - iy(i + 1)) ^ 2 + (iz(i + 2) - iz(i + 1)) ^ 2) / 100
            xv2 = Math.Sqrt((ix(i + 2) - ix(i)) ^ 2 + (iy(i + 2) - iy(i)) ^ 2 + (iz(i + 2) - iz(i)) ^ 2) / 100

            xu1 = xu1 / xv1
            xu2 = xu2 / xv1
            xv2 = xv2 / xv1

            u(i) = 0.0
            v(i + 1) = 0.0
            u(i + 1) = xv2
            v(i + 1) = 0.0
            u(i + 2) = 0.0
            v(i + 2) = xu2
            'Use this route instead
            i = i + 3
            If i + 2 > NumberTotalNo Then Exit For

            xu1 = Math.Sqrt((ix(i) - ix(i + 1)) ^ 2 + (iy(i) - iy(i + 1)) ^ 2 + (iz(i) - iz(i + 1)) ^ 2) / 100
            xu2 = Math.Sqrt((ix(i + 2) - ix(i + 1)) ^ 2 + (iy(i + 2) - iy(i + 1)) ^ 2 + (iz(i + 2) - iz(i + 1)) ^ 2) / 100
            xv2 = Math.Sqrt((ix(i + 2) - ix(i)) ^ 2 + (iy(i + 2) - iy(i)) ^ 2 + (iz(i + 2) - iz(i)) ^ 2) / 100

            xu1 = xu1 / xv1
            xu2 = xu2 / xv1
            xv2 = xv2 / xv1

            u(i) = 0.0
            v(i) = xv2
            u(i + 1) = xu1
            v(i + 1) = 0.0
            u(i + 2) = 0.0
            v(i + 2) = 0.0

        Next i

        'Set Data for the triangles
        k = 0
        ' Element m fills rows 2m − 1 and 2m with triangles (IC, JC, KC) and (JC, LC, KC), which
        ' share the diagonal JC–KC.
        For m = 1 To NumberTinyEl
            k = k + 1
            triangleInput(k, 1) = TinyEl(m).IC
            triangleInput(k, 2) = TinyEl(m).JC
            triangleInput(k, 3) = TinyEl(m).KC
            k = k + 1
            triangleInput(k, 1) = TinyEl(m).JC
            triangleInput(k, 2) = TinyEl(m).lc
            triangleInput(k, 3) = TinyEl(m).KC
        Next

        c = GetColorFromInteger(TinyEl(1).Fcolor, 255)

        'Create x,y,z vectors for future triangles
        '--------------------------------------------------------------
        If Not MeshIt Then
            '--------------------------------------------------------------
            io = TinyEl(1).Fcolor
            TinyColor = Color.FromArgb(io)
            TinyColor = Color.FromArgb(Tfactor, TinyColor.B, TinyColor.G, TinyColor.R)
            io = TinyColor.ToArgb
            ' The triangle path splits each quad along IC–LC instead, as (IC, JC, LC) and (LC, KC,
            ' IC), and uses one negated normal from the first triangle for both.
            For m = 1 To NumberTinyEl
                ReDim TempIX(4)
                ReDim TempIY(4)
                ReDim TempIZ(4)
                ReDim TempColor(4)
                'TempColor is color based on shading method "0" represents no shading : each triangle has same color
                'TempColor is Same chossed color
                TempIX(1) = ix(TinyEl(m).IC)
                TempIY(1) = iy(TinyEl(m).IC)
                TempIZ(1) = iz(TinyEl(m).IC)
                TempColor(1) = io
                TempIX(2) = ix(TinyEl(m).JC)
                TempIY(2) = iy(TinyEl(m).JC)
                TempIZ(2) = iz(TinyEl(m).JC)
                TempColor(2) = io
                TempIX(3) = ix(TinyEl(m).lc)
                TempIY(3) = iy(TinyEl(m).lc)
                TempIZ(3) = iz(TinyEl(m).lc)
                TempColor(3) = io
                TempIX(4) = ix(TinyEl(m).KC)
                TempIY(4) = iy(TinyEl(m).KC)
                TempIZ(4) = iz(TinyEl(m).KC)
                TempColor(4) = io
                Dim perpVector As Vector3 = GetPerpendicularVector(TempIX(1), TempIY(1), TempIZ(1), TempIX(2), TempIY(2), TempIZ(2), TempIX(3), TempIY(3), TempIZ(3))
                Dim TriangleNormalX As Single = -perpVector.X
                Dim TriangleNormalY As Single = -perpVector.Y
                Dim TriangleNormalZ As Single = -perpVector.Z

                With m_OneGraphicsModel
                    .Triangles.AddOneTriangle(TempIX(1), TempIY(1), TempIZ(1), _
                    TempIX(2), TempIY(2), TempIZ(2), _
                     TempIX(3), TempIY(3), TempIZ(3), _
                    TriangleNormalX, TriangleNormalY, TriangleNormalZ, TriangleNormalX, TriangleNormalY, TriangleNormalZ, TriangleNormalX, TriangleNormalY, TriangleNormalZ, _
                    io, io, io)
                    .Triangles.AddOneTriangle(TempIX(3), TempIY(3), TempIZ(3), TempIX(4), TempIY(4), TempIZ(4), TempIX(1), TempIY(1), TempIZ(1), _
                    TriangleNormalX, TriangleNormalY, TriangleNormalZ, TriangleNormalX, TriangleNormalY, TriangleNormalZ, TriangleNormalX, TriangleNormalY, TriangleNormalZ, _
                    io, io, io)
                End With

            Next

        Else
            '--------------------------------------------------------------
            'Creates the mesh
            '--------------------------------------------------------------
            'Density of the shadow color of the triangles should be controled
            '---------------------------------------------------------
            With m_OneGraphicsModel
                Dim meshIndex As Integer
                ' The mesh receives every node with its color plus the Tfactor color, and gets a
                ' neutral grey material whose diffuse alpha is 128.
                meshIndex = .Meshes.AddOneMesh(NumberTotalNo, NumberTinyTriangles, triangleInput, _
                    ix, iy, iz, tcolor, TinyColor.ToArgb, True)
                CType(.Meshes.CurrentMesh(meshIndex), Microsoft.DirectX.Direct3D.BaseMesh).ComputeNormals()
                Dim oMaterial As New Microsoft.DirectX.Direct3D.Material

                oMaterial.Ambient = Color.FromArgb(255, 128, 128, 128)
                oMaterial.Diffuse = Color.FromArgb(128, 128, 128, 128)
                oMaterial.Specular = Color.FromArgb(255, 128, 128, 128)
                oMaterial.SpecularSharpness = 16

                .Meshes.Material = oMaterial
            End With

        End If

        'Draw Edges
        '--------------------------------------------------------------
        io = EdgeColor
        TinyColor = Color.FromArgb(io)
        TinyColor = Color.FromArgb(Tfactor, TinyColor.B, TinyColor.G, TinyColor.R)
        io = TinyColor.ToArgb      'RGBValue of Color

        For i = 1 To NumberTinyEl
            ReDim TempIX(2)
            ReDim TempIY(2)
            ReDim TempIZ(2)
            ReDim TempColor(2)
            ' Each flagged side becomes its own two-point line: IJ joins IC–JC, IK joins IC–KC, JL
            ' joins JC–LC and KL joins KC–LC.
            If TinyEl(i).IJEdge Then
                'Code for IJEdge is True
                'Set vx, vy, vz(1) & color(1) to point IC & vx, vy, vz(2), color(2) to point JC
                'Fill Color Buffers
                TempIX(1) = ix(TinyEl(i).IC)
                TempIY(1) = iy(TinyEl(i).IC)
                TempIZ(1) = iz(TinyEl(i).IC)
                TempColor(1) = io
                'Vertex 2
                TempIX(2) = ix(TinyEl(i).JC)
                TempIY(2) = iy(TinyEl(i).JC)
                TempIZ(2) = iz(TinyEl(i).JC)
                TempColor(2) = io
                'Draw Line

                With m_OneGraphicsModel
                    .Lines.AddLines(2, TempIX, TempIY, TempIZ, TempColor)
                End With

            End If
            If TinyEl(i).IKEdge Then
                'Code for IKEdge is True
                'Set vx, vy, vz(1) & color(1) to point IC & vx, vy, vz(2), color(2) to point KC
                'Fill Color Buffers
                TempIX(1) = ix(TinyEl(i).IC)
                TempIY(1) = iy(TinyEl(i).IC)
                TempIZ(1) = iz(TinyEl(i).IC)
                TempColor(1) = io
                'Vertex 2
                TempIX(2) = ix(TinyEl(i).KC)
                TempIY(2) = iy(TinyEl(i).KC)
                TempIZ(2) = iz(TinyEl(i).KC)
                TempColor(2) = io
                'Draw Line

                With m_OneGraphicsModel
                    .Lines.AddLines(2, TempIX, TempIY, TempIZ, TempColor)
                End With

            End If
            If TinyEl(i).JLEdge Then
                'Code for JLEdge is True
                'Set vx, vy, vz(1) & color(1) to point JC & vx, vy, vz(2), color(2) to point LC
                'Fill Color Buffers
                TempIX(1) = ix(TinyEl(i).JC)
                TempIY(1) = iy(TinyEl(i).JC)
                TempIZ(1) = iz(TinyEl(i).JC)
                TempColor(1) = io
                'Vertex 2
                TempIX(2) = ix(TinyEl(i).lc)
                TempIY(2) = iy(TinyEl(i).lc)
                TempIZ(2) = iz(TinyEl(i).lc)
                TempColor(2) = io
                'Draw Line

                With m_OneGraphicsModel
                    .Lines.AddLines(2, TempIX, TempIY, TempIZ, TempColor)
                End With

            End If
            If TinyEl(i).KLEdge Then
                'Code for KLEdge is True
                'Set vx, vy, vz(1) & color(1) to point KC & vx, vy, vz(2), color(2) to point LC
                'Fill Color Buffers
                TempIX(1) = ix(TinyEl(i).KC)
                TempIY(1) = iy(TinyEl(i).KC)
                TempIZ(1) = iz(TinyEl(i).KC)
                TempColor(1) = io
                'Vertex 2
                TempIX(2) = ix(TinyEl(i).lc)
                TempIY(2) = iy(TinyEl(i).lc)
                TempIZ(2) = iz(TinyEl(i).lc)
                TempColor(2) = io
                'Draw Line

                With m_OneGraphicsModel
                    .Lines.AddLines(2, TempIX, TempIY, TempIZ, TempColor)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws an arc of sweepAngle degrees starting at startAngle, with the given radius around
    ''' (cenx, ceny) at height ZEvevation, as straight lines of thickness 1 in the current model.
    ''' </summary>
    Public Function DrawCircleX3D(ByVal ipw As Integer, ByVal cenx As Double, ByVal ceny As Double, ByVal radius As Single, ByVal startAngle As Single, ByVal sweepAngle As Single, ByVal Color As Integer, ByVal Tfactor As Integer, ByVal style As Integer, ByVal Width As Single, ByVal ShowEndCap As Integer, ByVal ShowingSelection As Boolean, ByVal ZEvevation As Double) As Boolean Implements IDrawObjectModel.DrawCircleX3D
        Dim x As Double
        Dim y As Double
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        Dim tb As Integer
        tb = Int(Color / 65536)
        b = Color - tb * 65536
        g = Int(b / 256)
        b = b - g * 256
        r = b
        Tfactor = 128
        Dim sgn As Integer
        Dim lNodes As Integer
        Dim xinc As Double
        ' One node per 3 degrees, clamped to between 5 and 24; assigning the Double to an Integer
        ' rounds it. Sweep 90 gives 30, cut to 24, so xinc is 3.75; sweep 10 gives 3, raised to 5,
        ' so xinc is 2.
        lNodes = Math.Abs(sweepAngle / 3)
        If lNodes > 24 Then lNodes = 24
        If lNodes < 5 Then lNodes = 5
        xinc = sweepAngle / lNodes
        ' Three extra nodes: one before the start and two past the end of the sweep.
        lNodes = lNodes + 3
        Dim ii As Integer
        Dim x3(lNodes) As Double
        Dim y3(lNodes) As Double
        Dim xtemp1(lNodes - 1) As Integer
        Dim ytemp1(lNodes - 1) As Integer
        ii = 0
        ' Each angle comes from ii, not from the loop variable, and the Exit For at lNodes
        ' bounds the count. x is a Double, so the step is not rounded.
        For x = startAngle - xinc To startAngle + sweepAngle + 3 * xinc Step xinc
            ii = ii + 1
            ' Node ii sits at startAngle + (ii − 2) × xinc, so node 2 is the start of the sweep
            ' and node lNodes − 1 its end.
            y = startAngle - xinc + xinc * (ii - 1)
            If ii > lNodes Then Exit For
            x3(ii) = cenx + radius * Math.Cos(y * Math.PI / 180)
            y3(ii) = ceny + radius * Math.Sin(y * Math.PI / 180)
        Next x
        ' Only nodes 2 to lNodes − 1 are joined, so the drawn arc covers exactly the sweep: for
        ' sweep 10, lNodes is 8 and five 2-degree pieces run from the start to start + 10.
        For ii = 2 To lNodes - 2
            DrawLine(ipw, x3(ii), y3(ii), ZEvevation, x3(ii + 1), y3(ii + 1), ZEvevation, Color, 1)
        Next ii


    End Function
End Class
