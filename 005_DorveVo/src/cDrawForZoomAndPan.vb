Option Strict Off
Option Explicit On

''' <summary>
''' Holds one shared set of coloured line segments and redraws it in time-limited passes while the
''' user pans or zooms.
''' </summary>
Friend Class cDrawForZoomAndPan
	
	Private Shared LineX1() As Double
	Private Shared LineY1() As Double
	Private Shared LineX2() As Double
	Private Shared LineY2() As Double
	Private Shared LineClr() As Integer
    Private Shared TotLines As Integer
	
	''' <summary>
	''' Setting TotLines to zero makes later redraws draw no lines. Each array keeps one unused
	''' slot.
	''' </summary>
	Public Shared Function ReleaseMemory() As Boolean
		TotLines = 0
		ReDim LineX1(0)
		ReDim LineX2(0)
		ReDim LineY1(0)
		ReDim LineY2(0)
		ReDim LineClr(0)
	End Function
	
	''' <summary>
	''' The input arrays are read from index 1 to NumberLines, so each needs at least NumberLines +
	''' 1 elements. If NumberLines is 0, nothing is copied.
	''' </summary>
	Public Shared Function SetLines(ByVal NumberLines As Integer, ByVal X1() As Double, ByVal Y1() As Double, ByVal X2() As Double, ByVal Y2() As Double, ByVal Clr() As Integer) As Boolean
		Dim i As Integer
		
		
		TotLines = NumberLines
		' Index 0 is left unused, so line j is stored at index j for j = 1 to NumberLines.
		ReDim LineX1(NumberLines)
		ReDim LineX2(NumberLines)
		ReDim LineY1(NumberLines)
		ReDim LineY2(NumberLines)
		ReDim LineClr(NumberLines)
		
		
		
		For i = 1 To NumberLines
			LineX1(i) = X1(i)
			LineX2(i) = X2(i)
			LineY1(i) = Y1(i)
			LineY2(i) = Y2(i)
			LineClr(i) = Clr(i)
		Next i
		
		SetLines = True
		
	End Function
	
	Private Shared Sub FillCurrentGraphicsBufferForBackGround(ByRef i As Integer, ByRef grap As System.Drawing.Graphics)
		
        Dim b As ChildForm = xMdi.GetChildForm(i)

		' Both the clear and the fill use the picture's back colour over its whole client area.
		grap.Clear(b.pic.BackColor)
		
		'Draw a rectangle clearing the back ground
        Using br As New System.Drawing.SolidBrush(b.pic.BackColor)
            grap.FillRectangle(br, 0, 0, b.pic.ClientSize.Width, b.pic.ClientSize.Height)
        End Using
		
	End Sub


	Public Shared Sub DrawDummyForMainBuffer(ByVal i As Integer)
		
		'Grap is the current window Dummy Graphics Variable
        Dim b As ChildForm = xMdi.GetChildForm(i)

		FillCurrentGraphicsBufferForBackGround(i, b.MainBuffer.Graphics)
		
    End Sub
	
	''' <summary>
	''' dx and DY shift the window only while this pass draws. The extents are restored afterwards.
	''' </summary>
	Public Shared Sub UpdateWindowForZoomAndPan(ByVal i As Integer, ByRef IsComplete As Boolean, ByRef CurrentObjectNumber As Integer, ByRef ExtraMargin As Double, ByVal OrthoView As Integer, ByVal Grid As Boolean, ByVal MARGINFACTor As Double, ByRef dx As Double, ByRef DY As Double)
		'Copy the StaticBuffer to the MainBuffer
		
		'Clear the MainBuffer
		If (Not IsComplete) And (CurrentObjectNumber = 0) Then
			' The first argument is True only when a fresh pass starts, meaning the previous pass
			' is incomplete and the counter is 0.
			cGdiPlus.SetCurrentDA(i, 0, True, False, False)
        Else 'this code is a hack to avoid such calls SAPFW-259 - Zoom window command does not zoom except for the first DA operation
            cGdiPlus.SetCurrentDA(i, 0, False, False, False)
        End If
		DrawDummyForMainBuffer(i)
		
		'Draw the rendering objects in the MainBuffer
		xApplication.dlldraw.WXmax = xApplication.dlldraw.WXmax - dx
		' Example: WXmin 0, WXmax 100 and dx 10 draw the range -10..90, which is then restored to
		' 0..100.
		xApplication.dlldraw.WXmin = xApplication.dlldraw.WXmin - dx
		xApplication.dlldraw.WYmax = xApplication.dlldraw.WYmax - DY
		xApplication.dlldraw.WYmin = xApplication.dlldraw.WYmin - DY
		UpdateObjectsForZoomAndPan(i, IsComplete, CurrentObjectNumber)
		
		' This must follow the draw call, or the stored extents would keep the pan offset.
		xApplication.dlldraw.WXmax = xApplication.dlldraw.WXmax + dx
		xApplication.dlldraw.WXmin = xApplication.dlldraw.WXmin + dx
		xApplication.dlldraw.WYmax = xApplication.dlldraw.WYmax + DY
		xApplication.dlldraw.WYmin = xApplication.dlldraw.WYmin + DY
		'Check for rendering complete.
		'If the rendering was completed then set IsComplete to TRUE
		'and set CurrentObjectNumber to 0; else set IsComplete to FALSE
		'and set CurrentObjectNumber to the object which was last being rendered
		'when completion of the rendering loop was interupted.  From the DoEvent
		'next time we come into here we will resume rendering at the object
		'in CurrentObjectNumber
		If IsComplete Then
			' After a complete pass, the caller gets IsComplete back as False, so its next call
			' starts a new pass.
			IsComplete = False
			CurrentObjectNumber = 0
		End If
		
		'Copy the MainBuffer to the screen
        Dim b As ChildForm = xMdi.GetChildForm(i)
		b.PicPaintByForce(False)
		
	End Sub

	
    ''' <summary>
    ''' Unlike panning, this sets the extents directly from xmin..xmax shifted by dx and DY, and
    ''' leaves them set.
    ''' </summary>
    Public Shared Sub UpdateWindowForMouseWheel(ByVal i As Integer, ByRef IsComplete As Boolean, ByRef CurrentObjectNumber As Integer, ByRef ExtraMargin As Double, ByVal OrthoView As Integer, ByVal Grid As Boolean, ByVal MARGINFACTor As Double, ByRef dx As Double, ByRef DY As Double, ByVal xmin As Double, ByVal ymin As Double, ByVal xmax As Double, ByVal ymax As Double, ByVal factor As Double)
        'Copy the StaticBuffer to the MainBuffer

        'Clear the MainBuffer
        If Not IsComplete And CurrentObjectNumber = 0 Then
            cGdiPlus.SetCurrentDA(i, 0, True, False, False)
        Else 'this code is a hack to avoid such calls SAPFW-259 - Zoom window command does not zoom except for the first DA operation
            cGdiPlus.SetCurrentDA(i, 0, False, False, False)
        End If
        DrawDummyForMainBuffer(i)
        'Draw the rendering objects in the MainBuffer

        Dim currLengthX As Double = Math.Abs(xmax - xmin)
        Dim currLengthY As Object = Math.Abs(xApplication.dlldraw.WXmax - xApplication.dlldraw.WXmin)

        xApplication.dlldraw.WXmax = xmax - dx
        xApplication.dlldraw.WXmin = xmin - dx
        xApplication.dlldraw.WYmax = ymax - DY
        xApplication.dlldraw.WYmin = ymin - DY
        ' Example: PixelsPerUnit 20 with factor 2 gives 10. The factor must be nonzero.
        xApplication.dlldraw.PixelsPerUnit = xApplication.dlldraw.PixelsPerUnit * 1 / factor
        UpdateObjectsForZoomAndPan(i, IsComplete, CurrentObjectNumber)

        'Check for rendering complete.
        'If the rendering was completed then set IsComplete to TRUE
        'and set CurrentObjectNumber to 0; else set IsComplete to FALSE
        'and set CurrentObjectNumber to the object which was last being rendered
        'when completion of the rendering loop was interupted.  From the DoEvent
        'next time we come into here we will resume rendering at the object
        'in CurrentObjectNumber
        If IsComplete Then
            IsComplete = False
            CurrentObjectNumber = 0
        End If

        'Copy the MainBuffer to the screen
        Dim b As ChildForm = xMdi.GetChildForm(i)
        b.PicPaintByForce(False)

    End Sub

	
	Private Shared Sub UpdateObjectsForZoomAndPan(ByRef i As Integer, ByRef IsComplete As Boolean, ByRef CurrentObjectNumber As Integer)
		' Static, so it keeps its value between calls.
		Static IsSAPguideLinesVisible As Boolean
		Dim LastTime, Now As Double
		Dim j As Integer
		Dim start As Integer
		
		If IsComplete Then
			CurrentObjectNumber = 1
		End If
		
		If CurrentObjectNumber = 0 Then
			start = 1
		Else
			start = CurrentObjectNumber
		End If
		
		' Each call draws lines for at most this long, so the window keeps responding.
		Const MaxTimeToUpdateInDoubles As Double = 0.25 ' = 1/4 of a second
		
		If IsSAPguideLinesVisible = False Then
			
			'Draw the entire structure
			QuicklyDrawGuideLines(i, start, IsComplete, CurrentObjectNumber)
			' If the guide-line step is unfinished, no segments are drawn on this call.
			If Not IsComplete Then
                IsSAPguideLinesVisible = False
				Exit Sub
			Else
                IsSAPguideLinesVisible = True
			End If
			
		End If
		
		Now = DateAndTime.Timer
		' LastTime is the deadline, measured in seconds from DateAndTime.Timer.
		LastTime = Now + MaxTimeToUpdateInDoubles
		
		
		For j = start To TotLines
            Now = DateAndTime.Timer

            ' Stopping at j means line j has not been drawn yet, so a resumed pass can start with
            ' it.
            If (Now > LastTime) Then
                'Update the complete member to show incomplete
                IsComplete = False

                'Save the current loop counter to continue rendering at nect time we are here
                CurrentObjectNumber = j

                'Exit without copying the buffer to the screen as we should only
                'update the screen or do anything but rendering for the current object and then leave
                'the members which have not yet been rendered 'as is'.

                'HOWEVER, since we are exiting this function immediately do not
                'reset the bare bones graphics mode
                Exit Sub
            End If
            cGdiPlus.DrawLine(i, LineX1(j), LineY1(j), LineX2(j), LineY2(j), LineClr(j), 1.0F, False, 128, False, 0, False)

        Next j
        'Toggle the current dragging state and take us out of the Oapint()
        ' routine so we stop being re-entrant call
		
        IsSAPguideLinesVisible = False

		' This point is reached only after every line up to TotLines has been drawn.
		CurrentObjectNumber = 0
		IsComplete = True
		
	End Sub
	
	''' <summary>
	''' This only marks the step complete, so the guide-line check never stops a pass early.
	''' </summary>
	Private Shared Sub QuicklyDrawGuideLines(ByVal i As Integer, ByRef start As Integer, ByRef IsComplete As Boolean, ByVal CurrentObjectNumber As Integer)
        IsComplete = True
	End Sub
	
    Private Sub QuickDrawGridSystemInPlan(ByRef i As Integer, ByRef start As Integer, ByRef IsComplete As Boolean, ByVal CurrentObjectNumber As Integer)
    End Sub
    Private Sub QuickDrawGridSystemIn3D(ByRef i As Integer, ByRef start As Integer, ByRef IsComplete As Boolean, ByVal CurrentObjectNumber As Integer)
    End Sub
End Class
