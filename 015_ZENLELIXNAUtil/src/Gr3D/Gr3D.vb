Imports ZENLELIX.NAUtil.Common

' The part's own 3D geometry types that the files of ZENLELIX.NAUtil use and that stand nowhere else.
Namespace Gr3D

    ''' <summary>A 3D vector in single precision, convertible to the SharpDX vector that sMatrix uses.</summary>
    Public Structure sVector3
        Public X As Single
        Public Y As Single
        Public Z As Single

        Public Sub New(ByVal inX As Single, ByVal inY As Single, ByVal inZ As Single)
            X = inX : Y = inY : Z = inZ
        End Sub

        Public Function DxV3() As SharpDX.Vector3
            Return New SharpDX.Vector3(X, Y, Z)
        End Function

        ''' <summary>
        ''' Squares are summed in Double, so large Single components cannot overflow the Single
        ''' range before the square root is taken.
        ''' </summary>
        Public Function Length() As Double
            Return Math.Sqrt(CDbl(X) * X + CDbl(Y) * Y + CDbl(Z) * Z)
        End Function

        ''' <summary>Scales the vector to unit length; a zero vector stays zero.</summary>
        Public Sub Normalize()
            Dim l As Double = Length()
            ' A zero vector, for example the normal of three collinear points, stays zero here
            ' instead of dividing by zero and turning into NaN components.
            If l = 0 Then Exit Sub
            X = CSng(X / l) : Y = CSng(Y / l) : Z = CSng(Z / l)
        End Sub

        ''' <summary>
        ''' The result runs from inB to inA; PlaneNormal uses it to build the two edge vectors that
        ''' leave the first corner.
        ''' </summary>
        Public Shared Function Subtract(ByVal inA As sVector3, ByVal inB As sVector3) As sVector3
            Return New sVector3(inA.X - inB.X, inA.Y - inB.Y, inA.Z - inB.Z)
        End Function

        ''' <summary>
        ''' The right-handed cross product: for example (1,0,0) x (0,1,0) gives (0,0,1). Swapping
        ''' the arguments flips the sign.
        ''' </summary>
        Public Shared Function Cross(ByVal inA As sVector3, ByVal inB As sVector3) As sVector3
            Return New sVector3(inA.Y * inB.Z - inA.Z * inB.Y, inA.Z * inB.X - inA.X * inB.Z, inA.X * inB.Y - inA.Y * inB.X)
        End Function
    End Structure

    Public Module mVectors3
        ''' <summary>The normal of the plane through inP1, inP2 and inP3: (inP2 - inP1) x (inP3 - inP1), of unit length with inNormalize.</summary>
        Public Function PlaneNormal(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inP3 As sPoint3D, ByVal inNormalize As Boolean) As sVector3
            ' Corners (0,0,0), (1,0,0), (0,1,0) give (1,0,0) x (0,1,0) = (0,0,1). The result
            ' points to the side from which the three corners run counter-clockwise. Its length is
            ' twice the triangle's area until it is normalized.
            Dim v As sVector3 = sVector3.Cross(sVector3.Subtract(inP2.ToVector3, inP1.ToVector3), sVector3.Subtract(inP3.ToVector3, inP1.ToVector3))
            If inNormalize Then v.Normalize()
            Return v
        End Function
    End Module

    ''' <summary>
    ''' A mesh or entity list with 1-based indexing: Items(0) is a Nothing placeholder, so Count is
    ''' one less than Items.Count.
    ''' </summary>
    Public Class cGMEntities
        ''' <summary>
        ''' Slot 0 is always the Nothing placeholder that the constructor adds, and entities start
        ''' at index 1. Later slots may also be Nothing; Alive skips those.
        ''' </summary>
        Public Items As List(Of iGeomEntity3D)

        Public Sub New()
            ' With a count of 0 the list holds only the placeholder, so Count returns 0.
            Me.New(0)
        End Sub

        ''' <summary>Reserves inCount empty slots after the placeholder, to be filled through Items.</summary>
        Public Sub New(ByVal inCount As Integer)
            Items = New List(Of iGeomEntity3D)
            Items.Add(Nothing)
            For i As Integer = 1 To inCount
                Items.Add(Nothing)
            Next
        End Sub

        ''' <summary>
        ''' With the placeholder in slot 0, this is the highest valid 1-based index.
        ''' </summary>
        Public Function Count() As Integer
            Return Items.Count - 1
        End Function

        Default Public Property Item(ByVal Index As Integer) As iGeomEntity3D
            Get
                ' The index goes straight to Items, so index 0 returns the placeholder and Count +
                ' 1 is out of range.
                Return Items(Index)
            End Get
            Set(value As iGeomEntity3D)
                Items(Index) = value
            End Set
        End Property

        Public Sub Add(ByVal inVal As iGeomEntity3D)
            ' The entity is appended after the current last slot, which may itself be an empty
            ' Nothing slot.
            Items.Add(inVal)
        End Sub

        Public Sub Add(ByVal inVal As cGMEntities)
            ' A Nothing list adds nothing. Otherwise the placeholder of inVal is skipped, and its
            ' empty slots are copied as Nothing.
            If inVal Is Nothing Then Exit Sub
            ' The same entity objects are added, so both lists then share them.
            For i As Integer = 1 To inVal.Count
                Items.Add(inVal.Items(i))
            Next
        End Sub

        ''' <summary>
        ''' Yields only the slots that are not Nothing. It does not test the IsAlive flag, so every
        ''' bulk operation below acts on all non-Nothing entities.
        ''' </summary>
        Private Iterator Function Alive() As IEnumerable(Of iGeomEntity3D)
            For i As Integer = 1 To Count()
                If Items(i) IsNot Nothing Then Yield Items(i)
            Next
        End Function

        Public Function Clone() As cGMEntities
            Dim c As New cGMEntities(0)
            For i As Integer = 1 To Count()
                ' Empty slots stay empty, so each entity keeps its index in the copy.
                c.Items.Add(If(Items(i) Is Nothing, Nothing, Items(i).Clone))
            Next
            Return c
        End Function

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
            For Each e In Alive()
                e.Move(inDx, inDy, inDz)
            Next
        End Sub

        Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double)
            For Each e In Alive()
                e.Scale(inSx, inSy, inSz)
            Next
        End Sub

        Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inAngle As Double)
            For Each e In Alive()
                e.Rotate(inAxis, inAngle)
            Next
        End Sub

        Public Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes)
            For Each e In Alive()
                e.MirrorAboutAxis(inAxis)
            Next
        End Sub

        ''' <summary>Mirrors each entity; the list is always mirrored as one group about the global plane.</summary>
        Public Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes, ByVal inFlipAsGroup As Boolean)
            MirrorAboutAxis(inAxis)
        End Sub

        Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double)
            For Each e In Alive()
                e.Rotate(inAxis, inCX, inCY)
            Next
        End Sub

        Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As sLine3D)
            For Each e In Alive()
                e.Rotate(inAngle, inLine)
            Next
        End Sub

        ''' <summary>
        ''' Each entity applies inMat in its own way. A triangle, for example, also turns its
        ''' normals.
        ''' </summary>
        Public Sub Transform(ByVal inMat As sMatrix)
            For Each e In Alive()
                e.Transform(inMat)
            Next
        End Sub

        Public Sub AssignColor(ByVal inClr As Integer)
            For Each e In Alive()
                e.AssignColor(inClr)
            Next
        End Sub

        Public Sub AssignDispTag(ByVal inTag As String)
            For Each e In Alive()
                e.DisplayTag = inTag
            Next
        End Sub

        ''' <summary>The entities of one kind (the same objects, not copies).</summary>
        Public Function GetEntities(ByVal inType As eGeomEntityTypes) As cGMEntities
            ' The result holds references to the same entities, so moving or recolouring them
            ' changes this list too.
            Dim outEnts As New cGMEntities(0)
            For Each e In Alive()
                If e.EntityType = inType Then outEnts.Add(e)
            Next
            Return outEnts
        End Function

        ''' <summary>
        ''' Bounds are widened in place through ByRef, so a caller can gather several lists into one
        ''' box.
        ''' </summary>
        Public Sub UpdateBounds(ByRef inBound As sBounds3D)
            For Each e In Alive()
                e.UpdateBounds(inBound)
            Next
        End Sub
    End Class

    ''' <summary>Common members of the mesh entities: the base record and the interface's bookkeeping.</summary>
    Public MustInherit Class cGMEntityBase
        Implements iGeomEntity3D
        ''' <summary>
        ''' This is the record behind the interface properties below. Clone in each subclass hands
        ''' it on to the copy.
        ''' </summary>
        Protected myEnt As sBaseEnt3D
        Public Color As Integer

        Protected Sub New()
            myEnt.IsAlive = True
        End Sub

        ''' <summary>
        ''' Subclasses return their points in a fixed order, and SetCorners must accept the same
        ''' order and count.
        ''' </summary>
        Protected MustOverride Function Corners() As sPoint3D()
        Protected MustOverride Sub SetCorners(ByVal inPts() As sPoint3D)
        Public MustOverride Function Clone() As iGeomEntity3D Implements iGeomEntity3D.Clone
        Public MustOverride Function EntityType() As eGeomEntityTypes Implements iGeomEntity3D.EntityType

        Private Sub Apply(ByVal inAct As Action(Of sPoint3D()))
            ' The array comes from Corners, which in the subclasses builds a new array from the
            ' fields. The edited points are therefore written back through SetCorners, or the
            ' changes would be lost.
            Dim p() As sPoint3D = Corners()
            inAct(p)
            SetCorners(p)
        End Sub

        Public Overridable Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double) Implements iGeomEntity3D.Move
            ' Each point of the array is changed by reference through ForEachPt, and Apply then
            ' stores the whole array back.
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.Move(inDx, inDy, inDz)))
        End Sub

        Public Overridable Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double) Implements iGeomEntity3D.Scale
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.Scale(inSx, inSy, inSz)))
        End Sub

        Public Overridable Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inAngle As Double) Implements iGeomEntity3D.Rotate
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.Rotate(inAxis, inAngle)))
        End Sub

        Public Overridable Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double) Implements iGeomEntity3D.Rotate
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.Rotate(inAxis, inCX, inCY)))
        End Sub

        Public Overridable Sub Rotate(ByVal inAngle As Double, ByVal inLine As sLine3D) Implements iGeomEntity3D.Rotate
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.Rotate(inAngle, inLine)))
        End Sub

        Public Overridable Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes) Implements iGeomEntity3D.MirrorAboutAxis
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.MirrorAboutAxis(inAxis)))
        End Sub

        Public Overridable Sub MirrorAboutPlane(ByVal inPlane As sPlane) Implements iGeomEntity3D.MirrorAboutPlane
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.MirrorAboutPlane(inPlane)))
        End Sub

        Public Overridable Sub Transform(ByVal inMat As sMatrix) Implements iGeomEntity3D.Transform
            Apply(Sub(p) ForEachPt(p, Sub(ByRef q) q.Transform(inMat)))
        End Sub

        ''' <summary>
        ''' ByRef lets the lambdas change the array element itself rather than a copy of it.
        ''' </summary>
        Private Delegate Sub PtAction(ByRef q As sPoint3D)

        Private Shared Sub ForEachPt(ByVal p() As sPoint3D, ByVal inAct As PtAction)
            For i As Integer = 0 To p.Length - 1
                ' The array element is passed by reference, so changes made by the action stay in
                ' p.
                inAct(p(i))
            Next
        End Sub

        Public Sub AlignFromOriginToLine(ByVal inRefLine As sLine3D) Implements iGeomEntity3D.AlignFromOriginToLine
            ' Rotation comes before the move, so the entity turns about the origin. Moving first
            ' would swing the already moved points around the origin and carry them off the line.
            Transform(sMatrix.GetMatrixForGlobalZToVector(inRefLine.DirVector))
            Move(inRefLine.Pt1.X, inRefLine.Pt1.Y, inRefLine.Pt1.Z)
        End Sub

        Public Sub AlignFromLineToOrigin(ByVal inRefLine As sLine3D) Implements iGeomEntity3D.AlignFromLineToOrigin
            ' This reverses AlignFromOriginToLine: first the line's start goes back to the origin,
            ' then the direction turns onto global Z.
            Move(-inRefLine.Pt1.X, -inRefLine.Pt1.Y, -inRefLine.Pt1.Z)
            Transform(sMatrix.GetMatrixForVectorToGlobalZ(inRefLine.DirVector))
        End Sub

        Public Sub FromGraphicEntity2D(ByVal inEnt As Gr2D.iGraphicEntity2D) Implements iGeomEntity3D.FromGraphicEntity2D
        End Sub

        Public Sub UpdateBounds(ByRef inBound As sBounds3D) Implements iGeomEntity3D.UpdateBounds
            ' Each corner widens inBound. Other data, such as triangle normals, plays no part.
            For Each p As sPoint3D In Corners()
                p.UpdateBounds(inBound)
            Next
        End Sub

        Public Function GetBounds() As sBounds3D Implements iGeomEntity3D.GetBounds
            ' The box starts from sBounds3D(0) and is widened by each corner.
            Dim b As New sBounds3D(0)
            UpdateBounds(b)
            Return b
        End Function

        Public Sub AssignColor(ByVal inClr As Integer) Implements iGeomEntity3D.AssignColor
            Color = inClr
        End Sub

        Public Sub WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer) Implements iGeomEntity3D.WriteToXML
            ' The node is named after EntityType. ReadFromXML stops at the closing tag of that
            ' name.
            inFile.WriteNodeStart(EntityType.ToString, inTabs)
            For Each p As sPoint3D In Corners()
                p.WriteToXML(inFile, inTabs + 1)
            Next
            inFile.WriteNodeEnd(EntityType.ToString, inTabs)
        End Sub

        Public Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String) Implements iGeomEntity3D.ReadFromXML
            Dim pts As New List(Of sPoint3D)
            ' Lines are read until the end of the file, the given end tag, or this entity's own
            ' closing tag, whichever comes first.
            Do While Not inFile.EOF
                inFile.ReadNextLine()
                If inFile.TagText = "Point3D" Then
                    Dim v() As Double = inFile.AttributesDouble(",")
                    ' Elements 1 to 3 of the parsed attribute values are taken as X, Y and Z.
                    pts.Add(New sPoint3D(v(1), v(2), v(3)))
                ElseIf inFile.TagText = inEndTag OrElse inFile.TagText = "/" & EntityType.ToString Then
                    Exit Do
                End If
            Loop
            ' Points are stored by position. SetCorners reads as many points as the entity has
            ' corners, so the file must hold at least that many Point3D nodes.
            SetCorners(pts.ToArray)
        End Sub

        Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean Implements iGeomEntity3D.SelectAtPoint
            Dim b As sBounds3D = GetBounds()
            ' Only X and Y are tested against the bounding box, and Z is ignored. For corners
            ' spanning X 0..2 and Y 0..1, the point (1, 0.5) selects the entity at any depth.
            Return inX >= b.MinX AndAlso inX <= b.MaxX AndAlso inY >= b.MinY AndAlso inY <= b.MaxY
        End Function

        Public Function ToGraphicEnt2D(ByVal inPlane As ViewPlanes) As Gr2D.iGraphicEntity2D Implements iGeomEntity3D.ToGraphicEnt2D
            Dim p() As sPoint3D = Corners()
            ' The polygon's points start at index 1, so corner i goes to slot i + 1.
            Dim pg As New Gr2D.cPolygon2D(p.Length)
            For i As Integer = 0 To p.Length - 1
                ' Each corner is projected onto inPlane through sGMPoint's own conversion.
                pg.Points(i + 1) = New sGMPoint(p(i)).ToGraphicEnt2D(inPlane)
            Next
            pg.DispTag = DisplayTag
            Return pg
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Returns 0 only when obj is this same instance and 1 for anything else, so distinct
            ' entities never compare as equal or less.
            Return If(obj Is Me, 0, 1)
        End Function

        Public Property IDName As String Implements iGeomEntity3D.IDName
            Get
                Return myEnt.IDName
            End Get
            Set(value As String)
                myEnt.IDName = value
            End Set
        End Property

        Public Property Caption As String Implements iGeomEntity3D.Caption
            Get
                Return myEnt.Caption
            End Get
            Set(value As String)
                myEnt.Caption = value
            End Set
        End Property

        Public Property DisplayTag As String Implements iGeomEntity3D.DisplayTag
            Get
                Return myEnt.DisplayTag
            End Get
            Set(value As String)
                myEnt.DisplayTag = value
            End Set
        End Property

        Public Property ParentID As String Implements iGeomEntity3D.ParentID
            Get
                Return myEnt.ParentID
            End Get
            Set(value As String)
                myEnt.ParentID = value
            End Set
        End Property

        Public Property ParentType As String Implements iGeomEntity3D.ParentType
            Get
                Return myEnt.ParentType
            End Get
            Set(value As String)
                myEnt.ParentType = value
            End Set
        End Property

        Public Property ObjType As eZENLELIXObjectTypes Implements iGeomEntity3D.ObjType
            Get
                Return myEnt.ObjType
            End Get
            Set(value As eZENLELIXObjectTypes)
                myEnt.ObjType = value
            End Set
        End Property

        ''' <summary>
        ''' The constructor sets this to True. The collection's bulk operations do not read it.
        ''' </summary>
        Public Property IsAlive As Boolean Implements iGeomEntity3D.IsAlive
            Get
                Return myEnt.IsAlive
            End Get
            Set(value As Boolean)
                myEnt.IsAlive = value
            End Set
        End Property

        Public Property Tag As String Implements iGeomEntity3D.Tag
            Get
                Return myEnt.Tag
            End Get
            Set(value As String)
                myEnt.Tag = value
            End Set
        End Property
    End Class

    ''' <summary>A mesh triangle Pt1-Pt2-Pt3 with a normal at each corner.</summary>
    Public Class cGMTriangle
        Inherits cGMEntityBase
        Public Pt1 As sPoint3D
        Public Pt2 As sPoint3D
        Public Pt3 As sPoint3D
        Public N1 As sPoint3D
        Public N2 As sPoint3D
        Public N3 As sPoint3D

        ''' <summary>A triangle of the given parent; its normals stay zero until set or UpdateNormals.</summary>
        Public Sub New(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inP3 As sPoint3D, ByVal inParentType As String, ByVal inParentID As String)
            ' The normals N1 to N3 keep their default value here. UpdateNormals fills them.
            Pt1 = inP1 : Pt2 = inP2 : Pt3 = inP3
            ParentType = inParentType
            ParentID = inParentID
        End Sub

        Public Sub New(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inP3 As sPoint3D)
            Me.New(inP1, inP2, inP3, "", "")
        End Sub

        Public Sub New(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inP3 As sPoint3D, ByVal inN1 As sPoint3D, ByVal inN2 As sPoint3D, ByVal inN3 As sPoint3D)
            Pt1 = inP1 : Pt2 = inP2 : Pt3 = inP3
            ' This overload sets no parent type or ID; those keep whatever myEnt holds by default.
            N1 = inN1 : N2 = inN2 : N3 = inN3
        End Sub

        ''' <summary>Sets the three corner normals to the face normal (Pt2 - Pt1) x (Pt3 - Pt1), of unit length with inNormalize.</summary>
        Public Sub UpdateNormals(ByVal inNormalize As Boolean)
            ' All three corners get the same face normal, so the triangle shades flat. Collinear
            ' corners give a zero normal.
            Dim v As sVector3 = mVectors3.PlaneNormal(Pt1, Pt2, Pt3, inNormalize)
            Dim n As New sPoint3D(v.X, v.Y, v.Z)
            N1 = n : N2 = n : N3 = n
        End Sub

        Protected Overrides Function Corners() As sPoint3D()
            Return {Pt1, Pt2, Pt3}
        End Function

        Protected Overrides Sub SetCorners(ByVal inPts() As sPoint3D)
            Pt1 = inPts(0) : Pt2 = inPts(1) : Pt3 = inPts(2)
        End Sub

        ''' <summary>Moves the corners by inMat and turns the normals by its rotation part alone.</summary>
        Public Overrides Sub Transform(ByVal inMat As sMatrix)
            ' The corners take the full transform, translation included, through the base class.
            MyBase.Transform(inMat)
            Dim o As New sPoint3D(0, 0, 0)
            ' The image of the origin is the matrix's translation. Subtracting it from each
            ' transformed normal leaves only the linear part. For a pure move by (5,0,0), N =
            ' (0,0,1) becomes (5,0,1), and minus o gives (0,0,1) again.
            o.Transform(inMat)
            N1.Transform(inMat) : N1.Move(-o.X, -o.Y, -o.Z)
            N2.Transform(inMat) : N2.Move(-o.X, -o.Y, -o.Z)
            N3.Transform(inMat) : N3.Move(-o.X, -o.Y, -o.Z)
        End Sub

        Public Overrides Function Clone() As iGeomEntity3D
            Dim t As New cGMTriangle(Pt1, Pt2, Pt3, N1, N2, N3)
            ' The identifying record (ID, caption, tags, parent, alive flag) is handed on, so the
            ' copy reports the same IDName as the source.
            t.myEnt = myEnt
            t.Color = Color
            Return t
        End Function

        Public Overrides Function EntityType() As eGeomEntityTypes
            Return eGeomEntityTypes.Triangle
        End Function
    End Class

    ''' <summary>A mesh line from Pt1 to Pt2.</summary>
    Public Class cGMLine
        Inherits cGMEntityBase
        Public Pt1 As sPoint3D
        Public Pt2 As sPoint3D

        Public Sub New(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inTag As String)
            Pt1 = inP1 : Pt2 = inP2
            Tag = inTag
        End Sub

        Public Sub New(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inZ1 As Double, ByVal inX2 As Double, ByVal inY2 As Double, ByVal inZ2 As Double, ByVal inTag As String)
            ' A convenience overload that builds the two end points from six coordinates.
            Me.New(New sPoint3D(inX1, inY1, inZ1), New sPoint3D(inX2, inY2, inZ2), inTag)
        End Sub

        Public Function GetLength() As Double
            Return Pt1.DistanceFromPoint(Pt2)
        End Function

        Protected Overrides Function Corners() As sPoint3D()
            Return {Pt1, Pt2}
        End Function

        Protected Overrides Sub SetCorners(ByVal inPts() As sPoint3D)
            Pt1 = inPts(0) : Pt2 = inPts(1)
        End Sub

        Public Overrides Function Clone() As iGeomEntity3D
            Dim l As New cGMLine(Pt1, Pt2, Tag)
            l.myEnt = myEnt
            l.Color = Color
            Return l
        End Function

        Public Overrides Function EntityType() As eGeomEntityTypes
            Return eGeomEntityTypes.Line
        End Function
    End Class

    ''' <summary>Point paths and meshes for piping shapes.</summary>
    Public Module mPipingMeshing

        ''' <summary>
        ''' 180 becomes Math.PI and 90 becomes Math.PI / 2.
        ''' </summary>
        Public Function DegToRad(ByVal inVal As Double) As Double
            Return inVal * Math.PI / 180.0
        End Function

        ' ---- used by the template library's meshing (001/007 ExtendedTemplates) ----

        ''' <summary>
        ''' Divisions of a length inL for elements no longer than inMeshSize: at least inMinDiv, and
        ''' rounded up to a multiple of inMultipleOf. Example: 10, 3, 4, 1 gives 4; 10, 3, 1, 2 gives 4.
        ''' </summary>
        Public Function CalculateDivLForMeshSize(ByVal inL As Double, ByVal inMeshSize As Double, ByVal inMinDiv As Integer, Optional ByVal inMultipleOf As Integer = 1) As Integer
            Dim n As Integer = inMinDiv
            ' Abs makes the sign of the length irrelevant. The 1e-9 keeps a quotient that lies a
            ' hair above a whole number, through floating-point error, from rounding up one step
            ' too far. A mesh size of zero or less leaves only inMinDiv.
            If inMeshSize > 0 Then n = Math.Max(n, CInt(Math.Ceiling(Math.Abs(inL) / inMeshSize - 0.000000001)))
            ' A minimum of zero or less still yields one division.
            If n < 1 Then n = 1
            ' This rounds up to the next multiple. For example, n = 5 with inMultipleOf = 4 gives
            ' 5 + (4 - 1) = 8, and an n that is already a multiple is left alone.
            If inMultipleOf > 1 AndAlso n Mod inMultipleOf <> 0 Then n += inMultipleOf - n Mod inMultipleOf
            Return n
        End Function

        ''' <summary>The points (from index 1) of inLine at the unit parameters inU (from index 1).</summary>
        Public Function PathFromLineUsingUnitInterval(ByVal inLine As cGMLine, ByVal inU() As Double) As sPoint3D()
            ' Only indices 1 to n of inU are used; element 0 of inU and of the result are ignored
            ' or left default.
            Dim n As Integer = inU.GetUpperBound(0)
            Dim pts(n) As sPoint3D
            For i As Integer = 1 To n
                Dim f As Double = inU(i)
                ' This is linear interpolation: u = 0 gives Pt1, u = 1 gives Pt2, u = 0.5 gives
                ' the midpoint, and values outside 0..1 extrapolate along the line.
                pts(i) = New sPoint3D(inLine.Pt1.X + f * (inLine.Pt2.X - inLine.Pt1.X), inLine.Pt1.Y + f * (inLine.Pt2.Y - inLine.Pt1.Y), inLine.Pt1.Z + f * (inLine.Pt2.Z - inLine.Pt1.Z))
            Next
            Return pts
        End Function

        ''' <summary>
        ''' The points (from index 1) of the elliptic arc of radii inRx, inRy about the origin in the XY
        ''' plane, from inStart to inEnd degrees, at the unit parameters inU (from index 1).
        ''' </summary>
        Public Function PathFromArcUsingUnitInterval(ByVal inRx As Double, ByVal inRy As Double, ByVal inStart As Double, ByVal inEnd As Double, ByVal inU() As Double) As sPoint3D()
            Dim n As Integer = inU.GetUpperBound(0)
            Dim pts(n) As sPoint3D
            For i As Integer = 1 To n
                ' The angle, not the arc length, varies linearly with u. For radii 2 and 1 from 0
                ' to 90 degrees, u = 0.5 gives 45 degrees and the point (1.414, 0.707, 0), which
                ' is not the arc's length midpoint.
                Dim a As Double = DegToRad(inStart + (inEnd - inStart) * inU(i))
                pts(i) = New sPoint3D(inRx * Math.Cos(a), inRy * Math.Sin(a), 0)
            Next
            Return pts
        End Function

        ''' <summary>
        ''' The grid of points (from index 1, 1) filling the region bounded by four paths: inP1 (v = 0)
        ''' and inP2 (v = 1) along u, inP3 (u = 0) and inP4 (u = 1) along v, by transfinite (Coons)
        ''' interpolation at the unit parameters inU and inV; the grid's edges are the paths.
        ''' </summary>
        Public Function GenPointsInRegionFromBoundary(ByVal inP1() As sPoint3D, ByVal inP2() As sPoint3D, ByVal inP3() As sPoint3D, ByVal inP4() As sPoint3D, ByVal inU() As Double, ByVal inV() As Double) As sPoint3D(,)
            ' nu points are needed on inP1 and inP2, and nv points on inP3 and inP4.
            Dim nu As Integer = inU.GetUpperBound(0), nv As Integer = inV.GetUpperBound(0)
            Dim pts(nu, nv) As sPoint3D
            ' The four corners are taken from inP1 and inP2 only. The ends of inP3 and inP4 must
            ' meet them (inP3(1) = inP1(1), inP4(1) = inP1(nu), and likewise at v = 1), or the
            ' grid edges will not match the side paths.
            Dim c00 = inP1(1), c10 = inP1(nu), c01 = inP2(1), c11 = inP2(nu)
            For i As Integer = 1 To nu
                ' The parameters are rescaled to 0..1 from their first and last values, so they
                ' need not start at 0. Equal first and last values would divide by zero.
                Dim u As Double = (inU(i) - inU(1)) / (inU(nu) - inU(1))
                For j As Integer = 1 To nv
                    Dim v As Double = (inV(j) - inV(1)) / (inV(nv) - inV(1))
                    ' The sum of the two ruled surfaces minus the bilinear corner patch. At v = 0
                    ' with matching corners, the u terms cancel and leave exactly inP1(i), and
                    ' likewise for each other edge.
                    Dim x = (1 - v) * inP1(i).X + v * inP2(i).X + (1 - u) * inP3(j).X + u * inP4(j).X - ((1 - u) * (1 - v) * c00.X + u * (1 - v) * c10.X + (1 - u) * v * c01.X + u * v * c11.X)
                    Dim y = (1 - v) * inP1(i).Y + v * inP2(i).Y + (1 - u) * inP3(j).Y + u * inP4(j).Y - ((1 - u) * (1 - v) * c00.Y + u * (1 - v) * c10.Y + (1 - u) * v * c01.Y + u * v * c11.Y)
                    Dim z = (1 - v) * inP1(i).Z + v * inP2(i).Z + (1 - u) * inP3(j).Z + u * inP4(j).Z - ((1 - u) * (1 - v) * c00.Z + u * (1 - v) * c10.Z + (1 - u) * v * c01.Z + u * v * c11.Z)
                    pts(i, j) = New sPoint3D(x, y, z)
                Next
            Next
            Return pts
        End Function

        ''' <summary>The quads (or, without inQuads, two triangles each) between neighbouring grid points (from index 1, 1).</summary>
        Public Function GenerateMeshFromPointArray(ByVal inPts(,) As sPoint3D, ByVal inQuads As Boolean, ByVal inTag As String) As cGMEntities
            Dim ents As New cGMEntities
            ' An nu by nv grid gives (nu - 1) x (nv - 1) cells. Each cell uses the point at (i, j)
            ' and its neighbours at i + 1 and j + 1.
            For i As Integer = 1 To inPts.GetUpperBound(0) - 1
                For j As Integer = 1 To inPts.GetUpperBound(1) - 1
                    If inQuads Then
                        ' The corners go around the cell in order, so the quad's edges do not
                        ' cross.
                        ents.Add(New cGMPolygon(inPts(i, j), inPts(i + 1, j), inPts(i + 1, j + 1), inPts(i, j + 1)))
                    Else
                        ' Both triangles share the diagonal (i, j) to (i + 1, j + 1) and keep the
                        ' quad's winding. inTag is passed in the ParentID position, with an empty
                        ' ParentType.
                        ents.Add(New cGMTriangle(inPts(i, j), inPts(i + 1, j), inPts(i + 1, j + 1), "", inTag))
                        ents.Add(New cGMTriangle(inPts(i, j), inPts(i + 1, j + 1), inPts(i, j + 1), "", inTag))
                    End If
                Next
            Next
            Return ents
        End Function

        ''' <summary>inNDiv + 1 points (from index 1) on a circle of radius inR about the origin in the XY plane, inStart to inEnd degrees.</summary>
        Public Function GenPathCircleArcXY(ByVal inR As Double, ByVal inStart As Double, ByVal inEnd As Double, ByVal inNDiv As Integer) As sPoint3D()
            If inNDiv < 1 Then inNDiv = 1
            Dim pts(inNDiv + 1) As sPoint3D
            For i As Integer = 1 To inNDiv + 1
                ' i - 1 runs from 0 to inNDiv, so the first point lies at inStart and the last at
                ' inEnd. For example, R = 1 from 0 to 90 degrees with 2 divisions gives angles 0,
                ' 45 and 90.
                Dim a As Double = DegToRad(inStart + (inEnd - inStart) * (i - 1) / inNDiv)
                pts(i) = New sPoint3D(inR * Math.Cos(a), inR * Math.Sin(a), 0)
            Next
            Return pts
        End Function

        ''' <summary>As GenPathCircleArcXY, in the XZ plane (X = R cos, Z = R sin).</summary>
        Public Function GenPathCircleArcXZ(ByVal inR As Double, ByVal inStart As Double, ByVal inEnd As Double, ByVal inNDiv As Integer) As sPoint3D()
            If inNDiv < 1 Then inNDiv = 1
            Dim pts(inNDiv + 1) As sPoint3D
            For i As Integer = 1 To inNDiv + 1
                Dim a As Double = DegToRad(inStart + (inEnd - inStart) * (i - 1) / inNDiv)
                ' Same as the XY path, with the sine going into Z and Y held at 0.
                pts(i) = New sPoint3D(inR * Math.Cos(a), 0, inR * Math.Sin(a))
            Next
            Return pts
        End Function

        ''' <summary>inNDiv + 1 evenly spaced points (from index 1) from inP1 to inP2.</summary>
        Public Function GetPathLinear(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inNDiv As Integer) As sPoint3D()
            If inNDiv < 1 Then inNDiv = 1
            Dim pts(inNDiv + 1) As sPoint3D
            For i As Integer = 1 To inNDiv + 1
                ' The division gives a Double in VB, so f steps 0, 1/n, ..., 1. With inNDiv = 4,
                ' the third point sits halfway between inP1 and inP2.
                Dim f As Double = (i - 1) / inNDiv
                pts(i) = New sPoint3D(inP1.X + f * (inP2.X - inP1.X), inP1.Y + f * (inP2.Y - inP1.Y), inP1.Z + f * (inP2.Z - inP1.Z))
            Next
            Return pts
        End Function

        ''' <summary>The quad inP1-inP2-inP4-inP3 (two neighbouring points on each of two rows), wound the other way with inReverse.</summary>
        Public Function GenerateMeshFrom4Points(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inP3 As sPoint3D, ByVal inP4 As sPoint3D, ByVal inReverse As Boolean) As iGeomEntity3D
            ' inP1 and inP2 lie on one row and inP3 and inP4 on the next. Going P1, P2, P4, P3
            ' walks around the quad, and inReverse walks it the other way.
            If inReverse Then Return New cGMPolygon(inP1, inP3, inP4, inP2)
            Return New cGMPolygon(inP1, inP2, inP4, inP3)
        End Function

        ''' <summary>The lines joining each point (from index 1) to the next, from index 1.</summary>
        Public Function ConvertPointsToLines(ByVal inPts() As sPoint3D) As cGMLine()
            Dim n As Integer = inPts.GetUpperBound(0)
            ' n points give n - 1 lines at indices 1 to n - 1, with slot 0 left Nothing. With one
            ' point or none, the array has only slot 0 and no lines.
            Dim lines(Math.Max(n - 1, 0)) As cGMLine
            For i As Integer = 1 To n - 1
                lines(i) = New cGMLine(inPts(i), inPts(i + 1), "")
            Next
            Return lines
        End Function

        ''' <summary>
        ''' Sweeps inLine about the global Z axis from inAngZ1 to inAngZ2 degrees in inNDiv steps:
        ''' quads, or two triangles a step, wound the other way with inReverse.
        ''' </summary>
        Public Function ExtrudeLineToAreaMeshInPolarZ(ByVal inLine As cGMLine, ByVal inAngZ1 As Double, ByVal inAngZ2 As Double, ByVal inNDiv As Integer,
                                                      ByVal inType As eMeshEnitityTypes, ByVal inReverse As Boolean, ByVal inClose As Boolean) As cGMEntities
            If inNDiv < 1 Then inNDiv = 1
            Dim outEnts As New cGMEntities(0)
            For i As Integer = 1 To inNDiv
                ' Each step's angles are computed from i directly rather than added up step by
                ' step, so the last step ends exactly at inAngZ2. For example, 0 to 90 in 3 steps
                ' gives 0-30, 30-60 and 60-90.
                Dim a1 As Double = inAngZ1 + (inAngZ2 - inAngZ1) * (i - 1) / inNDiv
                Dim a2 As Double = inAngZ1 + (inAngZ2 - inAngZ1) * i / inNDiv
                ' Both ends of the line are taken at the start angle (p1, p2) and again at the end
                ' angle (p3, p4), and each copy is rotated separately.
                Dim p1 As sPoint3D = inLine.Pt1, p2 As sPoint3D = inLine.Pt2, p3 As sPoint3D = inLine.Pt1, p4 As sPoint3D = inLine.Pt2
                p1.Rotate(eAxisDirections.Z, a1) : p2.Rotate(eAxisDirections.Z, a1)
                p3.Rotate(eAxisDirections.Z, a2) : p4.Rotate(eAxisDirections.Z, a2)
                If inType = eMeshEnitityTypes.Quads Then
                    ' p1 and p2 form the row at a1 and p3 and p4 the row at a2, which is the row
                    ' order GenerateMeshFrom4Points expects.
                    outEnts.Add(GenerateMeshFrom4Points(p1, p2, p3, p4, inReverse))
                Else
                    If inReverse Then
                        ' Both triangle pairs split the step along the diagonal p2-p3. Reversing
                        ' swaps two corners in each triangle, which flips its winding.
                        outEnts.Add(New cGMTriangle(p1, p3, p2, "", ""))
                        outEnts.Add(New cGMTriangle(p2, p3, p4, "", ""))
                    Else
                        outEnts.Add(New cGMTriangle(p1, p2, p3, "", ""))
                        outEnts.Add(New cGMTriangle(p2, p4, p3, "", ""))
                    End If
                End If
            Next
            Return outEnts
        End Function
    End Module

    Public Module cGeom3DWrite
    End Module

    ''' <summary>The grid lines of a model, moved, turned and scaled with it.</summary>
    Public Structure sGridSystems3D
        Public Lines() As sLine3D

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
            ' A grid without lines is left as it is. The other methods below do the same.
            If Lines Is Nothing Then Exit Sub
            For i As Integer = 0 To Lines.GetUpperBound(0)
                Lines(i).Move(inDx, inDy, inDz)
            Next
        End Sub

        Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double)
            If Lines Is Nothing Then Exit Sub
            For i As Integer = 0 To Lines.GetUpperBound(0)
                Lines(i).Scale(inSx, inSy, inSz)
            Next
        End Sub

        Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inAngle As Double)
            If Lines Is Nothing Then Exit Sub
            For i As Integer = 0 To Lines.GetUpperBound(0)
                ' Each end point is turned on its own, so the line follows its points.
                Lines(i).Pt1.Rotate(inAxis, inAngle)
                Lines(i).Pt2.Rotate(inAxis, inAngle)
            Next
        End Sub

        Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double)
            If Lines Is Nothing Then Exit Sub
            For i As Integer = 0 To Lines.GetUpperBound(0)
                Lines(i).Pt1.Rotate(inAxis, inCX, inCY)
                Lines(i).Pt2.Rotate(inAxis, inCX, inCY)
            Next
        End Sub
    End Structure

    ''' <summary>A path of points from index 1.</summary>
    Public Structure sGMPath
        Public Points() As sPoint3D

        Public Sub New(ByVal inCount As Integer)
            ' ReDim gives slots 0 to inCount, so inCount points fit from index 1 and slot 0 stays
            ' unused.
            ReDim Points(inCount)
        End Sub
    End Structure

    ''' <summary>The loads on an area.</summary>
    Public Structure sGMAreaLoads
        Public Items() As sGMAreaLoad

        Public Function Clone() As sGMAreaLoads
            Dim c As New sGMAreaLoads
            ' The copy gets its own array through Array.Clone, so replacing or resizing slots in
            ' one does not touch the other. A Nothing Items stays Nothing in the copy.
            If Items IsNot Nothing Then c.Items = CType(Items.Clone, sGMAreaLoad())
            Return c
        End Function
    End Structure
End Namespace

Namespace Gr3D
    ''' <summary>A column's geometric model; its owner builds the entities, so a copy starts without any.</summary>
    Public Class cColumn
        Inherits cGeometricModel
    End Class
End Namespace
