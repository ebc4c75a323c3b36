' Exposes an inner object through six deck-section interfaces, one Friend class per interface, by
' forwarding every call unchanged. Each class inherits cWrapper(Of T) for its interface, and its
' constructor hands the inner object and a version number to the base constructor. Each interface
' member is a private function that calls the method of the same name on Me.ObjInner with the same
' arguments in the same order, and returns that call's Integer unchanged. None of the classes
' declares fields of its own, so any state they share is whatever the base class holds. ByRef
' arguments are passed on directly rather than through locals, so whatever the inner call assigns
' to them is what the caller receives.
Option Explicit On

''' <summary>
''' Wraps the load-data interface for deck sections. Each member is Private and bound with
''' Implements, so callers reach these functions only through a cBMDeckSectionLoadData reference,
''' never through a wBMDeckSectionLoadData one. For example, SetWearingSurfaceLoads("Deck1", "DW",
''' 0.5) called through that reference lands in the private function below. It is passed on as
''' ObjInner.SetWearingSurfaceLoads("Deck1", "DW", 0.5), and the Integer that call returns comes
''' back unchanged.
''' </summary>
Friend Class wBMDeckSectionLoadData
    Inherits cWrapper(Of cBMDeckSectionLoadData)
    Implements cBMDeckSectionLoadData

    ''' <summary>
    ''' LoadPatternName, ProgramDetermined and UserValue are outputs, passed on ByRef without
    ''' locals, so the caller receives what the inner call writes. The wrapper reads none of them,
    ''' so it never decides whether UserValue applies when ProgramDetermined is True.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetConcretePourHaunchLoads(Name As String, ByRef LoadPatternName As String, ByRef ProgramDetermined As Boolean, ByRef UserValue As Double) As Integer Implements cBMDeckSectionLoadData.GetConcretePourHaunchLoads
        Return Me.ObjInner.GetConcretePourHaunchLoads(Name, LoadPatternName, ProgramDetermined, UserValue)
    End Function

    ''' <summary>
    ''' Takes the same arguments in the same order as the getter above, but every value is ByVal, so
    ''' nothing the inner call does to them reaches the caller. Only the returned Integer reports
    ''' the outcome.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetConcretePourHaunchLoads(Name As String, LoadPatternName As String, ProgramDetermined As Boolean, UserValue As Double) As Integer Implements cBMDeckSectionLoadData.SetConcretePourHaunchLoads
        Return Me.ObjInner.SetConcretePourHaunchLoads(Name, LoadPatternName, ProgramDetermined, UserValue)
    End Function

    ''' <summary>
    ''' Arguments are matched by position, so the order Name, LoadPatternName, UnitWeight must stay
    ''' the same as the inner method's.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetConcretePourFormLoads(Name As String, ByRef LoadPatternName As String, ByRef UnitWeight As Double) As Integer Implements cBMDeckSectionLoadData.GetConcretePourFormLoads
        Return Me.ObjInner.GetConcretePourFormLoads(Name, LoadPatternName, UnitWeight)
    End Function

    ''' <summary>
    ''' Name is forwarded without any check, so an empty or unknown name reaches the inner object as
    ''' it is.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetConcretePourFormLoads(Name As String, LoadPatternName As String, UnitWeight As Double) As Integer Implements cBMDeckSectionLoadData.SetConcretePourFormLoads
        Return Me.ObjInner.SetConcretePourFormLoads(Name, LoadPatternName, UnitWeight)
    End Function

    ''' <summary>
    ''' Permanent loads come back as three separate doubles after the pattern name. The
    ''' temporary-load pair below has the same shape, but its first double is AdditionalOverhang
    ''' rather than WearingSurface. Calling the wrong one of the two therefore compiles and reads
    ''' different quantities.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetConcretePourPermanentLoads(Name As String, ByRef LoadPatternName As String, ByRef WearingSurface As Double, ByRef Utilities As Double, ByRef Miscellaneous As Double) As Integer Implements cBMDeckSectionLoadData.GetConcretePourPermanentLoads
        Return Me.ObjInner.GetConcretePourPermanentLoads(Name, LoadPatternName, WearingSurface, Utilities, Miscellaneous)
    End Function

    ''' <summary>
    ''' Forwarding is purely positional, so swapping two of the three doubles here would still
    ''' compile and quietly exchange the stored values.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetConcretePourPermanentLoads(Name As String, LoadPatternName As String, WearingSurface As Double, Utilities As Double, Miscellaneous As Double) As Integer Implements cBMDeckSectionLoadData.SetConcretePourPermanentLoads
        Return Me.ObjInner.SetConcretePourPermanentLoads(Name, LoadPatternName, WearingSurface, Utilities, Miscellaneous)
    End Function

    ''' <summary>
    ''' The last two doubles share the names Utilities and Miscellaneous with the permanent-load
    ''' getter, but they belong to the temporary set and are read separately.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetConcretePourTemporaryLoads(Name As String, ByRef LoadPatternName As String, ByRef AdditionalOverhang As Double, ByRef Utilities As Double, ByRef Miscellaneous As Double) As Integer Implements cBMDeckSectionLoadData.GetConcretePourTemporaryLoads
        Return Me.ObjInner.GetConcretePourTemporaryLoads(Name, LoadPatternName, AdditionalOverhang, Utilities, Miscellaneous)
    End Function

    ''' <summary>
    ''' Setting the temporary values leaves the permanent ones alone as far as this layer is
    ''' concerned, since it calls only SetConcretePourTemporaryLoads.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetConcretePourTemporaryLoads(Name As String, LoadPatternName As String, AdditionalOverhang As Double, Utilities As Double, Miscellaneous As Double) As Integer Implements cBMDeckSectionLoadData.SetConcretePourTemporaryLoads
        Return Me.ObjInner.SetConcretePourTemporaryLoads(Name, LoadPatternName, AdditionalOverhang, Utilities, Miscellaneous)
    End Function

    ''' <summary>
    ''' Returns a count plus six parallel arrays, all ByRef, so the inner call may replace each
    ''' array outright and the caller's variables then refer to the new arrays. The wrapper does not
    ''' compare NumberBarriers with the array lengths, so any agreement between them rests on the
    ''' inner object.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetBarrierLoads(Name As String, ByRef LoadPatternName As String, ByRef NumberBarriers As Integer, ByRef MeasureFrom() As Integer, ByRef DistanceToOuterEdge() As Double, ByRef Width() As Double, ByRef Height() As Double, ByRef WeightEccentricity() As Double, ByRef WeightPerLength() As Double) As Integer Implements cBMDeckSectionLoadData.GetBarrierLoads
        Return Me.ObjInner.GetBarrierLoads(Name, LoadPatternName, NumberBarriers, MeasureFrom, DistanceToOuterEdge, Width, Height, WeightEccentricity, WeightPerLength)
    End Function

    ''' <summary>
    ''' NumberBarriers is ByVal while the arrays stay ByRef, so the inner call cannot change the
    ''' caller's count but can still resize or replace the caller's arrays. Arrays of unequal
    ''' length, or a count that disagrees with them, pass through this layer with no check.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetBarrierLoads(Name As String, LoadPatternName As String, NumberBarriers As Integer, ByRef MeasureFrom() As Integer, ByRef DistanceToOuterEdge() As Double, ByRef Width() As Double, ByRef Height() As Double, ByRef WeightEccentricity() As Double, ByRef WeightPerLength() As Double) As Integer Implements cBMDeckSectionLoadData.SetBarrierLoads
        Return Me.ObjInner.SetBarrierLoads(Name, LoadPatternName, NumberBarriers, MeasureFrom, DistanceToOuterEdge, Width, Height, WeightEccentricity, WeightPerLength)
    End Function

    ''' <summary>
    ''' Follows the barrier shape with four parallel arrays: MeasureFrom as integers, then
    ''' DistanceToOuterEdge, Width and WeightPerArea as doubles.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetSidewalkLoads(Name As String, ByRef LoadPatternName As String, ByRef NumberSidewalks As Integer, ByRef MeasureFrom() As Integer, ByRef DistanceToOuterEdge() As Double, ByRef Width() As Double, ByRef WeightPerArea() As Double) As Integer Implements cBMDeckSectionLoadData.GetSidewalkLoads
        Return Me.ObjInner.GetSidewalkLoads(Name, LoadPatternName, NumberSidewalks, MeasureFrom, DistanceToOuterEdge, Width, WeightPerArea)
    End Function

    ''' <summary>
    ''' Uses the same ByVal count and ByRef arrays as SetBarrierLoads. A zero count or empty arrays
    ''' reach the inner object untouched.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetSidewalkLoads(Name As String, LoadPatternName As String, NumberSidewalks As Integer, ByRef MeasureFrom() As Integer, ByRef DistanceToOuterEdge() As Double, ByRef Width() As Double, ByRef WeightPerArea() As Double) As Integer Implements cBMDeckSectionLoadData.SetSidewalkLoads
        Return Me.ObjInner.SetSidewalkLoads(Name, LoadPatternName, NumberSidewalks, MeasureFrom, DistanceToOuterEdge, Width, WeightPerArea)
    End Function

    ''' <summary>
    ''' Unlike every other member in this class, curb locations take no load pattern name; the flag
    ''' and four distances all come back through ByRef.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetLiveLoadCurbLocations(Name As String, ByRef ProgramDetermined As Boolean, ByRef DistToInsideEdgeOfLeftCurb As Double, ByRef DistToInsideEdgeOfRightCurb As Double, ByRef DistanceToCenterlineOfMedianCurb As Double, ByRef WidthOfMedianCurb As Double) As Integer Implements cBMDeckSectionLoadData.GetLiveLoadCurbLocations
        Return Me.ObjInner.GetLiveLoadCurbLocations(Name, ProgramDetermined, DistToInsideEdgeOfLeftCurb, DistToInsideEdgeOfRightCurb, DistanceToCenterlineOfMedianCurb, WidthOfMedianCurb)
    End Function

    ''' <summary>
    ''' All four distances are forwarded even when ProgramDetermined is True. Whether they are used
    ''' then is left entirely to the inner object.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetLiveLoadCurbLocations(Name As String, ProgramDetermined As Boolean, DistToInsideEdgeOfLeftCurb As Double, DistToInsideEdgeOfRightCurb As Double, DistanceToCenterlineOfMedianCurb As Double, WidthOfMedianCurb As Double) As Integer Implements cBMDeckSectionLoadData.SetLiveLoadCurbLocations
        Return Me.ObjInner.SetLiveLoadCurbLocations(Name, ProgramDetermined, DistToInsideEdgeOfLeftCurb, DistToInsideEdgeOfRightCurb, DistanceToCenterlineOfMedianCurb, WidthOfMedianCurb)
    End Function

    ''' <summary>
    ''' The simplest load shape in this class: one pattern name and one weight per area.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetWearingSurfaceLoads(Name As String, ByRef LoadPatternName As String, ByRef WeightPerArea As Double) As Integer Implements cBMDeckSectionLoadData.GetWearingSurfaceLoads
        Return Me.ObjInner.GetWearingSurfaceLoads(Name, LoadPatternName, WeightPerArea)
    End Function

    ''' <summary>
    ''' Nothing is derived here; WeightPerArea is passed on exactly as given, including zero or
    ''' negative values.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetWearingSurfaceLoads(Name As String, LoadPatternName As String, WeightPerArea As Double) As Integer Implements cBMDeckSectionLoadData.SetWearingSurfaceLoads
        Return Me.ObjInner.SetWearingSurfaceLoads(Name, LoadPatternName, WeightPerArea)
    End Function

    ''' <summary>
    ''' Positive and negative temperature changes each carry their own load pattern name, returned
    ''' in the order name, value, name, value.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_GetTemperatureLoads(Name As String, ByRef LoadPatternPositiveName As String, ByRef TemperatureChangePositive As Double, ByRef LoadPatternNegativeName As String, ByRef TemperatureChangeNegative As Double) As Integer Implements cBMDeckSectionLoadData.GetTemperatureLoads
        Return Me.ObjInner.GetTemperatureLoads(Name, LoadPatternPositiveName, TemperatureChangePositive, LoadPatternNegativeName, TemperatureChangeNegative)
    End Function

    ''' <summary>
    ''' Both pairs are set in one call, and this wrapper offers no setter for a single pair. To
    ''' change only the positive pair, pass the current negative pair back in, for example the
    ''' values from a prior GetTemperatureLoads.
    ''' </summary>
    Private Function cBMDeckSectionLoadData_SetTemperatureLoads(Name As String, LoadPatternPositiveName As String, TemperatureChangePositive As Double, LoadPatternNegativeName As String, TemperatureChangeNegative As Double) As Integer Implements cBMDeckSectionLoadData.SetTemperatureLoads
        Return Me.ObjInner.SetTemperatureLoads(Name, LoadPatternPositiveName, TemperatureChangePositive, LoadPatternNegativeName, TemperatureChangeNegative)
    End Function

    ''' <summary>
    ''' Passes the inner object and version to cWrapper without reading either. The class keeps no
    ''' fields, so every method here depends on the base having stored objInner as ObjInner.
    ''' </summary>
    Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

Friend Class wBMDeckSectionPrecastConcreteIGirder
    Inherits cWrapper(Of cBMDeckSectionPrecastConcreteIGirder)
    Implements cBMDeckSectionPrecastConcreteIGirder

    ''' <summary>
    ''' Returns slab material, interior girder count, total width and an integer longitudinal
    ''' layout, all ByRef. The layout code is passed through without being interpreted here.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_GetGeneralData(Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.GetGeneralData
        Return Me.ObjInner.GetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    ''' <summary>
    ''' The integer layout and the girder count are forwarded without range checks, so zero or
    ''' negative values reach the inner object unchanged.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_SetGeneralData(Name As String, SlabMaterial As String, NumberInteriorGirders As Integer, TotalWidth As Double, GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.SetGeneralData
        Return Me.ObjInner.SetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    ''' <summary>
    ''' The wrapper does not relate the length of Spacing to the girder count from GetGeneralData,
    ''' so that relation cannot be relied on from this layer.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_GetGirderSpacingData(Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.GetGirderSpacingData
        Return Me.ObjInner.GetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    ''' <summary>
    ''' Spacing is ByRef even though this is a setter, so the inner call is able to replace the
    ''' caller's array variable; Name and ConstantSpacing are ByVal.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_SetGirderSpacingData(Name As String, ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.SetGirderSpacingData
        Return Me.ObjInner.SetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    ''' <summary>
    ''' Returns one top slab thickness plus a haunch flag and a haunch-height array. The Super T
    ''' wrapper's member of the same name returns two thicknesses and no haunch data instead.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_GetSlabThicknessData(Name As String, ByRef TopSlabThickness As Double, ByRef ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.GetSlabThicknessData
        Return Me.ObjInner.GetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    Private Function cBMDeckSectionPrecastConcreteIGirder_SetSlabThicknessData(Name As String, TopSlabThickness As Double, ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.SetSlabThicknessData
        Return Me.ObjInner.SetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    ''' <summary>
    ''' Section names come back as a string array together with a flag; the names are neither looked
    ''' up nor checked in this layer.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_GetGirderSectionProperties(Name As String, ByRef ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.GetGirderSectionProperties
        Return Me.ObjInner.GetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    Private Function cBMDeckSectionPrecastConcreteIGirder_SetGirderSectionProperties(Name As String, ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.SetGirderSectionProperties
        Return Me.ObjInner.SetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    ''' <summary>
    ''' Left and right fillet widths travel together, so reading either one requires supplying a
    ''' variable for the other.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_GetFilletHorizontalDimensions(Name As String, ByRef LeftFillet As Double, ByRef RightFillet As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.GetFilletHorizontalDimensions
        Return Me.ObjInner.GetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    Private Function cBMDeckSectionPrecastConcreteIGirder_SetFilletHorizontalDimensions(Name As String, LeftFillet As Double, RightFillet As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.SetFilletHorizontalDimensions
        Return Me.ObjInner.SetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    ''' <summary>
    ''' Overhang outputs are ordered OverhangLength, DistanceToFillet, OuterThickness. The Super T
    ''' and steel U wrappers use different lists under the same member name, so arguments must be
    ''' rechecked when code moves between wrappers.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_GetLeftOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef DistanceToFillet As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.GetLeftOverhangDimensions
        Return Me.ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteIGirder_SetLeftOverhangDimensions(Name As String, OverhangLength As Double, DistanceToFillet As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.SetLeftOverhangDimensions
        Return Me.ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    ''' <summary>
    ''' Has the same parameters as the left overhang; which side is meant is decided only by the
    ''' member name.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteIGirder_GetRightOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef DistanceToFillet As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.GetRightOverhangDimensions
        Return Me.ObjInner.GetRightOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteIGirder_SetRightOverhangDimensions(Name As String, OverhangLength As Double, DistanceToFillet As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteIGirder.SetRightOverhangDimensions
        Return Me.ObjInner.SetRightOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    ''' <summary>
    ''' Hands the inner object and version straight to cWrapper. No fields are declared, so every
    ''' forwarded call relies on the base's ObjInner.
    ''' </summary>
    Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps the precast concrete Super T girder interface. Its slab-thickness pair carries interior
''' and exterior thicknesses rather than haunch data. Its overhangs carry outer and inner thickness
''' instead of a fillet distance, and it has no fillet pair at all.
''' </summary>
Friend Class wBMDeckSectionPrecastConcreteSuperTGirder
    Inherits cWrapper(Of cBMDeckSectionPrecastConcreteSuperTGirder)
    Implements cBMDeckSectionPrecastConcreteSuperTGirder

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_GetGeneralData(Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.GetGeneralData
        Return Me.ObjInner.GetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_SetGeneralData(Name As String, SlabMaterial As String, NumberInteriorGirders As Integer, TotalWidth As Double, GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.SetGeneralData
        Return Me.ObjInner.SetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_GetGirderSpacingData(Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.GetGirderSpacingData
        Return Me.ObjInner.GetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    ''' <summary>
    ''' Spacing is again ByRef in the setter, so the caller's array variable can be replaced by the
    ''' inner call.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_SetGirderSpacingData(Name As String, ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.SetGirderSpacingData
        Return Me.ObjInner.SetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    ''' <summary>
    ''' Two thicknesses, one for interior girders and one for exterior girders, take the place of
    ''' the top thickness and haunch array used by the other girder wrappers.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_GetSlabThicknessData(Name As String, ByRef InteriorGirderSlabThickness As Double, ByRef ExteriorGirderSlabThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.GetSlabThicknessData
        Return Me.ObjInner.GetSlabThicknessData(Name, InteriorGirderSlabThickness, ExteriorGirderSlabThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_SetSlabThicknessData(Name As String, InteriorGirderSlabThickness As Double, ExteriorGirderSlabThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.SetSlabThicknessData
        Return Me.ObjInner.SetSlabThicknessData(Name, InteriorGirderSlabThickness, ExteriorGirderSlabThickness)
    End Function

    ''' <summary>
    ''' Uses the same flag-and-string-array shape as every other girder wrapper in this group.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_GetGirderSectionProperties(Name As String, ByRef ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.GetGirderSectionProperties
        Return Me.ObjInner.GetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_SetGirderSectionProperties(Name As String, ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.SetGirderSectionProperties
        Return Me.ObjInner.SetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    ''' <summary>
    ''' Returns an integer modeling type and two maximum element sizes, one for flange width and one
    ''' for web height. The type code is not interpreted here.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_GetGirderModelingForAreaObjectModels(Name As String, ByRef ModelingType As Integer, ByRef MaxElementWidthFlange As Double, ByRef MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.GetGirderModelingForAreaObjectModels
        Return Me.ObjInner.GetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    ''' <summary>
    ''' The two sizes are forwarded as given; zero or negative maxima are not screened by this
    ''' layer.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_SetGirderModelingForAreaObjectModels(Name As String, ModelingType As Integer, MaxElementWidthFlange As Double, MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.SetGirderModelingForAreaObjectModels
        Return Me.ObjInner.SetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_GetLeftOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double, ByRef InnerThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.GetLeftOverhangDimensions
        Return Me.ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_SetLeftOverhangDimensions(Name As String, OverhangLength As Double, OuterThickness As Double, InnerThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.SetLeftOverhangDimensions
        Return Me.ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function

    ''' <summary>
    ''' Has the same three-value shape as the left overhang of this wrapper; only the member name
    ''' selects the side.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_GetRightOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double, ByRef InnerThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.GetRightOverhangDimensions
        Return Me.ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteSuperTGirder_SetRightOverhangDimensions(Name As String, OverhangLength As Double, OuterThickness As Double, InnerThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteSuperTGirder.SetRightOverhangDimensions
        Return Me.ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function

    ''' <summary>
    ''' Passes both constructor arguments on to cWrapper unchanged; this class adds nothing to
    ''' construction.
    ''' </summary>
    Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

Friend Class wBMDeckSectionPrecastConcreteUGirder
    Inherits cWrapper(Of cBMDeckSectionPrecastConcreteUGirder)
    Implements cBMDeckSectionPrecastConcreteUGirder

    Private Function cBMDeckSectionPrecastConcreteUGirder_GetGeneralData(Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetGeneralData
        Return Me.ObjInner.GetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetGeneralData(Name As String, SlabMaterial As String, NumberInteriorGirders As Integer, TotalWidth As Double, GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetGeneralData
        Return Me.ObjInner.SetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_GetGirderSpacingData(Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetGirderSpacingData
        Return Me.ObjInner.GetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetGirderSpacingData(Name As String, ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetGirderSpacingData
        Return Me.ObjInner.SetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_GetSlabThicknessData(Name As String, ByRef TopSlabThickness As Double, ByRef ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetSlabThicknessData
        Return Me.ObjInner.GetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetSlabThicknessData(Name As String, TopSlabThickness As Double, ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetSlabThicknessData
        Return Me.ObjInner.SetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_GetGirderSectionProperties(Name As String, ByRef ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetGirderSectionProperties
        Return Me.ObjInner.GetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetGirderSectionProperties(Name As String, ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetGirderSectionProperties
        Return Me.ObjInner.SetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    ''' <summary>
    ''' Same modeling parameters as the Super T wrapper, forwarded in the same order.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteUGirder_GetGirderModelingForAreaObjectModels(Name As String, ByRef ModelingType As Integer, ByRef MaxElementWidthFlange As Double, ByRef MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetGirderModelingForAreaObjectModels
        Return Me.ObjInner.GetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetGirderModelingForAreaObjectModels(Name As String, ModelingType As Integer, MaxElementWidthFlange As Double, MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetGirderModelingForAreaObjectModels
        Return Me.ObjInner.SetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_GetFilletHorizontalDimensions(Name As String, ByRef LeftFillet As Double, ByRef RightFillet As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetFilletHorizontalDimensions
        Return Me.ObjInner.GetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetFilletHorizontalDimensions(Name As String, LeftFillet As Double, RightFillet As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetFilletHorizontalDimensions
        Return Me.ObjInner.SetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    ''' <summary>
    ''' Uses the three-value overhang order with DistanceToFillet second, unlike the Super T
    ''' wrapper.
    ''' </summary>
    Private Function cBMDeckSectionPrecastConcreteUGirder_GetLeftOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef DistanceToFillet As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetLeftOverhangDimensions
        Return Me.ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetLeftOverhangDimensions(Name As String, OverhangLength As Double, DistanceToFillet As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetLeftOverhangDimensions
        Return Me.ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_GetRightOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef DistanceToFillet As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.GetRightOverhangDimensions
        Return Me.ObjInner.GetRightOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Private Function cBMDeckSectionPrecastConcreteUGirder_SetRightOverhangDimensions(Name As String, OverhangLength As Double, DistanceToFillet As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionPrecastConcreteUGirder.SetRightOverhangDimensions
        Return Me.ObjInner.SetRightOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    ''' <summary>
    ''' Hands objInner and version to the base constructor; the class has no other construction
    ''' logic.
    ''' </summary>
    Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

Friend Class wBMDeckSectionSteelIGirder
    Inherits cWrapper(Of cBMDeckSectionSteelIGirder)
    Implements cBMDeckSectionSteelIGirder

    Private Function cBMDeckSectionSteelIGirder_GetGeneralData(Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionSteelIGirder.GetGeneralData
        Return Me.ObjInner.GetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    ''' <summary>
    ''' Forwards the general data unchanged, with the interior girder count in third place as in the
    ''' precast wrappers.
    ''' </summary>
    Private Function cBMDeckSectionSteelIGirder_SetGeneralData(Name As String, SlabMaterial As String, NumberInteriorGirders As Integer, TotalWidth As Double, GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionSteelIGirder.SetGeneralData
        Return Me.ObjInner.SetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    ''' <summary>
    ''' The spacing array and flag are returned ByRef; this layer does not size or fill Spacing
    ''' itself.
    ''' </summary>
    Private Function cBMDeckSectionSteelIGirder_GetGirderSpacingData(Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionSteelIGirder.GetGirderSpacingData
        Return Me.ObjInner.GetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    Private Function cBMDeckSectionSteelIGirder_SetGirderSpacingData(Name As String, ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionSteelIGirder.SetGirderSpacingData
        Return Me.ObjInner.SetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    Private Function cBMDeckSectionSteelIGirder_GetSlabThicknessData(Name As String, ByRef TopSlabThickness As Double, ByRef ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionSteelIGirder.GetSlabThicknessData
        Return Me.ObjInner.GetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    Private Function cBMDeckSectionSteelIGirder_SetSlabThicknessData(Name As String, TopSlabThickness As Double, ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionSteelIGirder.SetSlabThicknessData
        Return Me.ObjInner.SetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    ''' <summary>
    ''' Section names pass through as a string array, so the caller's array may be replaced by the
    ''' inner call.
    ''' </summary>
    Private Function cBMDeckSectionSteelIGirder_GetGirderSectionProperties(Name As String, ByRef ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionSteelIGirder.GetGirderSectionProperties
        Return Me.ObjInner.GetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    Private Function cBMDeckSectionSteelIGirder_SetGirderSectionProperties(Name As String, ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionSteelIGirder.SetGirderSectionProperties
        Return Me.ObjInner.SetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    Private Function cBMDeckSectionSteelIGirder_GetFilletHorizontalDimensions(Name As String, ByRef LeftFillet As Double, ByRef RightFillet As Double) As Integer Implements cBMDeckSectionSteelIGirder.GetFilletHorizontalDimensions
        Return Me.ObjInner.GetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    Private Function cBMDeckSectionSteelIGirder_SetFilletHorizontalDimensions(Name As String, LeftFillet As Double, RightFillet As Double) As Integer Implements cBMDeckSectionSteelIGirder.SetFilletHorizontalDimensions
        Return Me.ObjInner.SetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    Private Function cBMDeckSectionSteelIGirder_GetLeftOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef DistanceToFillet As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionSteelIGirder.GetLeftOverhangDimensions
        Return Me.ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Private Function cBMDeckSectionSteelIGirder_SetLeftOverhangDimensions(Name As String, OverhangLength As Double, DistanceToFillet As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionSteelIGirder.SetLeftOverhangDimensions
        Return Me.ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang uses the same three-value order as the left one above.
    ''' </summary>
    Private Function cBMDeckSectionSteelIGirder_GetRightOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef DistanceToFillet As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionSteelIGirder.GetRightOverhangDimensions
        Return Me.ObjInner.GetRightOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    Private Function cBMDeckSectionSteelIGirder_SetRightOverhangDimensions(Name As String, OverhangLength As Double, DistanceToFillet As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionSteelIGirder.SetRightOverhangDimensions
        Return Me.ObjInner.SetRightOverhangDimensions(Name, OverhangLength, DistanceToFillet, OuterThickness)
    End Function

    ''' <summary>
    ''' The modeling pair is placed last in this class, but its signature is the same as in the
    ''' Super T and precast U wrappers.
    ''' </summary>
    Private Function cBMDeckSectionSteelIGirder_GetGirderModelingForAreaObjectModels(Name As String, ByRef ModelingType As Integer, ByRef MaxElementWidthFlange As Double, ByRef MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionSteelIGirder.GetGirderModelingForAreaObjectModels
        Return Me.ObjInner.GetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    Private Function cBMDeckSectionSteelIGirder_SetGirderModelingForAreaObjectModels(Name As String, ModelingType As Integer, MaxElementWidthFlange As Double, MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionSteelIGirder.SetGirderModelingForAreaObjectModels
        Return Me.ObjInner.SetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    ''' <summary>
    ''' Passes the inner object and version straight to cWrapper and keeps nothing locally.
    ''' </summary>
    Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps the steel U girder interface. It names its girder count NumberGirders rather than
''' NumberInteriorGirders and adds a top lateral bracing pair. It also has no fillet pair, and its
''' overhangs carry only length and outer thickness.
''' </summary>
Friend Class wBMDeckSectionSteelUGirder
    Inherits cWrapper(Of cBMDeckSectionSteelUGirder)
    Implements cBMDeckSectionSteelUGirder

    ''' <summary>
    ''' The count is named NumberGirders here, not NumberInteriorGirders as in the other girder
    ''' wrappers. Forwarding is positional, so the name difference matters only to callers reading
    ''' the value.
    ''' </summary>
    Private Function cBMDeckSectionSteelUGirder_GetGeneralData(Name As String, ByRef SlabMaterial As String, ByRef NumberGirders As Integer, ByRef TotalWidth As Double, ByRef GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionSteelUGirder.GetGeneralData
        Return Me.ObjInner.GetGeneralData(Name, SlabMaterial, NumberGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    Private Function cBMDeckSectionSteelUGirder_SetGeneralData(Name As String, SlabMaterial As String, NumberGirders As Integer, TotalWidth As Double, GirderLongitudinalLayout As Integer) As Integer Implements cBMDeckSectionSteelUGirder.SetGeneralData
        Return Me.ObjInner.SetGeneralData(Name, SlabMaterial, NumberGirders, TotalWidth, GirderLongitudinalLayout)
    End Function

    Private Function cBMDeckSectionSteelUGirder_GetGirderSpacingData(Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionSteelUGirder.GetGirderSpacingData
        Return Me.ObjInner.GetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    Private Function cBMDeckSectionSteelUGirder_SetGirderSpacingData(Name As String, ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionSteelUGirder.SetGirderSpacingData
        Return Me.ObjInner.SetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    Private Function cBMDeckSectionSteelUGirder_GetSlabThicknessData(Name As String, ByRef TopSlabThickness As Double, ByRef ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionSteelUGirder.GetSlabThicknessData
        Return Me.ObjInner.GetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    Private Function cBMDeckSectionSteelUGirder_SetSlabThicknessData(Name As String, TopSlabThickness As Double, ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As Double) As Integer Implements cBMDeckSectionSteelUGirder.SetSlabThicknessData
        Return Me.ObjInner.SetSlabThicknessData(Name, TopSlabThickness, ConstantHaunchHeight, HaunchHeight)
    End Function

    Private Function cBMDeckSectionSteelUGirder_GetGirderSectionProperties(Name As String, ByRef ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionSteelUGirder.GetGirderSectionProperties
        Return Me.ObjInner.GetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    Private Function cBMDeckSectionSteelUGirder_SetGirderSectionProperties(Name As String, ConstantGirderSection As Boolean, ByRef GirderSection() As String) As Integer Implements cBMDeckSectionSteelUGirder.SetGirderSectionProperties
        Return Me.ObjInner.SetGirderSectionProperties(Name, ConstantGirderSection, GirderSection)
    End Function

    ''' <summary>
    ''' Bracing comes back as two flag-and-array pairs, one of integer bracing types and one of
    ''' section names, all ByRef.
    ''' </summary>
    Private Function cBMDeckSectionSteelUGirder_GetGirderTopLateralBracingData(Name As String, ByRef ConstantBracingType As Boolean, ByRef BracingType() As Integer, ByRef ConstantBracingSection As Boolean, ByRef BracingSection() As String) As Integer Implements cBMDeckSectionSteelUGirder.GetGirderTopLateralBracingData
        Return Me.ObjInner.GetGirderTopLateralBracingData(Name, ConstantBracingType, BracingType, ConstantBracingSection, BracingSection)
    End Function

    ''' <summary>
    ''' BracingType is ByRef but BracingSection is ByVal. The inner call can therefore replace the
    ''' caller's type array, but can only change elements of the caller's section array, not put a
    ''' new array in its place.
    ''' </summary>
    Private Function cBMDeckSectionSteelUGirder_SetGirderTopLateralBracingData(Name As String, ConstantBracingType As Boolean, ByRef BracingType() As Integer, ConstantBracingSection As Boolean, BracingSection() As String) As Integer Implements cBMDeckSectionSteelUGirder.SetGirderTopLateralBracingData
        Return Me.ObjInner.SetGirderTopLateralBracingData(Name, ConstantBracingType, BracingType, ConstantBracingSection, BracingSection)
    End Function

    ''' <summary>
    ''' The modeling type and element sizes are forwarded exactly as in the other wrappers that have
    ''' this pair.
    ''' </summary>
    Private Function cBMDeckSectionSteelUGirder_GetGirderModelingForAreaObjectModels(Name As String, ByRef ModelingType As Integer, ByRef MaxElementWidthFlange As Double, ByRef MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionSteelUGirder.GetGirderModelingForAreaObjectModels
        Return Me.ObjInner.GetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    Private Function cBMDeckSectionSteelUGirder_SetGirderModelingForAreaObjectModels(Name As String, ModelingType As Integer, MaxElementWidthFlange As Double, MaxElementHeightWeb As Double) As Integer Implements cBMDeckSectionSteelUGirder.SetGirderModelingForAreaObjectModels
        Return Me.ObjInner.SetGirderModelingForAreaObjectModels(Name, ModelingType, MaxElementWidthFlange, MaxElementHeightWeb)
    End Function

    ''' <summary>
    ''' Each overhang exchanges only two values here, length and outer thickness, so three-value
    ''' calls written for the other girder wrappers do not fit.
    ''' </summary>
    Private Function cBMDeckSectionSteelUGirder_GetLeftOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionSteelUGirder.GetLeftOverhangDimensions
        Return Me.ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    Private Function cBMDeckSectionSteelUGirder_SetLeftOverhangDimensions(Name As String, OverhangLength As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionSteelUGirder.SetLeftOverhangDimensions
        Return Me.ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang has the same two-value shape as the left one.
    ''' </summary>
    Private Function cBMDeckSectionSteelUGirder_GetRightOverhangDimensions(Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionSteelUGirder.GetRightOverhangDimensions
        Return Me.ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    Private Function cBMDeckSectionSteelUGirder_SetRightOverhangDimensions(Name As String, OverhangLength As Double, OuterThickness As Double) As Integer Implements cBMDeckSectionSteelUGirder.SetRightOverhangDimensions
        Return Me.ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Passes objInner and version on to cWrapper; like the other wrappers, this class declares no
    ''' fields of its own.
    ''' </summary>
    Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
