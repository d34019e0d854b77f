Imports System.Drawing
Imports System.Threading
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.IO
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Math

Public Class GraphicsMeshCollection

    Private m_MeshIndex As New SortedDictionary(Of Integer, Mesh)
    ''' <summary>
    ''' m_Matrix and m_Materials receive one entry for every mesh added, in the same order as the
    ''' keys are assigned, and lose it when the mesh is removed.
    ''' </summary>
    Private m_Matrix As New List(Of Matrix)
    Private m_Materials As New List(Of Material)
    Private m_CurrentIndex As Integer
    Private m_D3DDev As Device

    Public Sub New(ByVal CurrentD3DDev As Device)
        m_D3DDev = CurrentD3DDev
    End Sub

#Region "Frame1"
    Default Public ReadOnly Property CurrentMesh(ByVal index As Integer) As Mesh
        Get
            ' The index is a position in ascending key order, not the key returned by the Add
            ' functions. Once a mesh is removed, later positions no longer match their keys.
            CurrentMesh = m_MeshIndex.ElementAt(index).Value
        End Get
    End Property
    Public ReadOnly Property CurrentMatrix(ByVal index As Integer) As Matrix
        Get
            CurrentMatrix = m_Matrix.ElementAt(index)
        End Get
    End Property
    '*684
    Public ReadOnly Property CurrentMaterial(ByVal index As Integer) As Material
        Get
            'Return the material
            CurrentMaterial = m_Materials.ElementAt(index)
        End Get
    End Property

    Public ReadOnly Property Size() As Integer
        Get
            Size = m_MeshIndex.Count
        End Get
    End Property

#End Region

#Region "Frame2"
    ' Functions responsible for adding meshes,removing meshes,and drawing all the meshes and performing hit test.

    Private m_Mat As Matrix
    Private m_Material As Material 'Made Global 
    Public ReadOnly Property Matrix() As Matrix
        Get
            Matrix = m_Mat
        End Get
    End Property
    Public Property Material() As Material
        Get
            Material = m_Material
        End Get
        Set(ByVal value As Material)
            m_Material = value

        End Set
    End Property
    ''' <summary>
    ''' Count is the next key to be handed out, not the number of stored meshes. Size gives the
    ''' number of stored meshes.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            'Return the index
            Count = m_CurrentIndex
        End Get
    End Property


    Private Function getIdentityMatrix() As Matrix
        ' Return a new identity matrix (so all frames in mesh are transformed correctly)
        Dim m As New Matrix
        m = Matrix.Identity
        getIdentityMatrix = m
    End Function

    Public Function AddOneMesh(ByVal NumberVerts As Integer, ByVal NumberFaces As Integer, ByVal Indices(,) As Integer, ByVal X() As Single, ByVal Y() As Single, ByVal Z() As Single, ByVal Color() As Integer, ByVal Materialcolor As Integer, ByVal UseNPatchTesselation As Boolean) As Integer
        Dim vertexCounter As Integer
        Dim i As Integer
        ' Indices is 1-based, with rows 1..NumberFaces and columns 1..3. Each value has 1
        ' subtracted to make it a 0-based vertex number, and the result must fit in a Short.
        Dim myIndices(3 * NumberFaces - 1) As Short
        Dim myIndices2() As Integer
        vertexCounter = 0
        For i = 1 To NumberFaces
            myIndices(vertexCounter) = Indices(i, 1) - 1
            vertexCounter = vertexCounter + 1
            myIndices(vertexCounter) = Indices(i, 2) - 1
            vertexCounter = vertexCounter + 1
            myIndices(vertexCounter) = Indices(i, 3) - 1
            vertexCounter = vertexCounter + 1
        Next i
        Dim myMesh As New Mesh(NumberFaces, NumberVerts, MeshFlags.Managed, CustomVertex.PositionNormalColored.Format, m_D3DDev)
        Dim vertexBuffer As VertexBuffer = myMesh.VertexBuffer
        Dim stream As GraphicsStream
        Using (vertexBuffer)
            stream = vertexBuffer.Lock(0, 0, 0)
            Dim v As CustomVertex.PositionNormalColored
            ' X, Y, Z and Color are read from element 1 to NumberVerts, and element 0 is ignored.
            ' This overload gives every vertex the normal (0,0,1).
            For i = 1 To NumberVerts
                stream.Write(New CustomVertex.PositionNormalColored(X(i), Y(i), Z(i), 0.0!, 0.0!, 1.0!, Color(i)))
            Next i
            vertexBuffer.Unlock()
        End Using
        Dim index As Short()
        index = CType(myMesh.LockIndexBuffer(GetType(Short), LockFlags.None, New Integer() {(myMesh.NumberFaces * 3)}), Short())
        ' Only the first 3*NumberFaces entries of the locked index buffer are written.
        For i = 0 To 3 * NumberFaces - 1
            index(i) = myIndices(i)
        Next i
        myMesh.UnlockIndexBuffer()
        ' TessellateNPatches takes the face adjacency: for each edge of each face, the face that
        ' shares it, or -1.
        ReDim myIndices2(3 * NumberFaces - 1)
        myMesh.GenerateAdjacency(0.0!, myIndices2)
        ' Any failure in Clone or TessellateNPatches is swallowed. myMesh then holds the
        ' untessellated mesh if Clone failed, or the 32-bit clone if tessellation failed.
        Try
            ' The mesh is cloned with 32-bit indices and the NPatches flag before it is
            ' tessellated with 5 segments per edge.
            myMesh = myMesh.Clone(MeshFlags.Managed Or MeshFlags.NPatches Or MeshFlags.Use32Bit, CustomVertex.PositionNormalColored.Format, m_D3DDev)
            myMesh = Mesh.TessellateNPatches(myMesh, myIndices2, 5.0!, True)
        Catch ex As Exception
            Dim aa As Integer
            aa = 0
        End Try
        m_CurrentIndex = m_CurrentIndex + 1
        ' The key is the count before this add. Keys start at 0, only increase and are never
        ' reused, so Count can exceed Size after removals.
        m_MeshIndex.Add(m_CurrentIndex - 1, myMesh)
        Dim MAT As New Matrix
        MAT = getIdentityMatrix()
        m_Matrix.Add(MAT)
        Dim mymat As Material
        mymat = CreateMaterial(Materialcolor)
        m_Materials.Add(mymat)
        AddOneMesh = m_CurrentIndex - 1
    End Function

    Private Function RotateThenTranslateMatrix(ByVal Ux As Single, ByVal UY As Single, ByVal Uz As Single, ByVal Rx As Single, ByVal Ry As Single, ByVal Rz As Single) As Matrix
        Dim Mat As Matrix = Matrix.Identity
        Dim c(,) As Single = FindDirectionCosines(Ux, UY, Uz, Rx, Ry, Rz)
        Mat.M11 = c(1, 1)
        Mat.M12 = c(1, 2)
        Mat.M13 = c(1, 3)
        Mat.M21 = c(2, 1)
        Mat.M22 = c(2, 2)
        Mat.M23 = c(2, 3)
        Mat.M31 = c(3, 1)
        Mat.M32 = c(3, 2)
        Mat.M33 = c(3, 3)
        ' Row 4 holds the translation in Direct3D's row-vector layout, so vertices are rotated
        ' about the origin and then moved to U.
        Mat.M41 = Ux
        Mat.M42 = UY
        Mat.M43 = Uz

        RotateThenTranslateMatrix = Mat
    End Function

    ' Returns the Direction Cosines corresponding to the line defined by BOTH the U vector and then Translate to the U vector
    Private Function FindDirectionCosines(ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal z2 As Single) As Single(,)
        ' The array is declared 0..3, but only the 1-based rows and columns 1..3 are filled or
        ' read.
        Dim c(3, 3) As Single
        Dim myDist As Double = Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2 + (z2 - z1) ^ 2)
        ' When R equals U there is no direction, so the shape keeps its own axes. This includes
        ' every shape added with all optional arguments left at 0.
        If myDist = 0.0 Then
            c(1, 1) = 1 : c(2, 2) = 1 : c(3, 3) = 1
            FindDirectionCosines = c
            Exit Function
        End If
        Dim pt1 As New Vector3(x2 - x1, y2 - y1, z2 - z1)
        Dim Vec As New Vector3(0.0!, 0.0!, 1.0!)
        pt1 = Vector3.Normalize(pt1)
        ' The pure ±Z directions are handled first because their cross product with (0,0,1) is
        ' zero and cannot be normalized. The 0.00001 tolerance applies to components of the unit
        ' vector.
        If Abs(pt1.Z - 1) < 0.00001 Then
            ' if pt2 is directly above add an identity matrix
            c(1, 1) = 1 : c(2, 2) = 1 : c(3, 3) = 1
        ElseIf Abs(pt1.Z + 1) < 0.00001 Then
            ' if pt2 is directly below add a 180 rotation matrix about x axis
            c(1, 1) = 1 : c(2, 2) = -1 : c(3, 3) = -1
        ElseIf Abs(pt1.X - 1) < 0.00001 Then  ' X Axis
            ' if pt2 is just an outside point along X axis
            ' Rotate 90 deg about Y axis
            c(1, 1) = 0 : c(1, 2) = 0 : c(1, 3) = -1
            c(2, 1) = 0 : c(2, 2) = 1 : c(2, 3) = 0
            c(3, 1) = 1 : c(3, 2) = 0 : c(3, 3) = 0
        ElseIf Abs(pt1.X + 1) < 0.00001 Then  ' -x Axis
            ' if pt2 is just an outside point along -X axis
            ' Rotate -90 deg about Y axis
            c(1, 1) = 0 : c(1, 2) = 0 : c(1, 3) = 1
            c(2, 1) = 0 : c(2, 2) = 1 : c(2, 3) = 0
            c(3, 1) = -1 : c(3, 2) = 0 : c(3, 3) = 0
        ElseIf Abs(pt1.Y - 1) < 0.00001 Then  ' y Axis
            ' if pt2 is just an outside point along y axis
            ' Rotate -90 deg about x axis
            c(1, 1) = 1 : c(2, 3) = -1 : c(3, 2) = 1

        ElseIf Abs(pt1.Y + 1) < 0.00001 Then  ' -y Axis
            ' if pt2 is just an outside point along -y axis
            ' Rotate 90 deg about x axis
            c(1, 1) = 1 : c(2, 3) = 1 : c(3, 2) = -1
        Else
            ' General case: t1 is perpendicular to the direction and the Z axis, and t2 completes
            ' the frame. Example: U=(0,0,0), R=(3,4,0) gives a distance of 5, pt1=(0.6,0.8,0),
            ' t1=(0.8,-0.6,0) and t2=(0,0,-1). Rows are the local x, y and z axes: t1, t2, pt1.
            Dim t1 As Vector3 = Vector3.Cross(pt1, Vec)
            t1 = Vector3.Normalize(t1)
            Dim t2 As Vector3 = Vector3.Cross(pt1, t1)
            t2 = Vector3.Normalize(t2)
            c(3, 1) = pt1.X
            c(3, 2) = pt1.Y
            c(3, 3) = pt1.Z

            c(1, 1) = t1.X
            c(1, 2) = t1.Y
            c(1, 3) = t1.Z

            c(2, 1) = t2.X
            c(2, 2) = t2.Y
            c(2, 3) = t2.Z
        End If
        FindDirectionCosines = c
    End Function
    Private Function CreateMaterial(ByVal Incolor As Integer) As Material
        'Create a Material with the Given Color
        Dim Mt As New Material
        ' Incolor is a packed ARGB value. Its alpha is replaced by 255, and the same colour is
        ' used for ambient and diffuse.
        Dim returnedColor As Color = Color.FromArgb(Incolor)
        Mt.Ambient = Color.FromArgb(255, returnedColor.R, returnedColor.G, returnedColor.B)
        Mt.Diffuse = Color.FromArgb(255, returnedColor.R, returnedColor.G, returnedColor.B)
        'Return the Material
        CreateMaterial = Mt
    End Function
    '*684
    Public Function AddOneMesh(ByVal NumberVerts As Integer, ByVal NumberFaces As Integer, ByVal Indices(,) As Integer, ByVal X() As Single, ByVal Y() As Single, ByVal Z() As Single, ByVal Color() As Integer, ByVal NX() As Single, ByVal Ny() As Single, ByVal Nz() As Single, ByVal Materialcolor As Integer) As Integer
        Dim vertexCounter As Integer
        Dim i As Integer
        Dim myIndices(3 * NumberFaces - 1) As Short
        vertexCounter = 0
        For i = 1 To NumberFaces
            myIndices(vertexCounter) = Indices(i, 1) - 1
            vertexCounter = vertexCounter + 1
            myIndices(vertexCounter) = Indices(i, 2) - 1
            vertexCounter = vertexCounter + 1
            myIndices(vertexCounter) = Indices(i, 3) - 1
            vertexCounter = vertexCounter + 1
        Next i
        Dim myMesh As New Mesh(NumberFaces, NumberVerts, MeshFlags.Managed, CustomVertex.PositionNormalColored.Format, m_D3DDev)
        Dim vertexBuffer As VertexBuffer = myMesh.VertexBuffer
        Dim stream As GraphicsStream
        Using (vertexBuffer)
            stream = vertexBuffer.Lock(0, 0, 0)
            Dim v As CustomVertex.PositionNormalColored
            ' NX, Ny and Nz supply per-vertex normals, also read 1-based. No N-patch tessellation
            ' is done in this overload.
            For i = 1 To NumberVerts
                stream.Write(New CustomVertex.PositionNormalColored(X(i), Y(i), Z(i), NX(i), Ny(i), Nz(i), Color(i)))
            Next i
            vertexBuffer.Unlock()
        End Using
        Dim index As Short()
        index = CType(myMesh.LockIndexBuffer(GetType(Short), LockFlags.None, New Integer() {(myMesh.NumberFaces * 3)}), Short())
        For i = 0 To 3 * NumberFaces - 1
            index(i) = myIndices(i)
        Next i
        myMesh.UnlockIndexBuffer()
        m_CurrentIndex = m_CurrentIndex + 1
        m_MeshIndex.Add(m_CurrentIndex - 1, myMesh)
        ' Create a Directional Matrix for the Mesh
        Dim MAT As New Matrix
        MAT = getIdentityMatrix()
        m_Matrix.Add(MAT)
        'Create a New Material (* 684)
        Dim mymat As Material
        mymat = CreateMaterial(Materialcolor)

        m_Materials.Add(mymat)
        AddOneMesh = m_CurrentIndex - 1
    End Function

    '*684
    Public Function AddCylinder(ByVal radius1 As Single, ByVal radius2 As Single, ByVal length As Single, ByVal slices As Integer, ByVal stacks As Integer, ByVal clr As Integer, Optional ByVal Ux As Single = 0.0, Optional ByVal UY As Single = 0.0, Optional ByVal Uz As Single = 0.0, Optional ByVal Rx As Single = 0.0, Optional ByVal Ry As Single = 0.0, Optional ByVal Rz As Single = 0.0) As Integer
        ' Normals are recomputed for the shape, and its placement comes from U (position) and R
        ' (the point it points toward).
        Dim myMesh As Mesh = Mesh.Cylinder(m_D3DDev, radius1, radius2, length, slices, stacks)
        myMesh.ComputeNormals()
        m_CurrentIndex = m_CurrentIndex + 1
        m_MeshIndex.Add(m_CurrentIndex - 1, myMesh)
        ' Create a Directional Matrix for the Mesh
        m_Matrix.Add(RotateThenTranslateMatrix(Ux, UY, Uz, Rx, Ry, Rz))
        'Create a New Material (* 684)
        Dim mymat As Material
        mymat = CreateMaterial(clr)
        m_Materials.Add(mymat)
        AddCylinder = m_CurrentIndex - 1
    End Function
    '*684
    Public Function AddSphere(ByVal radius1 As Single, ByVal slices As Integer, ByVal stacks As Integer, ByVal clr As Integer, Optional ByVal Ux As Single = 0.0, Optional ByVal UY As Single = 0.0, Optional ByVal Uz As Single = 0.0, Optional ByVal Rx As Single = 0.0, Optional ByVal Ry As Single = 0.0, Optional ByVal Rz As Single = 0.0) As Integer
        Dim myMesh As Mesh = Mesh.Sphere(m_D3DDev, radius1, slices, stacks)
        myMesh.ComputeNormals()
        m_CurrentIndex = m_CurrentIndex + 1
        m_MeshIndex.Add(m_CurrentIndex - 1, myMesh)
        ' Create a Directional Matrix for the Mesh
        m_Matrix.Add(RotateThenTranslateMatrix(Ux, UY, Uz, Rx, Ry, Rz))
        'Create a New Material (* 684)

        Dim mymat As Material
        mymat = CreateMaterial(clr)
        m_Materials.Add(mymat)
        AddSphere = m_CurrentIndex - 1
    End Function
    '*684
    Public Function AddTorus(ByVal innerRadius As Single, ByVal outerRadius As Single, ByVal sides As Integer, ByVal rings As Integer, ByVal clr As Integer, Optional ByVal Ux As Single = 0.0, Optional ByVal UY As Single = 0.0, Optional ByVal Uz As Single = 0.0, Optional ByVal Rx As Single = 0.0, Optional ByVal Ry As Single = 0.0, Optional ByVal Rz As Single = 0.0) As Integer
        Dim myMesh As Mesh = Mesh.Torus(m_D3DDev, innerRadius, outerRadius, sides, rings)
        myMesh.ComputeNormals()
        m_CurrentIndex = m_CurrentIndex + 1
        m_MeshIndex.Add(m_CurrentIndex - 1, myMesh)
        ' Create a Directional Matrix for the Mesh
        m_Matrix.Add(RotateThenTranslateMatrix(Ux, UY, Uz, Rx, Ry, Rz))
        'Create a New Material (* 684)
        Dim mymat As Material
        mymat = CreateMaterial(clr)
        m_Materials.Add(mymat)
        AddTorus = m_CurrentIndex - 1
    End Function
    '*684
    Public Function AddBox(ByVal width As Single, ByVal height As Single, ByVal depth As Single, ByVal clr As Integer, Optional ByVal Ux As Single = 0.0, Optional ByVal UY As Single = 0.0, Optional ByVal Uz As Single = 0.0, Optional ByVal Rx As Single = 0.0, Optional ByVal Ry As Single = 0.0, Optional ByVal Rz As Single = 0.0) As Integer
        Dim myMesh As Mesh = Mesh.Box(m_D3DDev, width, height, depth)
        myMesh.ComputeNormals()
        m_CurrentIndex = m_CurrentIndex + 1
        m_MeshIndex.Add(m_CurrentIndex - 1, myMesh)
        ' Create a Directional Matrix for the Mesh
        m_Matrix.Add(RotateThenTranslateMatrix(Ux, UY, Uz, Rx, Ry, Rz))
        'Create a New Material (* 684)
        Dim mymat As Material
        mymat = CreateMaterial(clr)
        m_Materials.Add(mymat)
        AddBox = m_CurrentIndex - 1
    End Function

    Public Function PerformHitTest(ByVal x As Integer, ByVal y As Integer, ByRef minDistance As Double) As Boolean
        ' Test if there is anything in a given screen location (for nodal pick operation)
        Dim Success As Boolean = False
        If x < 0 Then x = 0
        If y < 0 Then y = 0
        ' The click is clamped to the viewport, with Width and Height themselves allowed.
        If x > m_D3DDev.Viewport.Width Then x = m_D3DDev.Viewport.Width
        If y > m_D3DDev.Viewport.Height Then y = m_D3DDev.Viewport.Height
        For I As Integer = 0 To Size - 1
            Dim Mesh As Mesh = m_MeshIndex.ElementAt(I).Value
            Dim pickRaySource As New Vector3(x, y, 0)
            Dim pickRayTarget As New Vector3(x, y, 1)
            ' Each mesh is drawn with its own matrix in m_Matrix as the World transform, so the
            ' ray is unprojected through that matrix into the frame its vertices are stored in.
            pickRaySource.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_Matrix(I))
            pickRayTarget.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_Matrix(I))
            ' The ray runs from the near plane (z=0) toward the far plane (z=1).
            Dim Direction As New Vector3(pickRayTarget.X - pickRaySource.X, pickRayTarget.Y - pickRaySource.Y, pickRayTarget.Z - pickRaySource.Z)
            Direction.Normalize()
            Dim Info As Direct3D.IntersectInformation
            Dim Hit As Boolean = Mesh.Intersect(pickRaySource, Direction, Info)
            If Hit Then
                If Not Success Then
                    ' minDistance is written only when at least one mesh is hit, so on a miss the
                    ' caller's value is left as it was. It keeps the nearest hit distance along
                    ' the normalized ray.
                    minDistance = Info.Dist
                    Success = True
                Else
                    minDistance = Min(minDistance, Info.Dist)
                End If
            End If
        Next
        PerformHitTest = Success
    End Function

    ''' <summary>
    ''' Box pick: True when the origin of a mesh (the translation of its matrix) projects inside
    ''' the screen rectangle given by the two corners.
    ''' </summary>
    Public Function PerformHitTest(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Boolean
        Dim rect As New Rectangle(Math.Min(x1, x2), Math.Min(y1, y2), Math.Abs(x2 - x1), Math.Abs(y2 - y1))
        For I As Integer = 0 To m_Matrix.Count - 1
            Dim w As New Vector3(m_Matrix(I).M41, m_Matrix(I).M42, m_Matrix(I).M43)
            w.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            If rect.Contains(CInt(w.X), CInt(w.Y)) Then Return True
        Next
        Return False
    End Function

    Public Function RemoveMesh(ByVal Index As Integer) As Boolean
        'Remove Mesh from collection
        If m_MeshIndex.Remove(Index) Then
            ' The mesh's position is the number of keys below it.
            Dim Position As Integer = m_MeshIndex.Keys.Where(Function(k) k < Index).Count()
            m_Matrix.RemoveAt(Position)
            m_Materials.RemoveAt(Position)
        End If
        RemoveMesh = True
    End Function

    Public Function RemoveMeshes(ByVal TotalMeshes As Integer, ByVal Index() As Integer) As Boolean
        'Remove Multiple Meshes from collection
        For I As Integer = 1 To TotalMeshes
            RemoveMesh(Index(I))
        Next
        RemoveMeshes = True
    End Function

    Public Sub Dispose()
        Finalize()
    End Sub

#End Region

End Class

Public Class GraphicsTextCollection
    Structure DXText
        Public text As String
        Public x1 As Double
        Public y1 As Double
        Public z1 As Double
        Public x2 As Double
        Public y2 As Double
        Public z2 As Double
        Public Size As Double
        Public color As Integer
        Public angle As Double
        Public align As Char
        Public verticalAlignment As Char
        Public Sx3 As Double
        Public Sy3 As Double
        Public aAngle As Double
        Public check As Boolean
        Public check2 As Boolean
        Public Sub SetDisplayStuff(ByVal inx As Double, ByVal InY As Double, ByVal InAngle As Double, ByVal inCheck As Boolean, ByVal inCheck2 As Boolean)
            'Purpose: Set the Display Stuff for this Structure
            Sx3 = inx : Sy3 = InY : aAngle = InAngle : check = inCheck : check2 = inCheck2
        End Sub
    End Structure

    Private m_TextIndex As New SortedDictionary(Of Integer, DXText)
    Private m_CurrentIndex As Integer = 0

#Region "Frame1"

    Default Public Property CurrentDXText(ByVal index As Integer) As DXText
        Get
            CurrentDXText = m_TextIndex.ElementAt(index).Value
        End Get
        Set(ByVal value As DXText)
            m_TextIndex.Item(m_TextIndex.ElementAt(index).Key) = value
        End Set
    End Property
#End Region

 
    ''' <summary>
    ''' This looks up by key, not by position, and throws if the key is absent.
    ''' </summary>
    Public Function Item(ByVal Index As Integer) As DXText
        'Purpose: Returns the 'Item' for a given Index. Will be Called by EssentialObjectVar  
        '(Overloaded in the DxText Collection)
        Return m_TextIndex.Item(Index)
    End Function


    Public ReadOnly Property Size() As Integer
        Get
            Size = m_TextIndex.Count
        End Get
    End Property


#Region "Frame2"
    Public Function AddOneText(ByVal Intext As String, ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal z2 As Single, ByVal Size As Single, ByVal Color As Integer, ByVal angle As Single, Optional ByVal align As Char = "C"c, Optional ByVal verticalalign As Char = "C"c) As Integer
        Dim newtext As New DXText
        newtext.text = Intext
        newtext.x1 = x1
        newtext.y1 = y1
        newtext.z1 = z1
        newtext.x2 = x2
        newtext.y2 = y2
        newtext.z2 = z2
        newtext.Size = Size
        newtext.color = Color
        newtext.angle = angle
        newtext.align = align
        newtext.verticalAlignment = verticalalign
        m_CurrentIndex = m_CurrentIndex + 1
        ' Text keys start at 0 and only increase, so they are never reused after a removal.
        m_TextIndex.Add(m_CurrentIndex - 1, newtext)
        AddOneText = m_CurrentIndex - 1
    End Function

    Public Function AddTexts(ByVal TotalTexts As Integer, ByVal Intext() As String, ByVal x1() As Single, ByVal y1() As Single, ByVal z1() As Single, ByVal x2() As Single, ByVal y2() As Single, ByVal z2() As Single, ByVal Size() As Single, ByVal Color() As Integer, ByVal angle() As Single) As Integer()
        Dim i As Integer
        Dim j As Integer = 0
        ' A single structure is reused, and each Add stores a copy. align and verticalAlignment
        ' are never set here, so they keep their defaults rather than "C".
        Dim newtext As New DXText
        ' Slot 0 is unused. Slot i holds the key of input i, matching the 1-based input arrays.
        Dim Returnindexes(0 To TotalTexts) As Integer
        For i = 1 To TotalTexts
            j = j + 1
            newtext.text = Intext(j)
            newtext.x1 = x1(j)
            newtext.y1 = y1(j)
            newtext.z1 = z1(j)
            newtext.x2 = x2(j)
            newtext.y2 = y2(j)
            newtext.z2 = z2(j)
            newtext.Size = Size(j)
            newtext.color = Color(j)
            newtext.angle = angle(j)
            m_CurrentIndex = m_CurrentIndex + 1
            m_TextIndex.Add(m_CurrentIndex - 1, newtext)
            Returnindexes(i) = m_CurrentIndex - 1
        Next i
        Return Returnindexes
    End Function

    Public Function RemoveText(ByVal Index As Integer) As Boolean
        'Remove the Given Text Collection
        'Purpose: Remove a text object from the collection
        m_TextIndex.Remove(Index)
        RemoveText = True
    End Function

    Public Function AddText(ByVal Index As Integer, ByVal inValue As DXText) As Boolean
        'Add the Given Text Collection
        m_TextIndex.Add(Index, inValue)
        AddText = True
    End Function

    Public Function RemoveTexts(ByVal TotalLines As Integer, ByVal Index() As Integer) As Boolean
        'Purpose: Remove Multiple Text Objects from the collection
        For j As Integer = 1 To TotalLines
            m_TextIndex.Remove(Index(j))
        Next
        RemoveTexts = True
    End Function

    Public Sub Dispose()
        Finalize()
    End Sub


#End Region

End Class

Public Class GraphicsPointCollection

    Structure DX2dPoint
        Public x1 As Double
        Public y1 As Double
        Public z1 As Double
        Public sx As Single
        Public sy As Single
        Public sz As Single
        Public check As Boolean
        Public color As Integer
        Public Sub SetDisplayStuff(ByVal InSx As Single, ByVal inSy As Single, ByVal inSz As Single, ByVal inCheck As Boolean)
            'Purpose: Set the Display Stuff for this Structure
            sx = InSx : sy = inSy : sz = inSz : check = inCheck
        End Sub
    End Structure

    Private m_2dTextIndex As New SortedDictionary(Of Integer, DX2dPoint)
    Private m_CurrentIndex As Integer = 0

#Region "Frame1"

    Default Public Property CurrentDXText(ByVal index As Integer) As DX2dPoint
        Get
            ' Get and Set both take the index as a position in ascending key order, not the key
            ' returned by the Add functions.
            CurrentDXText = m_2dTextIndex.ElementAt(index).Value
        End Get
        Set(ByVal value As DX2dPoint)
            m_2dTextIndex.Item(m_2dTextIndex.ElementAt(index).Key) = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' This looks up by key, not by position, and throws if the key is absent.
    ''' </summary>
    Public Function Item(ByVal Index As Integer) As DX2dPoint
        'Purpose: Returns the 'Item' for a given Index. Will be Called by EssentialObjectVar  
        '(Overloaded in the Dx2dPoint Collection)
        Return m_2dTextIndex.Item(Index)
    End Function

    Public ReadOnly Property Size() As Integer
        Get
            Size = m_2dTextIndex.Count
        End Get
    End Property


#Region "Frame2"
    Public Function AddOne2dPoint(ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, ByVal Color As Integer) As Integer
        Dim newtext As New DX2dPoint
        newtext.x1 = x1
        newtext.y1 = y1
        newtext.z1 = z1
        newtext.color = Color
        m_CurrentIndex = m_CurrentIndex + 1
        ' Point keys start at 0 and only increase, so they are never reused after a removal.
        m_2dTextIndex.Add(m_CurrentIndex - 1, newtext)
        AddOne2dPoint = m_CurrentIndex - 1
    End Function

    Public Function Add2DPoints(ByVal TotalTexts As Integer, ByVal x1() As Single, ByVal y1() As Single, ByVal z1() As Single, ByVal Color() As Integer) As Integer()
        Dim i As Integer
        Dim j As Integer = 0
        Dim newtext As New DX2dPoint
        ' Slot 0 is unused. Slot i holds the key of input point i.
        Dim Returnindexes(0 To TotalTexts) As Integer
        For i = 1 To TotalTexts
            j = j + 1
            newtext.x1 = x1(j)
            newtext.y1 = y1(j)
            newtext.z1 = z1(j)
            newtext.color = Color(j)
            m_CurrentIndex = m_CurrentIndex + 1
            m_2dTextIndex.Add(m_CurrentIndex - 1, newtext)
            Returnindexes(i) = m_CurrentIndex - 1
        Next i
        Return Returnindexes
    End Function
    Public Function Remove2dPoint(ByVal Index As Integer) As Boolean
        'Purpose: Remove a 2dpoint object from the collection
        m_2dTextIndex.Remove(Index)
        Remove2dPoint = True
    End Function

    Public Function Add2DPoint(ByVal Index As Integer, ByVal inValue As DX2dPoint) As Boolean
        'Purpose: Add 2DPoint objects to the collection (Used in the XMLReaderNTextMisc/XmlWriterMisc)
        m_2dTextIndex.Add(Index, inValue)
        Add2DPoint = True
    End Function

    Public Function Remove2dpoints(ByVal TotalLines As Integer, ByVal Index() As Integer) As Boolean
        'Purpose: Remove Multiple 2Dpoint Objects from the collection
        For j As Integer = 1 To TotalLines
            m_2dTextIndex.Remove(Index(j))
        Next
        Remove2dpoints = True
    End Function



    Public Sub Dispose()
        Finalize()
    End Sub
#End Region
End Class
