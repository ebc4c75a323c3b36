' Represents a planar area as a 1-based array of sPoint3D vertices, with slot 0 left unused. It
' also carries thickness, loads, tags and the base entity properties held in myEnt. Move,
' MirrorAboutAxis, the axis Rotate overloads, Scale and Transform apply their change to each
' vertex in turn, and GetBounds and UpdateBounds fold the vertices into a bounds box. GetTriangles
' splits a three- or four-vertex area into triangles, GetTriangleEntities wraps them in a
' cGMEntities, and GetEdgeLines returns the closed boundary as lines. FromGraphicEntity2D builds
' the area from a 2D polygon with Z set to zero, and ToGraphicEnt2D projects each vertex back onto
' a view plane.
Namespace Gr3D
''' <summary>
''' Defines an area object for use in Geometry Modeling.
''' </summary>
''' <remarks></remarks>
Public Class cGMPolygon
    Implements iGeomEntity3D
    ''' <summary>
    ''' Caption, IDName, ObjType, DisplayTag, IsAlive, ParentID, ParentType, Tag and Location all
    ''' read and write this one field, which is why Clone copies those nine properties one by one
    ''' through their setters.
    ''' </summary>
    Private myEnt As sBaseEnt3D 'Holds all the base properties: ID, NumIDs, Color, LineStyle, LineWeight, Tag

    ''' <summary>
    ''' Thickness of the area.
    ''' </summary>
    Public Thickness As Double

    Public Loads As sGMAreaLoads

    ''' <summary>
    ''' Array of points defining the area.
    ''' </summary>
    Public Points() As sPoint3D
    Public ParamID As String

    Public Tag1 As String
    Public Tag2 As String
    Public Tag3 As String

#Region "Constructors"

    ''' <summary>
    ''' ReDim Points(0) makes one slot, index 0, which no vertex loop reads, so a new polygon has no
    ''' vertices: GetTriangles gives no triangles, GetEdgeLines gives no lines and ToGraphicEnt2D
    ''' returns Nothing.
    ''' </summary>
    Public Sub New()
        ReDim Me.Points(0)
    End Sub

    ''' <summary>
    ''' Sizes Points to hold vertices 1 through inCount, with slot 0 unused. For inCount 4 the array
    ''' has five slots and GetTriangles treats it as a quad.
    ''' </summary>
    Public Sub New(ByVal inCount As Integer)
        ReDim Me.Points(inCount)
    End Sub

    ''' <summary>
    ''' Fills the vertices through FromGraphicEntity2D. If the entity's type string does not match
    ''' sPolygon2D nothing is set and Points stays Nothing, which is why the other methods test
    ''' Points before use.
    ''' </summary>
    Public Sub New(ByVal inPg As Gr2D.cPolygon2D)
        Me.FromGraphicEntity2D(inPg)
    End Sub

    ''' <summary>
    ''' Places the four corners in order at indices 1 to 4, the layout GetTriangles splits into two
    ''' triangles along the 1-3 diagonal.
    ''' </summary>
    Public Sub New(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inP3 As sPoint3D, ByVal inP4 As sPoint3D)
        ReDim Me.Points(4)
        Me.Points(1) = inP1
        Me.Points(2) = inP2
        Me.Points(3) = inP3
        Me.Points(4) = inP4
    End Sub

#End Region

    Public Function Clone() As iGeomEntity3D _
        Implements iGeomEntity3D.Clone

        Dim aArea As New cGMPolygon() With {.IDName = Me.IDName,
                                            .Caption = Me.Caption}
        ' Cloning the array gives the copy its own array, so a later ReDim or slot assignment on
        ' one polygon leaves the other's array alone.
        aArea.Points = CType(Me.Points.Clone, sPoint3D())
        aArea.Thickness = Me.Thickness
        aArea.Loads = Me.Loads.Clone
        aArea.Location = Me.Location

        aArea.ObjType = Me.ObjType
        aArea.DisplayTag = Me.DisplayTag
        aArea.Tag = Me.Tag
        aArea.Tag1 = Me.Tag1
        aArea.Tag2 = Me.Tag2
        aArea.Tag3 = Me.Tag3
        aArea.ParamID = Me.ParamID
        aArea.IsAlive = Me.IsAlive
        aArea.ParentID = Me.ParentID
        aArea.ParentType = Me.ParentType

        Return aArea
    End Function

    Public Sub AssignColor(ByVal inClr As Integer) _
        Implements iGeomEntity3D.AssignColor

        For i As Integer = 0 To Me.Points.Count - 1
            Me.Points(i).Color = inClr
        Next

    End Sub

    Public Property Location() As String
        Get
            Return Me.myEnt.Location
        End Get
        Set(ByVal value As String)
            Me.myEnt.Location = value
        End Set
    End Property

    ''' <summary>
    ''' The loop starts at 1 because GetTriangles leaves slot 0 empty. For a vertex count
    ''' GetTriangles does not split, the returned collection stays empty.
    ''' </summary>
    Public Function GetTriangleEntities(ByVal inUseCW As Boolean) As cGMEntities
        'Returns the triangles of this area as entities

        Dim aEnts As New cGMEntities(0)
        Dim aTris() As cGMTriangle = Me.GetTriangles(inUseCW)
        For i As Integer = 1 To aTris.GetUpperBound(0)
            aEnts.Add(aTris(i))
        Next

        Return aEnts
    End Function

    Public Function GetTriangles(ByVal inUseCW As Boolean) As cGMTriangle()
        'Returns triangles defining the placement of this area based on the input points.
        '4 points, 2 triangles
        '3 points, 1 triangle
        Dim aTris() As cGMTriangle = New cGMTriangle(0) {}

        If Me.Points Is Nothing = False Then
            ' The cases test the upper bound, which equals the vertex count because slot 0 is
            ' unused. An upper bound of 5 is split the same way as 4, so a fifth vertex is in no
            ' triangle. Any other count returns the one-slot array holding only Nothing.
            Select Case Me.Points.GetUpperBound(0)
                Case 3
                    ReDim aTris(1)
                    aTris(1) = New cGMTriangle(Me.Points(1), Me.Points(2), Me.Points(3))
                    ' The single triangle always gets UpdateNormals(True), whatever inUseCW is.
                    aTris(1).UpdateNormals(True)

                Case 4, 5
                    ReDim aTris(2)
                    ' Both branches split along the diagonal from vertex 1 to vertex 3. With
                    ' inUseCW the order is reversed, giving 1-4-3 and 1-3-2 instead of 1-2-3 and
                    ' 1-3-4, and UpdateNormals gets the same flag as inUseCW.
                    If inUseCW = True Then
                        aTris(1) = New cGMTriangle(Points(1), Points(4), Points(3))
                        aTris(1).UpdateNormals(True)
                        aTris(2) = New cGMTriangle(Points(1), Points(3), Points(2))
                        aTris(2).UpdateNormals(True)
                    Else
                        aTris(1) = New cGMTriangle(Points(1), Points(2), Points(3))
                        aTris(1).UpdateNormals(False)
                        aTris(2) = New cGMTriangle(Points(1), Points(3), Points(4))
                        aTris(2).UpdateNormals(False)
                    End If
            End Select
        End If

        Return aTris
    End Function

    Public Function GetEdgeLines() As cGMEntities
        'Returns line segments defining the boundaries of this area

        Dim aEnts As New cGMEntities(0)

        If Me.Points Is Nothing = False Then
            ' Joins each vertex to the next. For an upper bound of 4 this gives 1-2, 2-3 and 3-4,
            ' and the closing step below adds 4-1 for four lines in all.
            For i As Integer = 1 To Me.Points.GetUpperBound(0) - 1
                aEnts.Add(New cGMLine(Me.Points(i), Me.Points(i + 1), ""))
            Next

            ' Closes the loop from the last vertex back to vertex 1. An upper bound of 2 therefore
            ' gives 1-2 and 2-1, while an upper bound of 1 gives no lines at all.
            If Me.Points.GetUpperBound(0) > 1 Then
                aEnts.Add(New cGMLine(Me.Points(Me.Points.GetUpperBound(0)), Me.Points(1), ""))
            End If

        End If

        Return aEnts
    End Function

    Public Sub AlignFromLineToOrigin(ByVal inRefLine As sLine3D) _
        Implements iGeomEntity3D.AlignFromLineToOrigin

    End Sub

    Public Sub AlignFromOriginToLine(ByVal inRefLine As sLine3D) _
        Implements iGeomEntity3D.AlignFromOriginToLine

    End Sub


#Region "Interface Properties and Methods"
    Public Property Caption() As String _
        Implements iGeomEntity3D.Caption
        Get
            Return Me.myEnt.Caption
        End Get
        Set(ByVal value As String)
            Me.myEnt.Caption = value
        End Set
    End Property

    Public Property ObjType() As eZENLELIXObjectTypes _
        Implements iGeomEntity3D.ObjType
        Get
            Return Me.myEnt.ObjType
        End Get
        Set(ByVal value As eZENLELIXObjectTypes)
            Me.myEnt.ObjType = value
        End Set
    End Property

    Public Property DisplayTag() As String _
        Implements iGeomEntity3D.DisplayTag
        Get
            Return Me.myEnt.DisplayTag
        End Get
        Set(ByVal value As String)
            Me.myEnt.DisplayTag = value
        End Set
    End Property


    Public Function EntityType() As eGeomEntityTypes Implements iGeomEntity3D.EntityType
        Return eGeomEntityTypes.Area
    End Function

    Public Sub FromGraphicEntity2D(ByVal inEnt As Gr2D.iGraphicEntity2D) Implements iGeomEntity3D.FromGraphicEntity2D
        'Convert the 2-d entity to a polygon
        If inEnt.EntityType = Common.GrEntityTypes.sPolygon2D.ToString Then
            ' The type test compares strings, so this cast only runs when the entity reports the
            ' sPolygon2D name. Any other entity leaves the polygon unchanged.
            Dim aPoly As Gr2D.cPolygon2D = CType(inEnt, Gr2D.cPolygon2D)
            Dim aPtCnt As Integer = aPoly.Points.Count
            ' ReDim discards the existing vertices. The source's points 1 to Count are then copied
            ' with Z set to 0, so a point (2, 5) becomes (2, 5, 0).
            ReDim Me.Points(aPtCnt)
            For i As Integer = 1 To aPtCnt
                Me.Points(i) = New sPoint3D(aPoly.Points(i).X, aPoly.Points(i).Y, 0)
            Next

            Me.IsAlive = True
            Me.DisplayTag = aPoly.DisplayTag
            Me.IDName = aPoly.IDName

        End If

    End Sub

    ''' <summary>
    ''' Starts from a new sBounds3D(0) and grows it over vertices 1 to n through each vertex's
    ''' UpdateBounds. When Points is Nothing, that starting box is returned as it is.
    ''' </summary>
    Public Function GetBounds() As sBounds3D Implements iGeomEntity3D.GetBounds
        Dim aBound As New sBounds3D(0)

        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).UpdateBounds(aBound)
            Next
        End If

        Return aBound
    End Function

    Public Property IDName() As String Implements iGeomEntity3D.IDName
        Get
            Return Me.myEnt.IDName
        End Get
        Set(ByVal value As String)
            Me.myEnt.IDName = value
        End Set
    End Property

    Public Property IsAlive() As Boolean _
        Implements iGeomEntity3D.IsAlive
        Get
            Return Me.myEnt.IsAlive
        End Get
        Set(ByVal value As Boolean)
            Me.myEnt.IsAlive = value
        End Set
    End Property

    ''' <summary>
    ''' Move, both axis Rotate overloads, Scale and Transform follow the same pattern. Each changes
    ''' vertices 1 to n in place through the indexed element and does nothing when Points is
    ''' Nothing.
    ''' </summary>
    Public Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes) Implements iGeomEntity3D.MirrorAboutAxis
        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).MirrorAboutAxis(inAxis)
            Next
        End If
    End Sub

    Public Sub MirrorAboutPlane(ByVal inPlane As sPlane) Implements iGeomEntity3D.MirrorAboutPlane

    End Sub

    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double) Implements iGeomEntity3D.Move
        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).Move(inDx, inDy, inDz)
            Next
        End If
    End Sub

    Public Property ParentID() As String _
        Implements iGeomEntity3D.ParentID
        Get
            Return Me.myEnt.ParentID
        End Get
        Set(ByVal value As String)
            Me.myEnt.ParentID = value
        End Set
    End Property

    Public Property ParentType() As String _
        Implements iGeomEntity3D.ParentType
        Get
            Return Me.myEnt.ParentType
        End Get
        Set(ByVal value As String)
            Me.myEnt.ParentType = value
        End Set
    End Property

    Public Sub ReadFromXML(ByRef inFile As Common.cXMLFile, ByVal inEndTag As String) Implements iGeomEntity3D.ReadFromXML

    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inAngle As Double) Implements iGeomEntity3D.Rotate
        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).Rotate(inAxis, inAngle)
            Next
        End If
    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double) Implements iGeomEntity3D.Rotate
        'Point 3D is self-contained. We can rotate the 3D points directly
        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).Rotate(inAxis, inCX, inCY)
            Next
        End If
    End Sub

    Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As sLine3D) Implements iGeomEntity3D.Rotate

    End Sub

    Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double) Implements iGeomEntity3D.Scale

        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).Scale(inSx, inSy, inSz)
            Next
        End If

        Dim aScale As Double = (inSx + inSy + inSz) / 3

    End Sub

    Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean Implements iGeomEntity3D.SelectAtPoint


    End Function

    Public Property Tag() As String _
        Implements iGeomEntity3D.Tag
        Get
            Return Me.myEnt.Tag
        End Get
        Set(ByVal value As String)
            Me.myEnt.Tag = value
        End Set
    End Property

    Public Function ToGraphicEnt2D(ByVal inPlane As Common.ViewPlanes) As Gr2D.iGraphicEntity2D Implements iGeomEntity3D.ToGraphicEnt2D

        If Me.Points Is Nothing = False Then
            ' The upper bound serves as the vertex count because slot 0 is unused. The 2D polygon
            ' is sized to match, so vertex i lands at index i.
            Dim aPtCount As Integer = Me.Points.GetUpperBound(0)
            ' At least three vertices are needed, and fewer returns Nothing. Each vertex takes the
            ' passed plane's two axes, as sGMPoint projects it.
            If aPtCount > 2 Then
                Dim aPoly As New Gr2D.cPolygon2D(aPtCount)
                For i As Integer = 1 To aPtCount
                    aPoly.Points(i) = New sGMPoint(Me.Points(i)).ToGraphicEnt2D(inPlane)
                Next
                aPoly.DispTag = Me.DisplayTag
                Return aPoly
            End If
        End If

        Return Nothing
    End Function

    Public Sub Transform(ByVal inMat As sMatrix) Implements iGeomEntity3D.Transform

        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).Transform(inMat)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unlike GetBounds, this widens a box the caller supplies, so one box can be passed to several
    ''' entities in turn. ByRef lets the widened box reach the caller.
    ''' </summary>
    Public Sub UpdateBounds(ByRef inBound As sBounds3D) Implements iGeomEntity3D.UpdateBounds
        If Me.Points Is Nothing = False Then
            For i As Integer = 1 To Me.Points.GetUpperBound(0)
                Me.Points(i).UpdateBounds(inBound)
            Next
        End If
    End Sub

    Public Sub WriteToXML(ByRef inFile As Common.cXMLFile, ByVal inTabs As Integer) Implements iGeomEntity3D.WriteToXML

    End Sub


#End Region

    ''' <summary>
    ''' Returns 0 for any argument, so a sort treats all polygons as equal.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer _
        Implements IComparable.CompareTo

        Return 0
    End Function
End Class
End Namespace
