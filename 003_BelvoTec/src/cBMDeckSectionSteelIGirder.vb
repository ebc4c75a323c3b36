' Declares the COM-visible contract for reading and writing the cross-section data of a deck
' section built from steel I-girders. Each setting is a Get/Set pair that takes the section's Name
' first. Getters hand values back through ByRef parameters and setters take the same values ByVal,
' except that array arguments are ByRef in both directions. Every member returns an Integer. The
' Guid fixes the interface identity and each DispId fixes the number late-bound clients dispatch
' by, so changing either breaks clients built against them.
Imports System.Runtime.InteropServices

<Guid("0518c3c3-86aa-4775-b4c9-a2fca4ca6563")> _
Public Interface cBMDeckSectionSteelIGirder

    ''' <summary>
    ''' Members are declared in DispId order. A .NET interface is exposed to COM as dual by default,
    ''' so declaration order also sets the vtable slots that early-bound clients use. New members
    ''' therefore belong at the end, with the next DispId.
    ''' </summary>
    <DispId(1)> _
    Function GetGeneralData( _
        ByVal Name As String, _
        ByRef SlabMaterial As String, _
        ByRef NumberInteriorGirders As Integer, _
        ByRef TotalWidth As Double, _
        ByRef GirderLongitudinalLayout As Integer) _
        As Integer

    <DispId(2)> _
    Function SetGeneralData( _
        ByVal Name As String, _
        ByVal SlabMaterial As String, _
        ByVal NumberInteriorGirders As Integer, _
        ByVal TotalWidth As Double, _
        ByVal GirderLongitudinalLayout As Integer) _
        As Integer

    ''' <summary>
    ''' Spacing is paired with the ConstantSpacing flag. The array is ByRef in the getter so the
    ''' implementation can return a newly sized array, and it stays ByRef in the setter as well.
    ''' </summary>
    <DispId(3)> _
    Function GetGirderSpacingData( _
        ByVal Name As String, _
        ByRef ConstantSpacing As Boolean, _
        ByRef Spacing() As Double) _
        As Integer

    <DispId(4)> _
    Function SetGirderSpacingData( _
        ByVal Name As String, _
        ByVal ConstantSpacing As Boolean, _
        ByRef Spacing() As Double) _
        As Integer

    ''' <summary>
    ''' HaunchHeight follows the same array-plus-flag pattern as Spacing, with ConstantHaunchHeight
    ''' as its flag, while TopSlabThickness is a single value.
    ''' </summary>
    <DispId(5)> _
    Function GetSlabThicknessData( _
        ByVal Name As String, _
        ByRef TopSlabThickness As Double, _
        ByRef ConstantHaunchHeight As Boolean, _
        ByRef HaunchHeight() As Double) _
        As Integer

    <DispId(6)> _
    Function SetSlabThicknessData( _
        ByVal Name As String, _
        ByVal TopSlabThickness As Double, _
        ByVal ConstantHaunchHeight As Boolean, _
        ByRef HaunchHeight() As Double) _
        As Integer

    ''' <summary>
    ''' GirderSection is an array of section names rather than numbers, flagged by
    ''' ConstantGirderSection.
    ''' </summary>
    <DispId(7)> _
    Function GetGirderSectionProperties( _
        ByVal Name As String, _
        ByRef ConstantGirderSection As Boolean, _
        ByRef GirderSection() As String) _
        As Integer

    <DispId(8)> _
    Function SetGirderSectionProperties( _
        ByVal Name As String, _
        ByVal ConstantGirderSection As Boolean, _
        ByRef GirderSection() As String) _
        As Integer

    <DispId(9)> _
    Function GetFilletHorizontalDimensions( _
        ByVal Name As String, _
        ByRef LeftFillet As Double, _
        ByRef RightFillet As Double) _
        As Integer

    <DispId(10)> _
    Function SetFilletHorizontalDimensions( _
        ByVal Name As String, _
        ByVal LeftFillet As Double, _
        ByVal RightFillet As Double) _
        As Integer

    ''' <summary>
    ''' Left and right overhangs have separate method pairs, DispIds 11 to 14, with identical
    ''' parameter lists.
    ''' </summary>
    <DispId(11)> _
    Function GetLeftOverhangDimensions( _
        ByVal Name As String, _
        ByRef OverhangLength As Double, _
        ByRef DistanceToFillet As Double, _
        ByRef OuterThickness As Double) _
        As Integer

    <DispId(12)> _
    Function SetLeftOverhangDimensions( _
        ByVal Name As String, _
        ByVal OverhangLength As Double, _
        ByVal DistanceToFillet As Double, _
        ByVal OuterThickness As Double) _
        As Integer

    <DispId(13)> _
    Function GetRightOverhangDimensions( _
        ByVal Name As String, _
        ByRef OverhangLength As Double, _
        ByRef DistanceToFillet As Double, _
        ByRef OuterThickness As Double) _
        As Integer

    <DispId(14)> _
    Function SetRightOverhangDimensions( _
        ByVal Name As String, _
        ByVal OverhangLength As Double, _
        ByVal DistanceToFillet As Double, _
        ByVal OuterThickness As Double) _
        As Integer

    ''' <summary>
    ''' ModelingType is an integer code with no values defined here. The two maximum element sizes
    ''' are given separately for flanges and webs.
    ''' </summary>
    <DispId(15)> _
    Function GetGirderModelingForAreaObjectModels( _
        ByVal Name As String, _
        ByRef ModelingType As Integer, _
        ByRef MaxElementWidthFlange As Double, _
        ByRef MaxElementHeightWeb As Double) _
        As Integer

    <DispId(16)> _
    Function SetGirderModelingForAreaObjectModels( _
        ByVal Name As String, _
        ByVal ModelingType As Integer, _
        ByVal MaxElementWidthFlange As Double, _
        ByVal MaxElementHeightWeb As Double) _
        As Integer

End Interface
