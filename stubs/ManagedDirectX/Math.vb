' Stands in for Managed DirectX (Microsoft.DirectX): the vector and matrix math, computed for real
' with Direct3D's row-vector conventions (a point is a row, v' = v * M; translation sits in M41..M43).

Namespace Microsoft.DirectX

    ''' <summary>
    ''' This stub holds only X, Y, a constructor, Empty and ToString. The Managed DirectX Vector2
    ''' also has length, normalising, dot product, transforms and arithmetic operators, and none of
    ''' these exist here.
    ''' </summary>
    Public Structure Vector2
        Public X As Single
        Public Y As Single

        Public Sub New(ByVal valueX As Single, ByVal valueY As Single)
            X = valueX : Y = valueY
        End Sub

        Public Shared ReadOnly Property Empty() As Vector2
            Get
                Return New Vector2(0, 0)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return String.Format("X: {0} Y: {1}", X, Y)
        End Function
    End Structure

    ''' <summary>
    ''' This stub has less than the Managed DirectX Vector3, which also offers TransformNormal,
    ''' Lerp, Minimize and Maximize, among others.
    ''' </summary>
    Public Structure Vector3
        Public X As Single
        Public Y As Single
        Public Z As Single

        Public Sub New(ByVal valueX As Single, ByVal valueY As Single, ByVal valueZ As Single)
            X = valueX : Y = valueY : Z = valueZ
        End Sub

        Public Shared ReadOnly Property Empty() As Vector3
            Get
                Return New Vector3(0, 0, 0)
            End Get
        End Property

        Public Function Length() As Single
            Return CSng(Math.Sqrt(CDbl(X) * X + CDbl(Y) * Y + CDbl(Z) * Z))
        End Function

        Public Sub Normalize()
            Dim n As Vector3 = Normalize(Me)
            X = n.X : Y = n.Y : Z = n.Z
        End Sub

        Public Shared Function Normalize(ByVal source As Vector3) As Vector3
            Dim l As Single = source.Length()
            If l = 0 Then Return source
            Return New Vector3(source.X / l, source.Y / l, source.Z / l)
        End Function

        Public Shared Function Cross(ByVal left As Vector3, ByVal right As Vector3) As Vector3
            Return New Vector3(left.Y * right.Z - left.Z * right.Y, left.Z * right.X - left.X * right.Z, left.X * right.Y - left.Y * right.X)
        End Function

        Public Shared Function Dot(ByVal left As Vector3, ByVal right As Vector3) As Single
            Return left.X * right.X + left.Y * right.Y + left.Z * right.Z
        End Function

        Public Shared Function Add(ByVal left As Vector3, ByVal right As Vector3) As Vector3
            Return New Vector3(left.X + right.X, left.Y + right.Y, left.Z + right.Z)
        End Function

        Public Shared Function Subtract(ByVal left As Vector3, ByVal right As Vector3) As Vector3
            Return New Vector3(left.X - right.X, left.Y - right.Y, left.Z - right.Z)
        End Function

        Public Shared Function Multiply(ByVal source As Vector3, ByVal f As Single) As Vector3
            Return New Vector3(source.X * f, source.Y * f, source.Z * f)
        End Function

        Public Shared Function Scale(ByVal source As Vector3, ByVal f As Single) As Vector3
            Return Multiply(source, f)
        End Function

        ''' <summary>Transforms a point by m and divides by w.</summary>
        Public Shared Function TransformCoordinate(ByVal source As Vector3, ByVal m As Matrix) As Vector3
            Dim x As Double = source.X * m.M11 + source.Y * m.M21 + source.Z * m.M31 + m.M41
            Dim y As Double = source.X * m.M12 + source.Y * m.M22 + source.Z * m.M32 + m.M42
            Dim z As Double = source.X * m.M13 + source.Y * m.M23 + source.Z * m.M33 + m.M43
            Dim w As Double = source.X * m.M14 + source.Y * m.M24 + source.Z * m.M34 + m.M44
            If w = 0 Then w = 1
            Return New Vector3(CSng(x / w), CSng(y / w), CSng(z / w))
        End Function

        ''' <summary>Model space to screen: through world, view and projection, then onto the viewport (in place).</summary>
        Public Sub Project(ByVal viewport As Object, ByVal projection As Matrix, ByVal view As Matrix, ByVal world As Matrix)
            Dim vp As Direct3D.Viewport = CType(viewport, Direct3D.Viewport)
            Dim c As Vector3 = TransformCoordinate(Me, world * view * projection)
            X = CSng(vp.X + (1.0 + c.X) * vp.Width / 2.0)
            Y = CSng(vp.Y + (1.0 - c.Y) * vp.Height / 2.0)
            Z = vp.MinZ + c.Z * (vp.MaxZ - vp.MinZ)
        End Sub

        ''' <summary>Screen (x, y, depth) back to model space (in place).</summary>
        Public Sub Unproject(ByVal viewport As Object, ByVal projection As Matrix, ByVal view As Matrix, ByVal world As Matrix)
            Dim vp As Direct3D.Viewport = CType(viewport, Direct3D.Viewport)
            Dim c As Vector3
            c.X = CSng((X - vp.X) * 2.0 / vp.Width - 1.0)
            c.Y = CSng(1.0 - (Y - vp.Y) * 2.0 / vp.Height)
            c.Z = If(vp.MaxZ = vp.MinZ, Z - vp.MinZ, (Z - vp.MinZ) / (vp.MaxZ - vp.MinZ))
            c = TransformCoordinate(c, Matrix.Invert(world * view * projection))
            X = c.X : Y = c.Y : Z = c.Z
        End Sub

        Public Shared Operator +(ByVal left As Vector3, ByVal right As Vector3) As Vector3
            Return Add(left, right)
        End Operator

        Public Shared Operator -(ByVal left As Vector3, ByVal right As Vector3) As Vector3
            Return Subtract(left, right)
        End Operator

        Public Shared Operator -(ByVal vec As Vector3) As Vector3
            Return New Vector3(-vec.X, -vec.Y, -vec.Z)
        End Operator

        Public Shared Operator *(ByVal vec As Vector3, ByVal f As Single) As Vector3
            Return Multiply(vec, f)
        End Operator

        Public Shared Operator *(ByVal f As Single, ByVal vec As Vector3) As Vector3
            Return Multiply(vec, f)
        End Operator

        Public Shared Operator =(ByVal left As Vector3, ByVal right As Vector3) As Boolean
            Return left.X = right.X AndAlso left.Y = right.Y AndAlso left.Z = right.Z
        End Operator

        Public Shared Operator <>(ByVal left As Vector3, ByVal right As Vector3) As Boolean
            Return Not (left = right)
        End Operator

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is Vector3 AndAlso CType(obj, Vector3) = Me
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return X.GetHashCode() Xor Y.GetHashCode() << 1 Xor Z.GetHashCode() << 2
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("X: {0} Y: {1} Z: {2}", X, Y, Z)
        End Function
    End Structure

    ''' <summary>
    ''' This stub has only the fields, a constructor and ToString; the Managed DirectX Vector4 also
    ''' has transforms, length, normalising and arithmetic.
    ''' </summary>
    Public Structure Vector4
        Public X As Single
        Public Y As Single
        Public Z As Single
        Public W As Single

        Public Sub New(ByVal valueX As Single, ByVal valueY As Single, ByVal valueZ As Single, ByVal valueW As Single)
            X = valueX : Y = valueY : Z = valueZ : W = valueW
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("X: {0} Y: {1} Z: {2} W: {3}", X, Y, Z, W)
        End Function
    End Structure

    ''' <summary>
    ''' This stub builds only translation, scaling, Z rotation, the two look-at views, a left-handed
    ''' field-of-view perspective, and right-handed off-centre perspective and orthographic
    ''' projections. The Managed DirectX Matrix also has X and Y rotations, yaw-pitch-roll,
    ''' reflection and shadow matrices, and the other-handed forms of each projection.
    ''' </summary>
    Public Structure Matrix
        Public M11 As Single, M12 As Single, M13 As Single, M14 As Single
        Public M21 As Single, M22 As Single, M23 As Single, M24 As Single
        Public M31 As Single, M32 As Single, M33 As Single, M34 As Single
        Public M41 As Single, M42 As Single, M43 As Single, M44 As Single

        Public Shared ReadOnly Property Identity() As Matrix
            Get
                Dim m As Matrix
                m.M11 = 1 : m.M22 = 1 : m.M33 = 1 : m.M44 = 1
                Return m
            End Get
        End Property

        Public Shared ReadOnly Property Zero() As Matrix
            Get
                Return New Matrix()
            End Get
        End Property

        Default Public Property Cell(ByVal row As Integer, ByVal column As Integer) As Single
            Get
                Return ToArray()(row * 4 + column)
            End Get
            Set(ByVal value As Single)
                Dim a As Single() = ToArray()
                a(row * 4 + column) = value
                SetFrom(FromArray(a))
            End Set
        End Property

        Private Sub SetFrom(ByVal m As Matrix)
            M11 = m.M11 : M12 = m.M12 : M13 = m.M13 : M14 = m.M14
            M21 = m.M21 : M22 = m.M22 : M23 = m.M23 : M24 = m.M24
            M31 = m.M31 : M32 = m.M32 : M33 = m.M33 : M34 = m.M34
            M41 = m.M41 : M42 = m.M42 : M43 = m.M43 : M44 = m.M44
        End Sub

        Private Function ToArray() As Single()
            Return New Single() {M11, M12, M13, M14, M21, M22, M23, M24, M31, M32, M33, M34, M41, M42, M43, M44}
        End Function

        Private Shared Function FromArray(ByVal a As Double()) As Matrix
            Dim s(15) As Single
            For i As Integer = 0 To 15 : s(i) = CSng(a(i)) : Next
            Return FromArray(s)
        End Function

        Private Shared Function FromArray(ByVal a As Single()) As Matrix
            Dim m As Matrix
            m.M11 = a(0) : m.M12 = a(1) : m.M13 = a(2) : m.M14 = a(3)
            m.M21 = a(4) : m.M22 = a(5) : m.M23 = a(6) : m.M24 = a(7)
            m.M31 = a(8) : m.M32 = a(9) : m.M33 = a(10) : m.M34 = a(11)
            m.M41 = a(12) : m.M42 = a(13) : m.M43 = a(14) : m.M44 = a(15)
            Return m
        End Function

        Public Shared Function Multiply(ByVal left As Matrix, ByVal right As Matrix) As Matrix
            Dim a As Single() = left.ToArray(), b As Single() = right.ToArray()
            Dim r(15) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    Dim s As Double = 0
                    For k As Integer = 0 To 3
                        s += CDbl(a(i * 4 + k)) * b(k * 4 + j)
                    Next
                    r(i * 4 + j) = s
                Next
            Next
            Return FromArray(r)
        End Function

        Public Sub Multiply(ByVal source As Matrix)
            SetFrom(Multiply(Me, source))
        End Sub

        Public Shared Operator *(ByVal left As Matrix, ByVal right As Matrix) As Matrix
            Return Multiply(left, right)
        End Operator

        Public Shared Function Transpose(ByVal source As Matrix) As Matrix
            Dim a As Single() = source.ToArray(), r(15) As Single
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    r(j * 4 + i) = a(i * 4 + j)
                Next
            Next
            Return FromArray(r)
        End Function

        ''' <summary>Inverse by Gauss-Jordan elimination with partial pivoting (a singular matrix gives Zero).</summary>
        Public Shared Function Invert(ByVal source As Matrix) As Matrix
            Dim a(3, 7) As Double, s As Single() = source.ToArray()
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    a(i, j) = s(i * 4 + j)
                Next
                a(i, 4 + i) = 1
            Next
            For c As Integer = 0 To 3
                Dim p As Integer = c
                For r As Integer = c + 1 To 3
                    If Math.Abs(a(r, c)) > Math.Abs(a(p, c)) Then p = r
                Next
                If a(p, c) = 0 Then Return Zero
                If p <> c Then
                    For j As Integer = 0 To 7
                        Dim t As Double = a(c, j) : a(c, j) = a(p, j) : a(p, j) = t
                    Next
                End If
                Dim d As Double = a(c, c)
                For j As Integer = 0 To 7 : a(c, j) /= d : Next
                For r As Integer = 0 To 3
                    If r <> c AndAlso a(r, c) <> 0 Then
                        Dim f As Double = a(r, c)
                        For j As Integer = 0 To 7 : a(r, j) -= f * a(c, j) : Next
                    End If
                Next
            Next
            Dim o(15) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    o(i * 4 + j) = a(i, 4 + j)
                Next
            Next
            Return FromArray(o)
        End Function

        Public Sub Invert()
            SetFrom(Invert(Me))
        End Sub

        Public Shared Function Translation(ByVal x As Single, ByVal y As Single, ByVal z As Single) As Matrix
            Dim m As Matrix = Identity
            m.M41 = x : m.M42 = y : m.M43 = z
            Return m
        End Function

        Public Shared Function Scaling(ByVal x As Single, ByVal y As Single, ByVal z As Single) As Matrix
            Dim m As Matrix = Identity
            m.M11 = x : m.M22 = y : m.M33 = z
            Return m
        End Function

        Public Shared Function RotationZ(ByVal angle As Single) As Matrix
            Dim m As Matrix = Identity, c As Single = CSng(Math.Cos(angle)), s As Single = CSng(Math.Sin(angle))
            m.M11 = c : m.M12 = s : m.M21 = -s : m.M22 = c
            Return m
        End Function

        Private Shared Function LookAt(ByVal eye As Vector3, ByVal zaxis As Vector3, ByVal up As Vector3) As Matrix
            zaxis = Vector3.Normalize(zaxis)
            Dim xaxis As Vector3 = Vector3.Normalize(Vector3.Cross(up, zaxis))
            Dim yaxis As Vector3 = Vector3.Cross(zaxis, xaxis)
            Dim m As Matrix
            m.M11 = xaxis.X : m.M12 = yaxis.X : m.M13 = zaxis.X
            m.M21 = xaxis.Y : m.M22 = yaxis.Y : m.M23 = zaxis.Y
            m.M31 = xaxis.Z : m.M32 = yaxis.Z : m.M33 = zaxis.Z
            m.M41 = -Vector3.Dot(xaxis, eye) : m.M42 = -Vector3.Dot(yaxis, eye) : m.M43 = -Vector3.Dot(zaxis, eye)
            m.M44 = 1
            Return m
        End Function

        ''' <summary>Left-handed view: z axis = normal(at - eye).</summary>
        Public Shared Function LookAtLH(ByVal cameraPosition As Vector3, ByVal cameraTarget As Vector3, ByVal cameraUpVector As Vector3) As Matrix
            Return LookAt(cameraPosition, cameraTarget - cameraPosition, cameraUpVector)
        End Function

        ''' <summary>Right-handed view: z axis = normal(eye - at).</summary>
        Public Shared Function LookAtRH(ByVal cameraPosition As Vector3, ByVal cameraTarget As Vector3, ByVal cameraUpVector As Vector3) As Matrix
            Return LookAt(cameraPosition, cameraPosition - cameraTarget, cameraUpVector)
        End Function

        Public Shared Function PerspectiveFovLH(ByVal fieldOfViewY As Single, ByVal aspectRatio As Single, ByVal znearPlane As Single, ByVal zfarPlane As Single) As Matrix
            Dim yScale As Double = 1.0 / Math.Tan(fieldOfViewY / 2.0)
            Dim m As Matrix
            m.M11 = CSng(yScale / aspectRatio) : m.M22 = CSng(yScale)
            m.M33 = zfarPlane / (zfarPlane - znearPlane) : m.M34 = 1
            m.M43 = -znearPlane * zfarPlane / (zfarPlane - znearPlane)
            Return m
        End Function

        Public Shared Function PerspectiveOffCenterRH(ByVal left As Single, ByVal right As Single, ByVal bottom As Single, ByVal top As Single, ByVal znearPlane As Single, ByVal zfarPlane As Single) As Matrix
            Dim m As Matrix
            m.M11 = 2 * znearPlane / (right - left)
            m.M22 = 2 * znearPlane / (top - bottom)
            m.M31 = (left + right) / (right - left)
            m.M32 = (top + bottom) / (top - bottom)
            m.M33 = zfarPlane / (znearPlane - zfarPlane) : m.M34 = -1
            m.M43 = znearPlane * zfarPlane / (znearPlane - zfarPlane)
            Return m
        End Function

        Public Shared Function OrthoOffCenterRH(ByVal left As Single, ByVal right As Single, ByVal bottom As Single, ByVal top As Single, ByVal znearPlane As Single, ByVal zfarPlane As Single) As Matrix
            Dim m As Matrix
            m.M11 = 2 / (right - left)
            m.M22 = 2 / (top - bottom)
            m.M33 = 1 / (znearPlane - zfarPlane)
            m.M41 = (left + right) / (left - right)
            m.M42 = (top + bottom) / (bottom - top)
            m.M43 = znearPlane / (znearPlane - zfarPlane)
            m.M44 = 1
            Return m
        End Function

        ''' <summary>2-D transformation in the xy plane:
        ''' Msc^-1 * Msr^-1 * Ms * Msr * Msc * Mrc^-1 * Mr * Mrc * Mt.</summary>
        Public Shared Function Transformation2D(ByVal scalingCenter As Vector2, ByVal scalingRotation As Single, ByVal scaling As Vector2, ByVal rotationCenter As Vector2, ByVal rotation As Single, ByVal translation As Vector2) As Matrix
            Dim msc As Matrix = Matrix.Translation(scalingCenter.X, scalingCenter.Y, 0)
            Dim msr As Matrix = RotationZ(scalingRotation)
            Dim mrc As Matrix = Matrix.Translation(rotationCenter.X, rotationCenter.Y, 0)
            Return Invert(msc) * Invert(msr) * Matrix.Scaling(scaling.X, scaling.Y, 1) * msr * msc * _
                   Invert(mrc) * RotationZ(rotation) * mrc * Matrix.Translation(translation.X, translation.Y, 0)
        End Function

        Public Overrides Function ToString() As String
            Return String.Join(" ", Array.ConvertAll(ToArray(), Function(v) v.ToString()))
        End Function
    End Structure

End Namespace
