' Adapts bridge-model objects to the BelvoTec interfaces. Each Friend class here implements one
' interface by inheriting cWrapper(Of T) for that same interface, and it hands each call to
' ObjInner with the same arguments in the same order. Control runs from the caller through the
' interface to a Private implementation and on to the inner object. The Integer the inner object
' returns goes back untouched, and ByRef arguments carry any values it writes back to the caller.
' The only logic beyond forwarding is in the bent wrapper's wall-data pair, which consults
' CheckVersionMethod first and returns -99 without touching the inner object when that check is
' True.
Imports BelvoTec
Imports System.Double
#Region " cBMVariationAssignPrecastConcreteSuperTGirder Wrapper "

''' <summary>
''' Wraps the variation-assignment object for precast concrete super T girders as six Get/Set pairs,
''' each keyed by Name and SpanName. Every dimension crosses as a String, so the wrapper neither
''' parses nor checks the text and passes it to the inner object exactly as given.
''' </summary>
Friend Class wBMVariationAssignPrecastConcreteSuperTGirder
    Inherits cWrapper(Of cBMVariationAssignPrecastConcreteSuperTGirder)
    Implements cBMVariationAssignPrecastConcreteSuperTGirder

    ''' <summary>
    ''' Although Private, this member is reachable because it Implements an interface method; Visual
    ''' Basic only lets callers reach it through a cBMVariationAssignPrecastConcreteSuperTGirder
    ''' reference, never through the wrapper type itself. TotalWidth is ByRef, so whatever the inner
    ''' call writes lands in the caller's variable.
    ''' </summary>
    Private Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SpanName, TotalWidth)
    End Function
    ''' <summary>
    ''' Unlike the getter, TotalWidth goes by value here, so nothing the inner call does to it
    ''' reaches the caller and only the Integer result comes back.
    ''' </summary>
    Private Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SpanName, TotalWidth)
    End Function
    ''' <summary>
    ''' Spacing is a ByRef array, so if the inner call assigns a different array, for example one of
    ''' another length, the caller's variable then refers to that new array rather than the one it
    ''' passed.
    ''' </summary>
    Private Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.GetGirderSpacingData
        Return ObjInner.GetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    ''' <summary>
    ''' Even in this setter Spacing stays ByRef to match the interface signature, so a reassignment
    ''' inside the inner call would be visible to the caller where a ByVal array parameter would
    ''' hide it.
    ''' </summary>
    Private Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.SetGirderSpacingData
        Return ObjInner.SetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    ''' <summary>
    ''' Slab thickness for this girder type is a pair of interior and exterior values, whereas the
    ''' U-girder and steel wrappers take a single SlabThickness plus a HaunchHeight array, so these
    ''' signatures cannot be shared across the wrappers.
    ''' </summary>
    Private Function GetSlabThicknessData(Name As String, SpanName As String, ByRef InteriorGirderSlabThickness As String, ByRef ExteriorGirderSlabThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.GetSlabThicknessData
        Return ObjInner.GetSlabThicknessData(Name, SpanName, InteriorGirderSlabThickness, ExteriorGirderSlabThickness)
    End Function
    Private Function SetSlabThicknessData(Name As String, SpanName As String, InteriorGirderSlabThickness As String, ExteriorGirderSlabThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.SetSlabThicknessData
        Return ObjInner.SetSlabThicknessData(Name, SpanName, InteriorGirderSlabThickness, ExteriorGirderSlabThickness)
    End Function
    ''' <summary>
    ''' The overhang triple here is OverhangLength, OuterThickness, InnerThickness in that order,
    ''' and it reaches the inner object by position; because all three are String, swapping two
    ''' would compile and silently exchange the values.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String, ByRef InnerThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness, InnerThickness)
    End Function
    Private Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String, InnerThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness, InnerThickness)
    End Function
    ''' <summary>
    ''' Mirrors the left-overhang getter with the same three ByRef outputs in the same order, so
    ''' code written for one side carries over to the other unchanged.
    ''' </summary>
    Private Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String, ByRef InnerThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness, InnerThickness)
    End Function
    Private Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String, InnerThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteSuperTGirder.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness, InnerThickness)
    End Function

    ''' <summary>
    ''' The inner object arrives typed only as Object and the version as a Double, and both go to
    ''' the cWrapper base constructor exactly as given, with no check made here.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#Region " cBMVariationAssignPrecastConcreteUGirder Wrapper "

''' <summary>
''' Same Get/Set layout as the super T girder wrapper plus a fillet pair. Its slab data is one
''' thickness with a HaunchHeight array, and its overhangs are described by length, distance to
''' fillet and outer thickness instead of two thicknesses.
''' </summary>
Friend Class wBMVariationAssignPrecastConcreteUGirder
    Inherits cWrapper(Of cBMVariationAssignPrecastConcreteUGirder)
    Implements cBMVariationAssignPrecastConcreteUGirder

    Private Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SpanName, TotalWidth)
    End Function
    Private Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SpanName, TotalWidth)
    End Function
    Private Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.GetGirderSpacingData
        Return ObjInner.GetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    Private Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.SetGirderSpacingData
        Return ObjInner.SetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    ''' <summary>
    ''' SlabThickness is a single String and HaunchHeight an array of String, and both are ByRef so
    ''' the inner call can fill each one for the caller.
    ''' </summary>
    Private Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String, ByRef HaunchHeight() As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.GetSlabThicknessData
        Return ObjInner.GetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)
    End Function
    ''' <summary>
    ''' SlabThickness goes by value but HaunchHeight stays ByRef, so only the array side of this
    ''' setter can be changed for the caller by the inner call.
    ''' </summary>
    Private Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String, ByRef HaunchHeight() As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.SetSlabThicknessData
        Return ObjInner.SetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)
    End Function
    ''' <summary>
    ''' F1 and F2 are forwarded in that order and both are ByRef outputs; the code gives them no
    ''' meaning beyond their position in the call.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(Name As String, SpanName As String, ByRef F1 As String, ByRef F2 As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2)
    End Function
    Private Function SetFilletHorizontalDimensions(Name As String, SpanName As String, F1 As String, F2 As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2)
    End Function
    ''' <summary>
    ''' The second slot here is DistanceToFillet, not OuterThickness as in the super T girder
    ''' wrapper, so parameter lists must not be copied between those two classes even though the
    ''' method names match.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function
    Private Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function
    ''' <summary>
    ''' Right-side counterpart of the getter above, with the same length, fillet-distance and
    ''' outer-thickness outputs in the same order.
    ''' </summary>
    Private Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function
    Private Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer Implements cBMVariationAssignPrecastConcreteUGirder.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#Region " cBMVariationAssignSteelIGirder Wrapper "

''' <summary>
''' Has the same twelve forwarding methods, with identical parameter lists, as the precast U-girder
''' wrapper, but it implements a separate interface, so an edit to one class does not carry over to
''' the other.
''' </summary>
Friend Class wBMVariationAssignSteelIGirder
    Inherits cWrapper(Of cBMVariationAssignSteelIGirder)
    Implements cBMVariationAssignSteelIGirder

    Private Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer Implements cBMVariationAssignSteelIGirder.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SpanName, TotalWidth)
    End Function
    Private Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer Implements cBMVariationAssignSteelIGirder.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SpanName, TotalWidth)
    End Function
    Private Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignSteelIGirder.GetGirderSpacingData
        Return ObjInner.GetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    Private Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignSteelIGirder.SetGirderSpacingData
        Return ObjInner.SetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    ''' <summary>
    ''' As in the precast U-girder wrapper, one slab thickness travels with a ByRef HaunchHeight
    ''' array rather than the interior and exterior pair used for super T girders.
    ''' </summary>
    Private Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String, ByRef HaunchHeight() As String) As Integer Implements cBMVariationAssignSteelIGirder.GetSlabThicknessData
        Return ObjInner.GetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)
    End Function
    Private Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String, ByRef HaunchHeight() As String) As Integer Implements cBMVariationAssignSteelIGirder.SetSlabThicknessData
        Return ObjInner.SetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)
    End Function
    ''' <summary>
    ''' F1 and F2 come back ByRef in the same order as in the precast U-girder wrapper.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(Name As String, SpanName As String, ByRef F1 As String, ByRef F2 As String) As Integer Implements cBMVariationAssignSteelIGirder.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2)
    End Function
    Private Function SetFilletHorizontalDimensions(Name As String, SpanName As String, F1 As String, F2 As String) As Integer Implements cBMVariationAssignSteelIGirder.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2)
    End Function
    ''' <summary>
    ''' Overhangs for this girder type carry length, distance to fillet and outer thickness, all as
    ''' String and in that order.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignSteelIGirder.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function
    Private Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer Implements cBMVariationAssignSteelIGirder.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function
    Private Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignSteelIGirder.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function
    Private Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer Implements cBMVariationAssignSteelIGirder.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#Region " cBMVariationAssignSteelUGirder Wrapper "

''' <summary>
''' The shortest girder wrapper, with ten forwarding methods. It has no fillet pair, and its
''' overhangs take only OverhangLength and OuterThickness, so a caller moving from the steel
''' I-girder interface has no DistanceToFillet to supply or read.
''' </summary>
Friend Class wBMVariationAssignSteelUGirder
    Inherits cWrapper(Of cBMVariationAssignSteelUGirder)
    Implements cBMVariationAssignSteelUGirder

    Private Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer Implements cBMVariationAssignSteelUGirder.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SpanName, TotalWidth)
    End Function
    Private Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer Implements cBMVariationAssignSteelUGirder.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SpanName, TotalWidth)
    End Function
    Private Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignSteelUGirder.GetGirderSpacingData
        Return ObjInner.GetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    Private Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignSteelUGirder.SetGirderSpacingData
        Return ObjInner.SetGirderSpacingData(Name, SpanName, Spacing)
    End Function
    ''' <summary>
    ''' One SlabThickness with a HaunchHeight array, the same shape as the steel I-girder and
    ''' precast U-girder wrappers.
    ''' </summary>
    Private Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String, ByRef HaunchHeight() As String) As Integer Implements cBMVariationAssignSteelUGirder.GetSlabThicknessData
        Return ObjInner.GetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)
    End Function
    Private Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String, ByRef HaunchHeight() As String) As Integer Implements cBMVariationAssignSteelUGirder.SetSlabThicknessData
        Return ObjInner.SetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)
    End Function
    ''' <summary>
    ''' Only two ByRef outputs, length then outer thickness, unlike the three-value overhang methods
    ''' of the other girder wrappers.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignSteelUGirder.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function
    ''' <summary>
    ''' Both values go by value, so nothing written by the inner call returns to the caller.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String) As Integer Implements cBMVariationAssignSteelUGirder.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function
    Private Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignSteelUGirder.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function
    Private Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String) As Integer Implements cBMVariationAssignSteelUGirder.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#Region " cBMVariationAssignUser Wrapper "

''' <summary>
''' Handles user-defined polygons within a variation, addressed by Name, SpanName and PolygonName.
''' The whole-polygon pair exchanges arrays, while the one-point pair reaches a single point through
''' its Point number. Coordinates and radii travel as String and the three factors as Double.
''' </summary>
Friend Class wBMVariationAssignUser
    Inherits cWrapper(Of cBMVariationAssignUser)
    Implements cBMVariationAssignUser

    ''' <summary>
    ''' All seven arrays, Point, CoordX, CoordY, Radius and the three factor arrays, are ByRef, so
    ''' any arrays the inner call assigns replace the caller's.
    ''' </summary>
    Private Function GetPolygonData(Name As String, SpanName As String, PolygonName As String, ByRef Point() As Integer, ByRef CoordX() As String, ByRef CoordY() As String, ByRef Radius() As String, ByRef FactorX() As Double, ByRef FactorY() As Double, ByRef FactorRadius() As Double) As Integer Implements cBMVariationAssignUser.GetPolygonData
        Return ObjInner.GetPolygonData(Name, SpanName, PolygonName, Point, CoordX, CoordY, Radius, FactorX, FactorY, FactorRadius)
    End Function
    ''' <summary>
    ''' This setter keeps every array ByRef as the getter does, and the wrapper checks neither the
    ''' arrays' lengths nor whether they agree with one another.
    ''' </summary>
    Private Function SetPolygonData(Name As String, SpanName As String, PolygonName As String, ByRef Point() As Integer, ByRef CoordX() As String, ByRef CoordY() As String, ByRef Radius() As String, ByRef FactorX() As Double, ByRef FactorY() As Double, ByRef FactorRadius() As Double) As Integer Implements cBMVariationAssignUser.SetPolygonData
        Return ObjInner.SetPolygonData(Name, SpanName, PolygonName, Point, CoordX, CoordY, Radius, FactorX, FactorY, FactorRadius)
    End Function
    ''' <summary>
    ''' Point is taken by value as the selector and the six scalar results come back ByRef, so one
    ''' point's data can be read without handling arrays.
    ''' </summary>
    Private Function GetOnePolygonPointData(Name As String, SpanName As String, PolygonName As String, Point As Integer, ByRef CoordX As String, ByRef CoordY As String, ByRef Radius As String, ByRef FactorX As Double, ByRef FactorY As Double, ByRef FactorRadius As Double) As Integer Implements cBMVariationAssignUser.GetOnePolygonPointData
        Return ObjInner.GetOnePolygonPointData(Name, SpanName, PolygonName, Point, CoordX, CoordY, Radius, FactorX, FactorY, FactorRadius)
    End Function
    ''' <summary>
    ''' Even in this setter the coordinate, radius and factor scalars are ByRef, so the inner call
    ''' may change the caller's variables; only Point is by value.
    ''' </summary>
    Private Function SetOnePolygonPointData(Name As String, SpanName As String, PolygonName As String, Point As Integer, ByRef CoordX As String, ByRef CoordY As String, ByRef Radius As String, ByRef FactorX As Double, ByRef FactorY As Double, ByRef FactorRadius As Double) As Integer Implements cBMVariationAssignUser.SetOnePolygonPointData
        Return ObjInner.SetOnePolygonPointData(Name, SpanName, PolygonName, Point, CoordX, CoordY, Radius, FactorX, FactorY, FactorRadius)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#Region " cBMAbutment Wrapper "

''' <summary>
''' Manages named abutments as a collection through count, list, delete, rename, add and copy
''' members, and moves one abutment's settings through a seven-argument Get/Set pair.
''' </summary>
Friend Class wBMAbutment
    Inherits cWrapper(Of cBMAbutment)
    Implements cBMAbutment

    ''' <summary>
    ''' Forwards with no arguments; ObjInner.Count is written without parentheses, which Visual
    ''' Basic allows for a parameterless member.
    ''' </summary>
    Private Function Count() As Integer Implements cBMAbutment.Count
        Return ObjInner.Count
    End Function
    ''' <summary>
    ''' NumberNames and MyName are both ByRef, so the inner call can report the count and hand back
    ''' a filled name array in a single call.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMAbutment.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function Delete(Name As String) As Integer Implements cBMAbutment.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(Name As String, Newname As String) As Integer Implements cBMAbutment.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    ''' <summary>
    ''' Name is ByRef, so a name the inner call assigns or alters reaches the caller; passing a
    ''' literal compiles but loses any such change, so pass a variable to receive it.
    ''' </summary>
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMAbutment.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    ''' <summary>
    ''' Name is ByRef for the same reason as in AddNew, while AbutmentToCopy, the source name, goes
    ''' by value.
    ''' </summary>
    Private Function AddCopy(ByRef Name As String, AbutmentToCopy As String) As Integer Implements cBMAbutment.AddCopy
        Return ObjInner.AddCopy(Name, AbutmentToCopy)
    End Function
    ''' <summary>
    ''' Mixes Integer codes (SuperConnection, SubstructureType), Double distances and String
    ''' property names, all returned ByRef; the wrapper does not interpret the codes.
    ''' </summary>
    Private Function GetAbutment(Name As String, ByRef SuperConnection As Integer, ByRef DistanceFromBridgeEnd As Double, ByRef FoundationProperty As String, ByRef SubstructureType As Integer, ByRef BeamProperty As String, ByRef BeamLength As Double) As Integer Implements cBMAbutment.GetAbutment
        Return ObjInner.GetAbutment(Name, SuperConnection, DistanceFromBridgeEnd, FoundationProperty, SubstructureType, BeamProperty, BeamLength)
    End Function
    ''' <summary>
    ''' Takes the same seven values by value and in the same order as GetAbutment, so a getter's
    ''' results can be passed straight back to this setter.
    ''' </summary>
    Private Function SetAbutment(Name As String, SuperConnection As Integer, DistanceFromBridgeEnd As Double, FoundationProperty As String, SubstructureType As Integer, BeamProperty As String, BeamLength As Double) As Integer Implements cBMAbutment.SetAbutment
        Return ObjInner.SetAbutment(Name, SuperConnection, DistanceFromBridgeEnd, FoundationProperty, SubstructureType, BeamProperty, BeamLength)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#Region " cBMBearing Wrapper "

''' <summary>
''' Has the same name-management members as the abutment wrapper, but its name list also returns a
''' type array. A bearing's behaviour is exchanged either as a link property name or as release-type
''' and stiffness arrays, with a third route for setting one degree of freedom.
''' </summary>
Friend Class wBMBearing
    Inherits cWrapper(Of cBMBearing)
    Implements cBMBearing

    Private Function Count() As Integer Implements cBMBearing.Count
        Return ObjInner.Count
    End Function
    ''' <summary>
    ''' Three ByRef outputs: the count, the names and an Integer MyType array alongside them.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer Implements cBMBearing.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, MyType)
    End Function
    Private Function Delete(Name As String) As Integer Implements cBMBearing.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(Name As String, Newname As String) As Integer Implements cBMBearing.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMBearing.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    Private Function AddCopy(ByRef Name As String, BearingToCopy As String) As Integer Implements cBMBearing.AddCopy
        Return ObjInner.AddCopy(Name, BearingToCopy)
    End Function
    ''' <summary>
    ''' LinkName comes back ByRef as a String name; the wrapper does not check that the named link
    ''' exists.
    ''' </summary>
    Private Function GetBearingLink(Name As String, ByRef LinkName As String) As Integer Implements cBMBearing.GetBearingLink
        Return ObjInner.GetBearingLink(Name, LinkName)
    End Function
    Private Function SetBearingLink(Name As String, LinkName As String) As Integer Implements cBMBearing.SetBearingLink
        Return ObjInner.SetBearingLink(Name, LinkName)
    End Function
    ''' <summary>
    ''' ReleaseType (Integer) and Stiffness (Double) are both ByRef arrays, so the inner call may
    ''' hand back arrays of its own choosing.
    ''' </summary>
    Private Function GetBearingUser(Name As String, ByRef ReleaseType() As Integer, ByRef Stiffness() As Double) As Integer Implements cBMBearing.GetBearingUser
        Return ObjInner.GetBearingUser(Name, ReleaseType, Stiffness)
    End Function
    ''' <summary>
    ''' Keeps both arrays ByRef as the getter does, so a reassignment inside the inner call would
    ''' reach the caller.
    ''' </summary>
    Private Function SetBearingUser(Name As String, ByRef ReleaseType() As Integer, ByRef Stiffness() As Double) As Integer Implements cBMBearing.SetBearingUser
        Return ObjInner.SetBearingUser(Name, ReleaseType, Stiffness)
    End Function
    ''' <summary>
    ''' Sets one entry selected by the DOF index, with every argument by value, so the caller does
    ''' not have to build the full arrays that SetBearingUser takes.
    ''' </summary>
    Private Function SetBearingUserOneDOF(Name As String, DOF As Integer, ReleaseType As Integer, Stiffness As Double) As Integer Implements cBMBearing.SetBearingUserOneDOF
        Return ObjInner.SetBearingUserOneDOF(Name, DOF, ReleaseType, Stiffness)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#Region " cBMBent Wrapper "

''' <summary>
''' The largest wrapper here. It adds general, connection, column, wall, hinge and release data to
''' the name-management members. It is also the only class in which a call can return without
''' reaching the inner object.
''' </summary>
Friend Class wBMBent
    Inherits cWrapper(Of cBMBent)
    Implements cBMBent

    Private Function Count() As Integer Implements cBMBent.Count
        Return ObjInner.Count
    End Function
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMBent.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function Delete(Name As String) As Integer Implements cBMBent.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(Name As String, Newname As String) As Integer Implements cBMBent.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMBent.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    Private Function AddCopy(ByRef Name As String, BentToCopy As String) As Integer Implements cBMBent.AddCopy
        Return ObjInner.AddCopy(Name, BentToCopy)
    End Function
    ''' <summary>
    ''' Cap beam section and foundation are String names, while SupportType and BentType are Integer
    ''' codes passed through without checks; all seven values are ByRef outputs.
    ''' </summary>
    Private Function GetGeneralData(Name As String, ByRef CapBeamSection As String, ByRef CapBeamLength As Double, ByRef SupportType As Integer, ByRef NumberColumns As Integer, ByRef Foundation As String, ByRef BentType As Integer) As Integer Implements cBMBent.GetGeneralData
        Return ObjInner.GetGeneralData(Name, CapBeamSection, CapBeamLength, SupportType, NumberColumns, Foundation, BentType)
    End Function
    Private Function SetGeneralData(Name As String, CapBeamSection As String, CapBeamLength As Double, SupportType As Integer, NumberColumns As Integer, Foundation As String, BentType As Integer) As Integer Implements cBMBent.SetGeneralData
        Return ObjInner.SetGeneralData(Name, CapBeamSection, CapBeamLength, SupportType, NumberColumns, Foundation, BentType)
    End Function
    ''' <summary>
    ''' The single-line form carries one SuperConnection code; the double-line form below carries
    ''' separate before and after sets, each with a code and two Double distances.
    ''' </summary>
    Private Function GetSuperConnectionSingleLine(Name As String, ByRef SuperConnection As Integer) As Integer Implements cBMBent.GetSuperConnectionSingleLine
        Return ObjInner.GetSuperConnectionSingleLine(Name, SuperConnection)
    End Function
    Private Function SetSuperConnectionSingleLine(Name As String, SuperConnection As Integer) As Integer Implements cBMBent.SetSuperConnectionSingleLine
        Return ObjInner.SetSuperConnectionSingleLine(Name, SuperConnection)
    End Function
    Private Function GetSuperConnectionDoubleLine(Name As String, ByRef BeforeSuperConnection As Integer, ByRef BeforeDistanceToBearingLine As Double, ByRef BeforeDistanceToEndOfGirder As Double, ByRef AfterSuperConnection As Integer, ByRef AfterDistanceToBearingLine As Double, ByRef AfterDistanceToEndOfGirder As Double) As Integer Implements cBMBent.GetSuperConnectionDoubleLine
        Return ObjInner.GetSuperConnectionDoubleLine(Name, BeforeSuperConnection, BeforeDistanceToBearingLine, BeforeDistanceToEndOfGirder, AfterSuperConnection, AfterDistanceToBearingLine, AfterDistanceToEndOfGirder)
    End Function
    Private Function SetSuperConnectionDoubleLine(Name As String, BeforeSuperConnection As Integer, BeforeDistanceToBearingLine As Double, BeforeDistanceToEndOfGirder As Double, AfterSuperConnection As Integer, AfterDistanceToBearingLine As Double, AfterDistanceToEndOfGirder As Double) As Integer Implements cBMBent.SetSuperConnectionDoubleLine
        Return ObjInner.SetSuperConnectionDoubleLine(Name, BeforeSuperConnection, BeforeDistanceToBearingLine, BeforeDistanceToEndOfGirder, AfterSuperConnection, AfterDistanceToBearingLine, AfterDistanceToEndOfGirder)
    End Function
    ''' <summary>
    ''' Five ByRef arrays, with sections and foundations as String and distance, height and angle as
    ''' Double; the wrapper does not compare their lengths with NumberColumns from GetGeneralData.
    ''' </summary>
    Private Function GetColumnData(Name As String, ByRef Section() As String, ByRef Distance() As Double, ByRef Height() As Double, ByRef Angle() As Double, ByRef Foundation() As String) As Integer Implements cBMBent.GetColumnData
        Return ObjInner.GetColumnData(Name, Section, Distance, Height, Angle, Foundation)
    End Function
    Private Function SetColumnData(Name As String, ByRef Section() As String, ByRef Distance() As Double, ByRef Height() As Double, ByRef Angle() As Double, ByRef Foundation() As String) As Integer Implements cBMBent.SetColumnData
        Return ObjInner.SetColumnData(Name, Section, Distance, Height, Angle, Foundation)
    End Function
    ''' <summary>
    ''' When CheckVersionMethod(2.002, 0, 2.002, 0, 0) is True, this returns -99 at once and
    ''' ObjInner.GetWallData is never called, so each ByRef output keeps the caller's value. For
    ''' example, a NumWallSections preset to 3 is still 3 after a -99 return, so test the result
    ''' before reading outputs. NumDivsInHeight is an array while NumDivsInWidth is a single
    ''' Integer.
    ''' </summary>
    Private Function GetWallData(Name As String, ByRef NumWallSections As Integer, ByRef WallSectMaterial() As String, ByRef Thickness() As Double, ByRef Width() As Double, ByRef Height() As Double, ByRef WidthOffset() As Double, ByRef NumDivsInHeight() As Integer, ByRef NumDivsInWidth As Integer) As Integer Implements cBMBent.GetWallData
        ' SetWallData makes the same call with the same five arguments, so a change to one check
        ' must be mirrored in the other to keep the pair in step.
        If CheckVersionMethod(2.002, 0, 2.002, 0, 0) Then
            Return -99
        Else
            Return ObjInner.GetWallData(Name, NumWallSections, WallSectMaterial, Thickness, Width, Height, WidthOffset, NumDivsInHeight, NumDivsInWidth)
        End If
    End Function
    ''' <summary>
    ''' Same check and -99 result as GetWallData, so when the check is True the inner object's wall
    ''' data is never touched. NumWallSections and NumDivsInWidth go by value here, but every array
    ''' stays ByRef.
    ''' </summary>
    Private Function SetWallData(Name As String, NumWallSections As Integer, ByRef WallSectMaterial() As String, ByRef Thickness() As Double, ByRef Width() As Double, ByRef Height() As Double, ByRef WidthOffset() As Double, ByRef NumDivsInHeight() As Integer, NumDivsInWidth As Integer) As Integer Implements cBMBent.SetWallData
        If CheckVersionMethod(2.002, 0, 2.002, 0, 0) Then
            Return -99
        Else
            Return ObjInner.SetWallData(Name, NumWallSections, WallSectMaterial, Thickness, Width, Height, WidthOffset, NumDivsInHeight, NumDivsInWidth)
        End If
    End Function
    ''' <summary>
    ''' Relative heights in the longitudinal and transverse directions are Double arrays, and the
    ''' top and bottom hinge properties are String arrays, all passed ByRef.
    ''' </summary>
    Private Function GetSeismicHingeData(Name As String, ByRef RelHeightLongitudinal() As Double, ByRef RelHeightTransverse() As Double, ByRef HingePropTop() As String, ByRef HingePropBottom() As String) As Integer Implements cBMBent.GetSeismicHingeData
        Return ObjInner.GetSeismicHingeData(Name, RelHeightLongitudinal, RelHeightTransverse, HingePropTop, HingePropBottom)
    End Function
    Private Function SetSeismicHingeData(Name As String, ByRef RelHeightLongitudinal() As Double, ByRef RelHeightTransverse() As Double, ByRef HingePropTop() As String, ByRef HingePropBottom() As String) As Integer Implements cBMBent.SetSeismicHingeData
        Return ObjInner.SetSeismicHingeData(Name, RelHeightLongitudinal, RelHeightTransverse, HingePropTop, HingePropBottom)
    End Function
    ''' <summary>
    ''' Six ByRef arrays, the three Integer release types and then the three Double stiffnesses,
    ''' received by the inner call in exactly this order.
    ''' </summary>
    Private Function GetTopMomentReleaseData(Name As String, ByRef R1Type() As Integer, ByRef R2Type() As Integer, ByRef R3Type() As Integer, ByRef R1Stiffness() As Double, ByRef R2Stiffness() As Double, ByRef R3Stiffness() As Double) As Integer Implements cBMBent.GetTopMomentReleaseData
        Return ObjInner.GetTopMomentReleaseData(Name, R1Type, R2Type, R3Type, R1Stiffness, R2Stiffness, R3Stiffness)
    End Function
    Private Function SetTopMomentReleaseData(Name As String, ByRef R1Type() As Integer, ByRef R2Type() As Integer, ByRef R3Type() As Integer, ByRef R1Stiffness() As Double, ByRef R2Stiffness() As Double, ByRef R3Stiffness() As Double) As Integer Implements cBMBent.SetTopMomentReleaseData
        Return ObjInner.SetTopMomentReleaseData(Name, R1Type, R2Type, R3Type, R1Stiffness, R2Stiffness, R3Stiffness)
    End Function

    ''' <summary>
    ''' As in every wrapper here, the inner object and version go to the base constructor unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region
