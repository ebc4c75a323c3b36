' Declares a set of COM-visible interfaces whose members are signatures only. They cover bridge
' superstructure dimension variations, vehicle and vehicle-class definitions, steel girder items,
' bridge objects, and substructure column results. Each interface is fixed by its Guid attribute
' and each member by its DispId, so a late-bound COM client reaches a member by that number rather
' than by its name or position. Almost every member returns an Integer and moves its real data
' through ByRef parameters and arrays: a caller declares the variables, makes the call, then reads
' them back. Many Get members have a Set partner taking the same values, so data read by one can
' be handed to the other.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' An interface representing accessible methods of the cBMVariationAssignConcreteTeeBeam COM object.
''' </summary>
<Guid("4c0209a3-1687-4981-b6b4-1f68a45872df")>
Public Interface cBMVariationAssignConcreteTeeBeam
    ''' <summary>
    ''' Every member of this interface is keyed by Name and SpanName, and every dimension is
    ''' exchanged as a String, so the signature sets no numeric type or unit; what the text means is
    ''' left to the implementation. TotalWidth and TotalDepth are ByRef, so they hold the callee's
    ''' values only after the call returns.
    ''' </summary>
    <DispId(1)>
    Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String, ByRef TotalDepth As String) As Integer
    ''' <summary>
    ''' The two values are passed ByVal here, so the callee gets its own references to the strings
    ''' and cannot reassign the caller's variables.
    ''' </summary>
    <DispId(2)>
    Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String, TotalDepth As String) As Integer
    <DispId(3)>
    Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String) As Integer
    <DispId(4)>
    Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String) As Integer
    <DispId(5)>
    Function GetFilletHorizontalDimensions(Name As String, SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String) As Integer
    <DispId(6)>
    Function SetFilletHorizontalDimensions(Name As String, SpanName As String, F1 As String, F2 As String, F3 As String, F4 As String) As Integer
    <DispId(7)>
    Function GetFilletVerticalDimensions(Name As String, SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String) As Integer
    <DispId(8)>
    Function SetFilletVerticalDimensions(Name As String, SpanName As String, F1 As String, F2 As String, F3 As String, F4 As String) As Integer
    ''' <summary>
    ''' The exterior and interior girder members (DispIds 9 to 12) share one list of four strings,
    ''' so code that handles one works for the other by switching the member it calls.
    ''' </summary>
    <DispId(9)>
    Function GetExteriorGirderData(Name As String, SpanName As String, ByRef DepthAboveFlare As String, ByRef FlareDepth As String, ByRef ThicknessAboveFlare As String, ByRef ThicknessBelowFlare As String) As Integer
    <DispId(10)>
    Function SetExteriorGirderData(Name As String, SpanName As String, DepthAboveFlare As String, FlareDepth As String, ThicknessAboveFlare As String, ThicknessBelowFlare As String) As Integer
    <DispId(11)>
    Function GetInteriorGirderData(Name As String, SpanName As String, ByRef DepthAboveFlare As String, ByRef FlareDepth As String, ByRef ThicknessAboveFlare As String, ByRef ThicknessBelowFlare As String) As Integer
    <DispId(12)>
    Function SetInteriorGirderData(Name As String, SpanName As String, DepthAboveFlare As String, FlareDepth As String, ThicknessAboveFlare As String, ThicknessBelowFlare As String) As Integer
    <DispId(13)>
    Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer
    <DispId(14)>
    Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String) As Integer
    <DispId(15)>
    Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer
    <DispId(16)>
    Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVariationAssignPrecastConcreteIGirder COM object.
''' </summary>
<Guid("21cb1628-d19f-4aa4-92dc-a543b9b28b71")>
Public Interface cBMVariationAssignPrecastConcreteIGirder
    ''' <summary>
    ''' Unlike the tee beam, GetGeneralData here returns only TotalWidth, so code moved between the
    ''' two interfaces must drop the TotalDepth argument.
    ''' </summary>
    <DispId(1)>
    Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer
    <DispId(2)>
    Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer
    ''' <summary>
    ''' Spacing comes back as a String array with no separate count, so the number of spacings is
    ''' carried only by the array the callee assigns.
    ''' </summary>
    <DispId(3)>
    Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    ''' <summary>
    ''' Spacing is ByRef even on the setter, so the implementation may replace the caller's array
    ''' reference as well as read it. A caller that keeps using the array afterwards cannot count on
    ''' it being the same instance.
    ''' </summary>
    <DispId(4)>
    Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    ''' <summary>
    ''' A single slab thickness string is paired with a HaunchHeight string array, so one call mixes
    ''' a scalar and a variable-length list.
    ''' </summary>
    <DispId(5)>
    Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(6)>
    Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(7)>
    Function GetFilletHorizontalDimensions(Name As String, SpanName As String, ByRef F1 As String, ByRef F2 As String) As Integer
    <DispId(8)>
    Function SetFilletHorizontalDimensions(Name As String, SpanName As String, F1 As String, F2 As String) As Integer
    ''' <summary>
    ''' DistanceToFillet sits between OverhangLength and OuterThickness. All three are strings, so
    ''' the compiler will not catch a swap in positional arguments; the order must be kept by hand.
    ''' </summary>
    <DispId(9)>
    Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer
    <DispId(10)>
    Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer
    <DispId(11)>
    Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer
    <DispId(12)>
    Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVariationAssignPrecastConcreteSuperTGirder COM object.
''' </summary>
<Guid("e574e845-c822-437d-9cb8-f167f1a4568a")>
Public Interface cBMVariationAssignPrecastConcreteSuperTGirder
    <DispId(1)>
    Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer
    <DispId(2)>
    Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer
    <DispId(3)>
    Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(4)>
    Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(5)>
    Function GetSlabThicknessData(Name As String, SpanName As String, ByRef InteriorGirderSlabThickness As String, ByRef ExteriorGirderSlabThickness As String) As Integer
    <DispId(6)>
    Function SetSlabThicknessData(Name As String, SpanName As String, InteriorGirderSlabThickness As String, ExteriorGirderSlabThickness As String) As Integer
    ''' <summary>
    ''' The overhang members take three strings, with InnerThickness after OuterThickness and no
    ''' DistanceToFillet.
    ''' </summary>
    <DispId(7)>
    Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String, ByRef InnerThickness As String) As Integer
    <DispId(8)>
    Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String, InnerThickness As String) As Integer
    <DispId(9)>
    Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String, ByRef InnerThickness As String) As Integer
    <DispId(10)>
    Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String, InnerThickness As String) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVariationAssignPrecastConcreteUGirder COM object.
''' </summary>
<Guid("d3b6d1ec-bbad-40ef-929e-ff7c1b6d666b")>
Public Interface cBMVariationAssignPrecastConcreteUGirder
    <DispId(1)>
    Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer
    <DispId(2)>
    Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer
    <DispId(3)>
    Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(4)>
    Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(5)>
    Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(6)>
    Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(7)>
    Function GetFilletHorizontalDimensions(Name As String, SpanName As String, ByRef F1 As String, ByRef F2 As String) As Integer
    <DispId(8)>
    Function SetFilletHorizontalDimensions(Name As String, SpanName As String, F1 As String, F2 As String) As Integer
    <DispId(9)>
    Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer
    <DispId(10)>
    Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer
    <DispId(11)>
    Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer
    <DispId(12)>
    Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVariationAssignSteelIGirder COM object.
''' </summary>
<Guid("bac0f498-b8fa-4c99-9fd5-31a364323508")>
Public Interface cBMVariationAssignSteelIGirder
    <DispId(1)>
    Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer
    <DispId(2)>
    Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer
    <DispId(3)>
    Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(4)>
    Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(5)>
    Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(6)>
    Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(7)>
    Function GetFilletHorizontalDimensions(Name As String, SpanName As String, ByRef F1 As String, ByRef F2 As String) As Integer
    <DispId(8)>
    Function SetFilletHorizontalDimensions(Name As String, SpanName As String, F1 As String, F2 As String) As Integer
    <DispId(9)>
    Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer
    <DispId(10)>
    Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer
    <DispId(11)>
    Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef DistanceToFillet As String, ByRef OuterThickness As String) As Integer
    <DispId(12)>
    Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, DistanceToFillet As String, OuterThickness As String) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVariationAssignSteelUGirder COM object.
''' </summary>
<Guid("0a75080b-f6a4-4859-83d9-53f81756022c")>
Public Interface cBMVariationAssignSteelUGirder
    ''' <summary>
    ''' Spacing and haunch members are kept but there is no fillet pair, so the overhang members
    ''' move down to DispIds 7 to 10 and take only OverhangLength and OuterThickness.
    ''' </summary>
    <DispId(1)>
    Function GetGeneralData(Name As String, SpanName As String, ByRef TotalWidth As String) As Integer
    <DispId(2)>
    Function SetGeneralData(Name As String, SpanName As String, TotalWidth As String) As Integer
    <DispId(3)>
    Function GetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(4)>
    Function SetGirderSpacingData(Name As String, SpanName As String, ByRef Spacing As String()) As Integer
    <DispId(5)>
    Function GetSlabThicknessData(Name As String, SpanName As String, ByRef SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(6)>
    Function SetSlabThicknessData(Name As String, SpanName As String, SlabThickness As String, ByRef HaunchHeight As String()) As Integer
    <DispId(7)>
    Function GetLeftOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer
    <DispId(8)>
    Function SetLeftOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String) As Integer
    <DispId(9)>
    Function GetRightOverhangDimensions(Name As String, SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer
    <DispId(10)>
    Function SetRightOverhangDimensions(Name As String, SpanName As String, OverhangLength As String, OuterThickness As String) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVariationAssignUser COM object.
''' </summary>
<Guid("022a92b3-8710-4250-aac3-8d8bf9c5f34e")>
Public Interface cBMVariationAssignUser
    ''' <summary>
    ''' A whole polygon is exchanged as seven arrays: Point numbers as Integer, CoordX, CoordY and
    ''' Radius as String, and the three factors as Double. The factors are numbers while the
    ''' coordinates and radius are text.
    ''' </summary>
    <DispId(1)>
    Function GetPolygonData(Name As String, SpanName As String, PolygonName As String, ByRef Point As Integer(), ByRef CoordX As String(), ByRef CoordY As String(), ByRef Radius As String(), ByRef FactorX As Double(), ByRef FactorY As Double(), ByRef FactorRadius As Double()) As Integer
    ''' <summary>
    ''' All seven arrays are ByRef on the setter as well, so its implementation may replace any of
    ''' the caller's array references.
    ''' </summary>
    <DispId(2)>
    Function SetPolygonData(Name As String, SpanName As String, PolygonName As String, ByRef Point As Integer(), ByRef CoordX As String(), ByRef CoordY As String(), ByRef Radius As String(), ByRef FactorX As Double(), ByRef FactorY As Double(), ByRef FactorRadius As Double()) As Integer
    ''' <summary>
    ''' One point is chosen by the Integer Point, passed ByVal, and its six values come back through
    ''' scalar ByRef parameters instead of arrays.
    ''' </summary>
    <DispId(3)>
    Function GetOnePolygonPointData(Name As String, SpanName As String, PolygonName As String, Point As Integer, ByRef CoordX As String, ByRef CoordY As String, ByRef Radius As String, ByRef FactorX As Double, ByRef FactorY As Double, ByRef FactorRadius As Double) As Integer
    ''' <summary>
    ''' The six values stay ByRef although this member sets them. Visual Basic allows a literal or
    ''' expression in a ByRef slot by passing a temporary, so anything the callee writes back there
    ''' is lost.
    ''' </summary>
    <DispId(4)>
    Function SetOnePolygonPointData(Name As String, SpanName As String, PolygonName As String, Point As Integer, ByRef CoordX As String, ByRef CoordY As String, ByRef Radius As String, ByRef FactorX As Double, ByRef FactorY As Double, ByRef FactorRadius As Double) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVehicle COM object.
''' </summary>
<Guid("16d4b418-2e60-4dac-a012-66aee319d92e")>
Public Interface cBMVehicle
    ''' <summary>
    ''' Count takes no argument and returns its result directly, with no ByRef output alongside.
    ''' </summary>
    <DispId(1)>
    Function Count() As Integer
    <DispId(2)>
    Function Delete(Name As String) As Integer
    <DispId(3)>
    Function ChangeName(Name As String, Newname As String) As Integer
    ''' <summary>
    ''' NumberNames and the MyName array are two separate outputs, so a caller has both a count and
    ''' an array length to read.
    ''' </summary>
    <DispId(4)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName As String()) As Integer
    ''' <summary>
    ''' The import members chain through their parameters. GetRegionsAvailableForImport yields
    ''' Region strings, and GetStandardsAvailableForImport takes one Region and yields Standard
    ''' strings. GetVehiclesAvailableForImport takes both and yields Vehicle strings, and
    ''' ImportVehicle (DispId 8) takes all three.
    ''' </summary>
    <DispId(5)>
    Function GetRegionsAvailableForImport(ByRef NumberRegions As Integer, ByRef Region As String()) As Integer
    <DispId(6)>
    Function GetStandardsAvailableForImport(Region As String, ByRef NumberStandards As Integer, ByRef Standard As String()) As Integer
    <DispId(7)>
    Function GetVehiclesAvailableForImport(Region As String, Standard As String, ByRef NumberVehicles As Integer, ByRef Vehicle As String()) As Integer
    <DispId(8)>
    Function ImportVehicle(Region As String, Standard As String, VehicleName As String) As Integer
    ''' <summary>
    ''' Name is ByRef, so the implementation can write a name back into the caller's variable. Code
    ''' that needs the final name reads the variable after the call rather than reusing what it
    ''' passed. AddCopy (DispId 10) has the same ByRef Name.
    ''' </summary>
    <DispId(9)>
    Function AddNew(ByRef Name As String) As Integer
    <DispId(10)>
    Function AddCopy(ByRef Name As String, VehicleToCopy As String) As Integer
    <DispId(11)>
    Function GetSource(Name As String, ByRef FromFile As Boolean, ByRef FileName As String) As Integer
    <DispId(12)>
    Function ConvertToUser(Name As String) As Integer
    ''' <summary>
    ''' DesignType is a plain Integer rather than an enumeration, so the compiler does not restrict
    ''' which values are passed.
    ''' </summary>
    <DispId(13)>
    Function GetDesignType(Name As String, ByRef DesignType As Integer) As Integer
    <DispId(14)>
    Function SetDesignType(Name As String, DesignType As Integer) As Integer
    <DispId(15)>
    Function GetNotes(Name As String, ByRef Notes As String) As Integer
    ''' <summary>
    ''' Notes is ByRef although this member sets it, so a literal passed here goes through a
    ''' temporary.
    ''' </summary>
    <DispId(16)>
    Function SetNotes(Name As String, ByRef Notes As String) As Integer
    ''' <summary>
    ''' The setter (DispId 18) takes NumberPoints ByVal beside the ByRef SpanLength and ScaleFactor
    ''' arrays. The count and the array lengths are supplied separately, and the signature does not
    ''' tie them together.
    ''' </summary>
    <DispId(17)>
    Function GetAxleLengthEffects(Name As String, ByRef EffectType As Integer, ByRef NumberPoints As Integer, ByRef SpanLength As Double(), ByRef ScaleFactor As Double()) As Integer
    <DispId(18)>
    Function SetAxleLengthEffects(Name As String, EffectType As Integer, NumberPoints As Integer, ByRef SpanLength As Double(), ByRef ScaleFactor As Double()) As Integer
    ''' <summary>
    ''' The uniform length members mirror the axle length members exactly, with LoadedLength in
    ''' place of SpanLength.
    ''' </summary>
    <DispId(19)>
    Function GetUniformLengthEffects(Name As String, ByRef EffectType As Integer, ByRef NumberPoints As Integer, ByRef LoadedLength As Double(), ByRef ScaleFactor As Double()) As Integer
    <DispId(20)>
    Function SetUniformLengthEffects(Name As String, EffectType As Integer, NumberPoints As Integer, ByRef LoadedLength As Double(), ByRef ScaleFactor As Double()) As Integer
    <DispId(21)>
    Function GetLocationInLane(Name As String, ByRef AppliesToStraddleLanesOnly As Boolean, ByRef StraddleReductionFactor As Double, ByRef VehicleRemainsFullyInLane As Boolean) As Integer
    <DispId(22)>
    Function SetLocationInLane(Name As String, AppliesToStraddleLanesOnly As Boolean, StraddleReductionFactor As Double, VehicleRemainsFullyInLane As Boolean) As Integer
    <DispId(23)>
    Function GetUsage(Name As String, ByRef LaneNegativeMomentsAtSupports As Boolean, ByRef InteriorVerticalSupportForces As Boolean, ByRef AllOtherResponses As Boolean) As Integer
    <DispId(24)>
    Function SetUsage(Name As String, LaneNegativeMomentsAtSupports As Boolean, InteriorVerticalSupportForces As Boolean, AllOtherResponses As Boolean) As Integer
    <DispId(25)>
    Function GetMinimumDistanceAllowedFromAxleLoad(Name As String, ByRef LaneExteriorEdge As Double, ByRef LaneInteriorEdge As Double) As Integer
    <DispId(26)>
    Function SetMinimumDistanceAllowedFromAxleLoad(Name As String, LaneExteriorEdge As Double, LaneInteriorEdge As Double) As Integer
    <DispId(27)>
    Function GetCenterOfGravityHeight(Name As String, ByRef AxleLoads As Double, ByRef UniformLoads As Double) As Integer
    <DispId(28)>
    Function SetCenterOfGravityHeight(Name As String, AxleLoads As Double, UniformLoads As Double) As Integer
    ''' <summary>
    ''' The getter returns two scale factors, a count and nine arrays. SetVerticalLoads (DispId 30)
    ''' takes the same values with the three scalars ByVal, so in a round trip NumberLoadDataSets
    ''' goes back by value while the arrays travel by reference. The width types are Integer arrays
    ''' beside Double width arrays.
    ''' </summary>
    <DispId(29)>
    Function GetVerticalLoads(Name As String, ByRef UniformLoadSF As Double, ByRef AxleLoadSF As Double, ByRef NumberLoadDataSets As Integer, ByRef LoadLengthType As Integer(), ByRef MinimumDistance As Double(), ByRef MaximumDistance As Double(), ByRef UniformLoad As Double(), ByRef UniformWidthType As Integer(), ByRef UniformWidth As Double(), ByRef AxleLoad As Double(), ByRef AxleWidthType As Integer(), ByRef AxleWidth As Double()) As Integer
    <DispId(30)>
    Function SetVerticalLoads(Name As String, UniformLoadSF As Double, AxleLoadSF As Double, NumberLoadDataSets As Integer, ByRef LoadLengthType As Integer(), ByRef MinimumDistance As Double(), ByRef MaximumDistance As Double(), ByRef UniformLoad As Double(), ByRef UniformWidthType As Integer(), ByRef UniformWidth As Double(), ByRef AxleLoad As Double(), ByRef AxleWidthType As Integer(), ByRef AxleWidth As Double()) As Integer
    ''' <summary>
    ''' The lane moment and other response groups follow the same Double, Integer, Double pattern.
    ''' Because the groups are adjacent, swapping them still compiles, so argument order must be
    ''' kept by hand in both getter and setter.
    ''' </summary>
    <DispId(31)>
    Function GetFloatingAxleLoadData(Name As String, ByRef LaneMomentValue As Double, ByRef LaneMomentWidthType As Integer, ByRef LaneMomentAxleWidth As Double, ByRef OtherResponseValue As Double, ByRef OtherResponseWidthType As Integer, ByRef OtherResponseAxleWidth As Double, ByRef FloatingAxleLoadSF As Double, ByRef DoubleLaneMomentLoadForNegativeMoments As Boolean, ByRef IgnoreVerticalLoadsIfHorizontalLoadsDefined As Boolean) As Integer
    <DispId(32)>
    Function SetFloatingAxleLoadData(Name As String, LaneMomentValue As Double, LaneMomentWidthType As Integer, LaneMomentAxleWidth As Double, OtherResponseValue As Double, OtherResponseWidthType As Integer, OtherResponseAxleWidth As Double, FloatingAxleLoadSF As Double, DoubleLaneMomentLoadForNegativeMoments As Boolean, IgnoreVerticalLoadsIfHorizontalLoadsDefined As Boolean) As Integer
    <DispId(33)>
    Function GetSuperelevationEffects(Name As String, ByRef AdjustVerticalLoads As Boolean, ByRef AxleLoadFactor As Double, ByRef UniformLoadFactor As Double) As Integer
    <DispId(34)>
    Function SetSuperelevationEffects(Name As String, AdjustVerticalLoads As Boolean, AxleLoadFactor As Double, UniformLoadFactor As Double) As Integer
    ''' <summary>
    ''' ScaleBy is an Integer rather than an enumeration, and it sits between the
    ''' IncludeCentrifugalLoad flag and the Double values.
    ''' </summary>
    <DispId(35)>
    Function GetHorizontalCentrifugalLoad(Name As String, ByRef IncludeCentrifugalLoad As Boolean, ByRef ScaleBy As Integer, ByRef VelocityOrLength As Double, ByRef AxleLoadFactor As Double, ByRef UniformLoadFactor As Double, ByRef ConsiderOverturning As Boolean) As Integer
    <DispId(36)>
    Function SetHorizontalCentrifugalLoad(Name As String, IncludeCentrifugalLoad As Boolean, ScaleBy As Integer, VelocityOrLength As Double, AxleLoadFactor As Double, UniformLoadFactor As Double, ConsiderOverturning As Boolean) As Integer
    ''' <summary>
    ''' The ten values form Boolean-led groups: IncludeBrakingLoad with set 1, IncludeFactorSet2
    ''' with set 2, and IncludeSkewFactors with the two skew factors. Each group's Doubles share a
    ''' type, so only order distinguishes them.
    ''' </summary>
    <DispId(37)>
    Function GetHorizontalBrakingLoad(Name As String, ByRef IncludeBrakingLoad As Boolean, ByRef AxleLoadsSet1 As Double, ByRef UniformLoadsSet1 As Double, ByRef IncludeFactorSet2 As Boolean, ByRef AxleLoadsSet2 As Double, ByRef UniformLoadsSet2 As Double, ByRef IncludeSkewFactors As Boolean, ByRef AxleLoadSkewFactor As Double, ByRef UniformLoadSkewFactor As Double) As Integer
    <DispId(38)>
    Function SetHorizontalBrakingLoad(Name As String, IncludeBrakingLoad As Boolean, AxleLoadsSet1 As Double, UniformLoadsSet1 As Double, IncludeFactorSet2 As Boolean, AxleLoadsSet2 As Double, UniformLoadsSet2 As Double, IncludeSkewFactors As Boolean, AxleLoadSkewFactor As Double, UniformLoadSkewFactor As Double) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBMVehicleClass COM object.
''' </summary>
<Guid("b8a8e621-2a9b-48e5-8535-05de5b92659f")>
Public Interface cBMVehicleClass
    ''' <summary>
    ''' Count and GetNameList (DispId 4) both take VehicleClassType, unlike their counterparts in
    ''' the vehicle interface, which take none. Delete and ChangeName take only a name.
    ''' </summary>
    <DispId(1)>
    Function Count(VehicleClassType As Integer) As Integer
    <DispId(2)>
    Function Delete(Name As String) As Integer
    <DispId(3)>
    Function ChangeName(Name As String, Newname As String) As Integer
    <DispId(4)>
    Function GetNameList(VehicleClassType As Integer, ByRef NumberNames As Integer, ByRef MyName As String()) As Integer
    ''' <summary>
    ''' AddNew takes the VehicleList and ScaleFactor arrays with no count argument, so the only
    ''' counts are the array lengths. Name is ByRef, as in the vehicle interface's AddNew.
    ''' </summary>
    <DispId(5)>
    Function AddNew(ByRef Name As String, ByRef VehicleList As String(), ByRef ScaleFactor As Double()) As Integer
    <DispId(6)>
    Function AddCopy(ByRef Name As String, VehicleClassToCopy As String) As Integer
    ''' <summary>
    ''' The getter returns NumberVehicledInClass beside the two arrays, while SetVehicleClass
    ''' (DispId 8) takes the arrays alone.
    ''' </summary>
    <DispId(7)>
    Function GetVehicleClass(Name As String, ByRef NumberVehicledInClass As Integer, ByRef VehicleList As String(), ByRef ScaleFactor As Double()) As Integer
    <DispId(8)>
    Function SetVehicleClass(Name As String, ByRef VehicleList As String(), ByRef ScaleFactor As Double()) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBS_SteelGirderI COM object.
''' </summary>
<Guid("CB980A68-7041-41EA-9D2D-1EC3D7B93175")>
Public Interface cBS_SteelGirderI
    ''' <summary>
    ''' Values are addressed by the Integer pair IType and Item, and Value is typed Object. The type
    ''' it holds is chosen by the implementation, so a caller under Option Strict needs an explicit
    ''' conversion before using it. GetGirder adds an Index argument that GetSection lacks.
    ''' </summary>
    <DispId(1)>
    Function GetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, ByRef Value As Object) As Integer
    <DispId(2)>
    Function GetSection(Name As String, IType As Integer, Item As Integer, ByRef Value As Object) As Integer
    ''' <summary>
    ''' Value is passed ByVal as Object, so a value type given here is boxed and the callee cannot
    ''' reassign the caller's variable.
    ''' </summary>
    <DispId(3)>
    Function SetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, Value As Object) As Integer
    <DispId(4)>
    Function SetSection(Name As String, IType As Integer, Item As Integer, Value As Object) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBS_SteelGirderU COM object.
''' </summary>
<Guid("D7357E43-C727-43D4-8583-49F69292F957")>
Public Interface cBS_SteelGirderU
    <DispId(1)>
    Function GetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, ByRef Value As Object) As Integer
    <DispId(2)>
    Function GetSection(Name As String, IType As Integer, Item As Integer, ByRef Value As Object) As Integer
    <DispId(3)>
    Function SetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, Value As Object) As Integer
    <DispId(4)>
    Function SetSection(Name As String, IType As Integer, Item As Integer, Value As Object) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBridge COM object.
''' </summary>
<Guid("A52CBC8D-0A75-454E-9EC4-A989BCF194C4")>
Public Interface cBridge
    <DispId(1)>
    Function Count() As Integer
    ''' <summary>
    ''' This ReadOnly property returns another interface object that a caller cannot replace through
    ''' this interface. Properties are interleaved with methods in the DispId sequence (2, 12, 13,
    ''' 14), so DispIds do not group by member kind.
    ''' </summary>
    <DispId(2)>
    ReadOnly Property CrossDiaphragm As cBridgeCrossDiaphragm
    ''' <summary>
    ''' Section names come back as one array with NumberSpans, while SetBridgeSpanSection (DispId 8)
    ''' sets them one at a time, picking the span by an Integer rather than a name.
    ''' </summary>
    <DispId(3)>
    Function GetBridgeSpanSections(Name As String, ByRef NumberSpans As Integer, ByRef SectionName As String()) As Integer
    ''' <summary>
    ''' GetBridgeUpdateData and SetBridgeUpdateData (DispId 9) are not mirror images. The getter
    ''' returns a Boolean LinkedModelExists where the setter takes an Integer Action, and in both
    ''' the four Double sizes follow ModelType.
    ''' </summary>
    <DispId(4)>
    Function GetBridgeUpdateData(Name As String, ByRef LinkedModelExists As Boolean, ByRef ModelType As Integer, ByRef MaxDeckSegLength As Double, ByRef MaxCapSegLength As Double, ByRef MaxColSegLength As Double, ByRef SubMeshSize As Double) As Integer
    ''' <summary>
    ''' This is the only method in the file whose return value is a Boolean, and it takes no bridge
    ''' name.
    ''' </summary>
    <DispId(5)>
    Function GetBridgeUpdateForAnalysisFlag() As Boolean
    <DispId(6)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef BridgeName As String()) As Integer
    <DispId(7)>
    Function GetStructuralModelOption(Name As String, ByRef ModelOption As Integer) As Integer
    <DispId(8)>
    Function SetBridgeSpanSection(Name As String, Span As Integer, SectionName As String) As Integer
    <DispId(9)>
    Function SetBridgeUpdateData(Name As String, Action As Integer, ModelType As Integer, MaxDeckSegLength As Double, MaxCapSegLength As Double, MaxColSegLength As Double, SubMeshSize As Double) As Integer
    ''' <summary>
    ''' Value is ByRef, so a literal True or False goes through a temporary and anything written
    ''' back is discarded.
    ''' </summary>
    <DispId(10)>
    Function SetBridgeUpdateForAnalysisFlag(ByRef Value As Boolean) As Integer
    <DispId(11)>
    Function SetStructuralModelOption(Name As String, ModelOption As Integer) As Integer
    <DispId(12)>
    ReadOnly Property SuperSection As cBridgeSection
    <DispId(13)>
    ReadOnly Property BridgeGroup As cBridgeGroup
    <DispId(14)>
    ReadOnly Property BridgeTendon As cBridgeTendon
    ''' <summary>
    ''' The brackets let the reserved word Type serve as a parameter name; a caller using named
    ''' arguments writes Type:=.
    ''' </summary>
    <DispId(15)>
    Function Add(Name As String, [Type] As eBridgeObjectType, LayoutLine As String) As Integer
    <DispId(16)>
    Function GetBridgeLayoutLine(Name As String, ByRef LayoutLine As String) As Integer
    <DispId(17)>
    Function SetBridgeLayoutLine(Name As String, LayoutLine As String) As Integer
    ''' <summary>
    ''' NumberSpans comes with SpanName and Length arrays here, while GetSpansSegmental (DispId 20)
    ''' returns the names without lengths.
    ''' </summary>
    <DispId(18)>
    Function GetSpansGeneral(Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName As String(), ByRef Length As Double()) As Integer
    <DispId(19)>
    Function SetSpansGeneral(Name As String, StartStation As Double, NumberSpans As Integer, ByRef SpanName As String(), ByRef Length As Double()) As Integer
    <DispId(20)>
    Function GetSpansSegmental(Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName As String()) As Integer
    <DispId(21)>
    Function SetSpansSegmental(Name As String, StartStation As Double, NumberSpans As Integer, ByRef SpanName As String()) As Integer
    ''' <summary>
    ''' The identifying parameter is BridgeObj rather than Name, and NumberSegments is an Integer
    ''' array rather than a single count.
    ''' </summary>
    <DispId(22)>
    Function GetSpanSegments(BridgeObj As String, ByRef NumberSegments As Integer(), ByRef SegmentName As String(), ByRef Length As Double()) As Integer
    <DispId(23)>
    Function SetSpanSegments(BridgeObj As String, ByRef NumberSegments As Integer(), ByRef SegmentName As String(), ByRef Length As Double()) As Integer
    <DispId(24)>
    Function GetSpanSupports(BridgeObj As String, ByRef SupportType As Integer(), ByRef SupportName As String()) As Integer
    <DispId(25)>
    Function SetSpanSupports(BridgeObj As String, ByRef SupportType As Integer(), ByRef SupportName As String()) As Integer
    ''' <summary>
    ''' Type is Optional with the default General, so a call that omits it acts on that kind.
    ''' GetUserPoints and DeleteUserPoints use the same default.
    ''' </summary>
    <DispId(26)>
    Function SetUserPoint(Name As String, SpanName As String, Distance As Double, Bearing As String, Optional [Type] As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer
    ''' <summary>
    ''' In this getter the optional Type is also ByRef; when the caller omits it, any value written
    ''' back is discarded.
    ''' </summary>
    <DispId(27)>
    Function GetUserPoints(Name As String, SpanName As String, ByRef Count As Integer, ByRef Distance As Double(), ByRef Bearing As String(), Optional ByRef [Type] As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer
    <DispId(28)>
    Function DeleteUserPoints(Name As String, SpanName As String, Optional [Type] As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer
    ''' <summary>
    ''' TravelerNames is ByVal, so the callee cannot replace the caller's array, but it can still
    ''' change the array's elements because an array is a reference type.
    ''' </summary>
    <DispId(29)>
    Function SetTravelers(Name As String, NumberTravelers As Integer, TravelerNames As String()) As Integer
    <DispId(30)>
    Function GetTravelers(Name As String, ByRef NumberTravelers As Integer, ByRef TravelerNames As String()) As Integer
    <DispId(31)>
    Function SetSegmentErection(Name As String, SegmentName As String, ErectionType As Integer, NumberSupports As Integer, SupportNames As String()) As Integer
    ''' <summary>
    ''' SegmentName is ByRef here but ByVal in SetSegmentErection, so the string a caller passes in
    ''' may be overwritten on return.
    ''' </summary>
    <DispId(32)>
    Function GetSegmentErection(Name As String, ByRef SegmentName As String, ByRef ErectionType As Integer, ByRef NumberSupports As Integer, ByRef SupportNames As String()) As Integer
    ''' <summary>
    ''' GetSpanSegments_1 repeats GetSpanSegments plus a Method array, and GetSpanSegments_2 adds a
    ''' SegmentType array as well. Each has its own DispId, so all three remain callable side by
    ''' side.
    ''' </summary>
    <DispId(33)>
    Function GetSpanSegments_1(BridgeObj As String, ByRef NumberSegments As Integer(), ByRef SegmentName As String(), ByRef Length As Double(), ByRef Method As eBridgeSegmentConstructionMethod()) As Integer
    ''' <summary>
    ''' Method is ByVal while the other three arrays are ByRef, so Method is the one array the
    ''' callee cannot replace. SetSpanSegments_2 passes both Method and SegmentType ByVal in the
    ''' same way.
    ''' </summary>
    <DispId(34)>
    Function SetSpanSegments_1(BridgeObj As String, ByRef NumberSegments As Integer(), ByRef SegmentName As String(), ByRef Length As Double(), Method As eBridgeSegmentConstructionMethod()) As Integer
    <DispId(35)>
    Function GetSpanSegments_2(BridgeObj As String, ByRef NumberSegments As Integer(), ByRef SegmentName As String(), ByRef Length As Double(), ByRef Method As eBridgeSegmentConstructionMethod(), ByRef SegmentType As eBridgeSegmentType()) As Integer
    <DispId(36)>
    Function SetSpanSegments_2(BridgeObj As String, ByRef NumberSegments As Integer(), ByRef SegmentName As String(), ByRef Length As Double(), Method As eBridgeSegmentConstructionMethod(), SegmentType As eBridgeSegmentType()) As Integer
End Interface

''' <summary>
''' An interface representing accessible methods of the cBridgeAdvancedSubstr COM object.
''' </summary>
<Guid("0ECEE2DA-A9DC-4D16-A0F0-E064097DFC73")>
Public Interface cBridgeAdvancedSubstr
    ''' <summary>
    ''' This is the member here that yields BentIndex values, and GetColumnFrame and GetColumnForces
    ''' take a BentIndex as input, each keyed by the same ReqName.
    ''' </summary>
    <DispId(1)>
    Function GetRequestedBents(ReqName As String, ByRef NumberBents As Integer, ByRef BentName As String(), ByRef BentIndex As Integer()) As Integer
    ''' <summary>
    ''' RangeIndex selects the query, and two Integer lists come back, each with its own count,
    ''' followed by a single ResistanceProperty string.
    ''' </summary>
    <DispId(2)>
    Function GetRequestedColumnStations(ReqName As String, RangeIndex As Integer, ByRef NumberColumns As Integer, ByRef ColumnList As Integer(), ByRef NumberStations As Integer, ByRef StationList As Integer(), ByRef ResistanceProperty As String) As Integer
    ''' <summary>
    ''' A ReqName, BentIndex and ColumnNumber map to one FrameLabel string.
    ''' </summary>
    <DispId(3)>
    Function GetColumnFrame(ReqName As String, BentIndex As Integer, ColumnNumber As Integer, ByRef FrameLabel As String) As Integer
    ''' <summary>
    ''' NumberResults comes with ten arrays: Integer Stations, then String LoadCase and StepType,
    ''' Double StepNum, and six Double arrays F1 to M3. Stations has the same Integer element type
    ''' as StationList from GetRequestedColumnStations.
    ''' </summary>
    <DispId(4)>
    Function GetColumnForces(ReqName As String, BentIndex As Integer, ColumnNumber As Integer, ByRef NumberResults As Integer, ByRef Stations As Integer(), ByRef LoadCase As String(), ByRef StepType As String(), ByRef StepNum As Double(), ByRef F1 As Double(), ByRef F2 As Double(), ByRef F3 As Double(), ByRef M1 As Double(), ByRef M2 As Double(), ByRef M3 As Double()) As Integer
End Interface
