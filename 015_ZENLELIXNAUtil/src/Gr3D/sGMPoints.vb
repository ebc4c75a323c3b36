' Keeps a growable 1-based list of sGMPoint values, with myCount marking how many slots from index
' 1 are in use. Add appends one point or a whole collection, growing Items with ReDim Preserve to
' the new count plus 20 whenever the count passes the upper bound. The transform methods loop over
' slots 1 to Count and change each stored point in place. Because the list is a structure whose
' Items field is an array reference, a copied list shares its array with the original but keeps
' its own count.
Namespace Gr3D
''' <summary>
''' Defines a custom array of geometric modeling 3D points. This structures allows for the implementation of custom
''' functions that operate on the array. The standard RedimPreserve (and SetUpperBound) function does not work on
''' custom arrays
''' </summary>
''' <remarks></remarks>
Public Structure sGMPoints
    Implements iGeomEntities3D

    ''' <summary>
    ''' Defines the internal Point array.
    ''' </summary>
    Public Items() As sGMPoint
    ''' <summary>
    ''' Counts the points in use at indices 1 to myCount. Items usually has spare slots beyond this,
    ''' so loops run to Count rather than to the array's upper bound.
    ''' </summary>
    Private myCount As Integer
    Private myTag As String
    ''' <summary>
    ''' Parameters for the 3D points.
    ''' </summary>
    Public Params As Common.sParameterInTextSet


#Region "Constructors"

    ''' <summary>
    ''' Reports inCount default points as present straight away and adds 20 spare slots. New(5)
    ''' gives Items 0 to 25 with Count 5, so the next Add writes index 6.
    ''' </summary>
    Public Sub New(ByVal inCount As Integer)
        ReDim Me.Items(inCount + 20)
        Me.myCount = inCount
    End Sub

#End Region

    Public Function Clone() As iGeomEntities3D Implements iGeomEntities3D.Clone
        Dim aEnts As New sGMPoints(Me.myCount)
        ' Replaces the array made by the constructor with a copy of this one. The clone keeps the
        ' same count and point values, but later slot writes on it do not reach the original.
        aEnts.Items = CType(Me.Items.Clone, sGMPoint())
        aEnts.myTag = Me.myTag
        aEnts.Params = Me.Params

        Return aEnts
    End Function
    ''' <summary>
    ''' Add's a point entity to this collection.
    ''' </summary>
    ''' <param name="inVal"></param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal inVal As iGeomEntity3D) Implements iGeomEntities3D.Add
        ' The count goes up first and the point is stored at the new count. At Count 25 with an
        ' upper bound of 25, adding makes Count 26 and widens Items to 46, keeping slots 0 to 25.
        ' CType unboxes the entity, so anything that is not an sGMPoint throws
        ' InvalidCastException.
        Me.myCount += 1
        If Me.Items Is Nothing OrElse Me.myCount > Me.Items.GetUpperBound(0) Then ReDim Preserve Me.Items(Me.myCount + 20)
        Me.Items(Me.myCount) = CType(inVal, sGMPoint)
    End Sub
    ''' <summary>
    '''Add's a collection of point entities to this collection.
    ''' </summary>
    ''' <param name="inVal"></param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal inVal As iGeomEntities3D) Implements iGeomEntities3D.Add
        If inVal Is Nothing Then Exit Sub

        Dim aCnt As Integer = inVal.Count
        ' bCounter keeps the old count as the base, so with 3 points held and 4 added, the new
        ' ones land at indices 4 to 7. One growth step covers the whole batch.
        Dim bCounter As Integer = Me.myCount
        Me.myCount += aCnt

        If Me.Items Is Nothing OrElse Me.myCount > Me.Items.GetUpperBound(0) Then ReDim Preserve Me.Items(Me.myCount + 20)

        For i As Integer = 1 To aCnt
            Me.Items(bCounter + i) = CType(inVal(i), sGMPoint)
        Next

    End Sub
    ''' <summary>
    ''' Assigns the input color to this point entity, and all of its child entities
    ''' </summary>
    ''' <param name="inClr"></param>
    ''' <remarks>COM Friendly</remarks>
    Public Sub AssignColor(ByVal inClr As Integer) Implements iGeomEntities3D.AssignColor
    End Sub

    Public Sub AssignDispTag(ByVal inTag As String) Implements iGeomEntities3D.AssignDispTag

    End Sub

    Public Function Count() As Integer _
        Implements iGeomEntities3D.Count
        Return Me.myCount
    End Function

    Public Function GetEntities(inType As eGeomEntityTypes) As cGMEntities _
        Implements iGeomEntities3D.GetEntities

        Return Nothing
    End Function

    Public Function GetEntities(inObjType As String) As cGMEntities _
        Implements iGeomEntities3D.GetEntities
        Return Nothing
    End Function

    Public Function GetEntities(inStartIndex As Integer, inEndIndex As Integer) As cGMEntities _
        Implements iGeomEntities3D.GetEntities
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the item at the specified index.
    ''' </summary>
    ''' <param name="Index">Index to return the item from.</param>
    ''' <value></value>
    ''' <returns>The Requested Item</returns>
    ''' <remarks></remarks>
    Public Property Item(ByVal Index As Integer) As iGeomEntity3D Implements iGeomEntities3D.Item
        Get
            ' The index is not checked against Count, so spare slots above it can be read too. The
            ' getter boxes a copy, so changing the returned entity does not change the stored
            ' point; write it back through the setter or SetPoint.
            Return Me.Items(Index)
        End Get
        Set(ByVal value As iGeomEntity3D)
            Me.Items(Index) = CType(value, sGMPoint)
        End Set
    End Property

    Public Function GetPoint(Index As Integer) As sGMPoint
        Return Me.Items(Index)
    End Function


#Region "Interface Types"
    Public Sub SetPoint(Index As Integer, inVal As sGMPoint)
        Me.Items(Index) = inVal
    End Sub

    Public Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes, ByVal inFlipAsGroup As Boolean) Implements iGeomEntities3D.MirrorAboutAxis
        If inFlipAsGroup = True Then
        Else
            For i As Integer = 1 To Me.Count
                Me.Items(i).MirrorAboutAxis(inAxis)
            Next
        End If
    End Sub

    Public Sub MirrorAboutPlane(ByVal inPlane As sPlane, ByVal inFlipAsGroup As Boolean) Implements iGeomEntities3D.MirrorAboutPlane

    End Sub

    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double) Implements iGeomEntities3D.Move
        ' Calling through Items(i) changes the array element itself. Copying the point to a local
        ' first would change only the copy; the Rotate, Scale and MirrorAboutAxis loops rely on
        ' the same rule.
        For i As Integer = 1 To Me.Count
            Me.Items(i).Move(inDx, inDy, inDz)
        Next
    End Sub

    Public Sub ReadFromXML(ByRef inFile As Common.cXMLFile, ByVal inEndTag As String) Implements iGeomEntities3D.ReadFromXML

    End Sub

    Public Function RemoveDuplicates() As Common.FunctionResponse Implements iGeomEntities3D.RemoveDuplicates
        Return Nothing
    End Function


    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inAngle As Double) Implements iGeomEntities3D.Rotate
        For i As Integer = 1 To Me.Count
            Me.Items(i).Rotate(inAxis, inAngle)
        Next
    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double) Implements iGeomEntities3D.Rotate
        For i As Integer = 1 To Me.Count
            Me.Items(i).Rotate(inAxis, inCX, inCY)
        Next
    End Sub

    Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As sLine3D) Implements iGeomEntities3D.Rotate


    End Sub

    Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double) Implements iGeomEntities3D.Scale
        For i As Integer = 1 To Me.Count
            Me.Items(i).Scale(inSx, inSy, inSz)
        Next
    End Sub

    Public Sub SetItem(ByVal Index As Integer, ByVal inVal As iGeomEntity3D) Implements iGeomEntities3D.SetItem

    End Sub

    Public Property Tag() As String _
        Implements iGeomEntities3D.Tag
        Get
            Return Me.myTag
        End Get
        Set(ByVal value As String)
            Me.myTag = value
        End Set
    End Property

    Public Sub Transform(ByVal inMat As sMatrix) Implements iGeomEntities3D.Transform

    End Sub

    Public Sub UpdateBounds(ByRef inBound As sBounds3D) Implements iGeomEntities3D.UpdateBounds

        ' A list built without the constructor has Items Nothing and Count 0, hence the guard.
        ' Otherwise each point in use widens the caller's box through sGMPoint.UpdateBounds.
        If Me.Items IsNot Nothing Then
            Dim aCnt As Integer = Me.Count
            For i As Integer = 1 To aCnt
                Me.Items(i).UpdateBounds(inBound)
            Next
        End If

    End Sub

    Public Sub WriteToXML(ByRef inFile As Common.cXMLFile, ByVal inTabs As Integer) Implements iGeomEntities3D.WriteToXML

    End Sub

#End Region

End Structure
End Namespace
