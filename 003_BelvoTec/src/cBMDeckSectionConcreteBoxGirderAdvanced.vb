' Declares the COM contract for the most detailed box girder deck section, where each aspect of
' the geometry has a Get/Set pair keyed by section name. General data sets the material, interior
' girder count, width and base depth, and says whether girder and fillet dimensions stay constant.
' The other pairs cover girder thickness and exterior angles, corner radii, spacing, slab
' thicknesses, fillets overall and per girder, overhangs, top slab offsets and design cut lines.
' Getters return through ByRef. Setters take scalars ByVal and arrays ByRef.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("41692548-3477-4419-835C-E91F5A75215B")>
Public Interface cBMDeckSectionConcreteBoxGirderAdvanced

' Methods 
    <DispId(1)> Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef BaseDepth As Double, ByRef ConstantGirderAndFilletDimensions As Boolean, ByRef KeepGirdersVertical As Boolean) As Integer
    ''' <summary>
    ''' BaseDepth here takes the place of the TotalDepth used by the clipped, radius and sloped
    ''' sections. ConstantGirderAndFilletDimensions is the one flag in this interface that covers
    ''' both girders and fillets.
    ''' </summary>
    <DispId(2)> Function SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal BaseDepth As Double, ByVal ConstantGirderAndFilletDimensions As Boolean, ByVal KeepGirdersVertical As Boolean) As Integer
    ''' <summary>
    ''' Thickness() comes back as an array, while the two exterior girder angles are single Doubles,
    ''' one per side.
    ''' </summary>
    <DispId(3)> Function GetGirderThicknessAndOrientation(ByVal Name As String, ByRef Thickness() As Double, ByRef LeftExteriorGirderAngle As Double, ByRef RightExteriorGirderAngle As Double) As Integer
    ''' <summary>
    ''' Thickness() is ByRef in the setter as well, the form this interface uses for every array
    ''' argument.
    ''' </summary>
    <DispId(4)> Function SetGirderThicknessAndOrientation(ByVal Name As String, ByRef Thickness() As Double, ByVal LeftExteriorGirderAngle As Double, ByVal RightExteriorGirderAngle As Double) As Integer
    ''' <summary>
    ''' The six Specify flags pair by position with the six Radius values: top, outside bottom and
    ''' inside bottom of the left girder, then the same three for the right girder.
    ''' </summary>
    <DispId(5)> Function GetRadiusData(ByVal Name As String, ByRef SpecifyAtTopOfLeftGirder As Boolean, ByRef SpecifyAtOutsideBottomOfLeftGirder As Boolean, ByRef SpecifyAtInsideBottomOfLeftGirder As Boolean, ByRef SpecifyAtTopOfRightGirder As Boolean, ByRef SpecifyAtOutsideBottomOfRightGirder As Boolean, ByRef SpecifyAtInsideBottomOfRightGirder As Boolean, ByRef RadiusAtTopOfLeftGirder As Double, ByRef RadiusAtOutsideBottomOfLeftGirder As Double, ByRef RadiusAtInsideBottomOfLeftGirder As Double, ByRef RadiusAtTopOfRightGirder As Double, ByRef RadiusAtOutsideBottomOfRightGirder As Double, ByRef RadiusAtInsideBottomOfRightGirder As Double) As Integer
    ''' <summary>
    ''' All twelve values pass ByVal and none is optional, so a Radius value has to be sent even
    ''' where its Specify flag is False.
    ''' </summary>
    <DispId(6)> Function SetRadiusData(ByVal Name As String, ByVal SpecifyAtTopOfLeftGirder As Boolean, ByVal SpecifyAtOutsideBottomOfLeftGirder As Boolean, ByVal SpecifyAtInsideBottomOfLeftGirder As Boolean, ByVal SpecifyAtTopOfRightGirder As Boolean, ByVal SpecifyAtOutsideBottomOfRightGirder As Boolean, ByVal SpecifyAtInsideBottomOfRightGirder As Boolean, ByVal RadiusAtTopOfLeftGirder As Double, ByVal RadiusAtOutsideBottomOfLeftGirder As Double, ByVal RadiusAtInsideBottomOfLeftGirder As Double, ByVal RadiusAtTopOfRightGirder As Double, ByVal RadiusAtOutsideBottomOfRightGirder As Double, ByVal RadiusAtInsideBottomOfRightGirder As Double) As Integer
    ''' <summary>
    ''' Spacing comes as a Boolean ConstantSpacing plus a Spacing() array, and the pair is read and
    ''' written together in one call.
    ''' </summary>
    <DispId(7)> Function GetGirderSpacingData(ByVal Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer
    <DispId(8)> Function SetGirderSpacingData(ByVal Name As String, ByVal ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer
    ''' <summary>
    ''' ConstantThickness sits beside separate top and bottom slab arrays, in the same
    ''' flag-plus-array shape as the spacing pair.
    ''' </summary>
    <DispId(9)> Function GetSlabThicknessData(ByVal Name As String, ByRef ConstantThickness As Boolean, ByRef TopSlabThickness() As Double, ByRef BottomSlabThickness() As Double) As Integer
    <DispId(10)> Function SetSlabThicknessData(ByVal Name As String, ByVal ConstantThickness As Boolean, ByRef TopSlabThickness() As Double, ByRef BottomSlabThickness() As Double) As Integer
    ''' <summary>
    ''' Returns eighteen scalar horizontal fillet dimensions in one call. The vertical pair at
    ''' DispIds 13 and 14 uses the same F1 to F18 names.
    ''' </summary>
    <DispId(11)> Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer
    ''' <summary>
    ''' The setter needs all eighteen values in one call. To change a single fillet, read the rest
    ''' with the getter first and pass them back unchanged.
    ''' </summary>
    <DispId(12)> Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer
    <DispId(13)> Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer
    <DispId(14)> Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer
    ''' <summary>
    ''' The left exterior girder calls take F3, F4 and F7 to F18, which is 2 plus 12 = 14 values,
    ''' leaving out F1, F2, F5 and F6.
    ''' </summary>
    <DispId(15)> Function GetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F3 As Double, ByRef F4 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer
    <DispId(16)> Function SetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal F3 As Double, ByVal F4 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer
    ''' <summary>
    ''' The right exterior girder calls take F1, F2 and F7 to F18, again 14 values, leaving out F3,
    ''' F4, F5 and F6. So F7 to F18 appear on both sides, while F1 to F4 are split between them.
    ''' </summary>
    <DispId(17)> Function GetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer
    <DispId(18)> Function SetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer
    ''' <summary>
    ''' The interior girder calls take F1() to F6() as arrays, one array per fillet name, in
    ''' contrast to the scalar exterior calls. All six pass ByRef in both the get and the set.
    ''' </summary>
    <DispId(19)> Function GetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer
    <DispId(20)> Function SetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer
    ''' <summary>
    ''' Uses the same F3, F4, F7 to F18 subset as the horizontal left exterior call at DispId 15,
    ''' now for vertical dimensions.
    ''' </summary>
    <DispId(21)> Function GetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F3 As Double, ByRef F4 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer
    <DispId(22)> Function SetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal F3 As Double, ByVal F4 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer
    ''' <summary>
    ''' Mirrors the horizontal right exterior subset: F1, F2 and F7 to F18.
    ''' </summary>
    <DispId(23)> Function GetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer
    <DispId(24)> Function SetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer
    ''' <summary>
    ''' The vertical counterpart of the interior arrays at DispId 19, with the same six array
    ''' parameters.
    ''' </summary>
    <DispId(25)> Function GetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer
    <DispId(26)> Function SetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer
    ''' <summary>
    ''' The left and right overhangs each have a length and an outer thickness, and each side is
    ''' read and set by its own pair of calls.
    ''' </summary>
    <DispId(27)> Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer
    <DispId(28)> Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer
    <DispId(29)> Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer
    <DispId(30)> Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer
    ''' <summary>
    ''' Has the same eight-value shape as the deck section's top slab profile calls, except that the
    ''' first value is the Boolean ConstantDepthAcrossSection instead of an Integer profile type.
    ''' </summary>
    <DispId(31)> Function GetTopSlabVerticalOffsetData(ByVal Name As String, ByRef ConstantDepthAcrossSection As Boolean, ByRef LocationType1 As Integer, ByRef Location1 As Integer, ByRef OffsetAtLocation1 As Double, ByRef LocationType2 As Integer, ByRef Location2 As Integer, ByRef OffsetAtLocation2 As Double) As Integer
    <DispId(32)> Function SetTopSlabVerticalOffsetData(ByVal Name As String, ByVal ConstantDepthAcrossSection As Boolean, ByVal LocationType1 As Integer, ByVal Location1 As Integer, ByVal OffsetAtLocation1 As Double, ByVal LocationType2 As Integer, ByVal Location2 As Integer, ByVal OffsetAtLocation2 As Double) As Integer
    ''' <summary>
    ''' The design cut line pair has the same signature in every box girder interface here, so code
    ''' written against one carries over to the others.
    ''' </summary>
    <DispId(33)> Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer
    <DispId(34)> Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer

End Interface
