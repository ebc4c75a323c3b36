' Declares the COM-visible contract for the cross-section data of a deck section built from steel
' U-girders, as Get/Set pairs keyed by the section's Name. It covers the same ground as the
' I-girder interface: general data, spacing, slab thickness, girder sections, area-object
' modelling and overhangs. It adds top lateral bracing, drops the fillet dimensions and gives the
' overhangs fewer values. Getters return through ByRef parameters and every member returns an
' Integer. The Guid and DispIds fix the COM identity and dispatch numbers clients bind to.
Imports System.Runtime.InteropServices

<Guid("af4ecb74-9c24-41dc-8aec-979ba6cbabaf")> _
Public Interface cBMDeckSectionSteelUGirder

    ''' <summary>
    ''' Unlike the I-girder interface, the count here is NumberGirders rather than
    ''' NumberInteriorGirders.
    ''' </summary>
    <DispId(1)> _
    Function GetGeneralData( _
        ByVal Name As String, _
        ByRef SlabMaterial As String, _
        ByRef NumberGirders As Integer, _
        ByRef TotalWidth As Double, _
        ByRef GirderLongitudinalLayout As Integer) _
        As Integer

    <DispId(2)> _
    Function SetGeneralData( _
        ByVal Name As String, _
        ByVal SlabMaterial As String, _
        ByVal NumberGirders As Integer, _
        ByVal TotalWidth As Double, _
        ByVal GirderLongitudinalLayout As Integer) _
        As Integer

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

    ''' <summary>
    ''' Bracing uses two independent array-plus-flag pairs: BracingType integers with
    ''' ConstantBracingType, and BracingSection names with ConstantBracingSection.
    ''' </summary>
    <DispId(9)> _
    Function GetGirderTopLateralBracingData( _
        ByVal Name As String, _
        ByRef ConstantBracingType As Boolean, _
        ByRef BracingType() As Integer, _
        ByRef ConstantBracingSection As Boolean, _
        ByRef BracingSection() As String) _
        As Integer

    ''' <summary>
    ''' BracingSection is passed ByVal, unlike BracingType and the other array arguments. The callee
    ''' receives the caller's array reference but cannot replace it with a different array.
    ''' </summary>
    <DispId(10)> _
    Function SetGirderTopLateralBracingData( _
        ByVal Name As String, _
        ByVal ConstantBracingType As Boolean, _
        ByRef BracingType() As Integer, _
        ByVal ConstantBracingSection As Boolean, _
        ByVal BracingSection As String()) _
        As Integer

    ''' <summary>
    ''' DispIds 11 and 12 here match DispIds 15 and 16 in the I-girder interface. Late-bound code
    ''' shared between the two cannot call the modelling methods by a single dispatch number.
    ''' </summary>
    <DispId(11)> _
    Function GetGirderModelingForAreaObjectModels( _
        ByVal Name As String, _
        ByRef ModelingType As Integer, _
        ByRef MaxElementWidthFlange As Double, _
        ByRef MaxElementHeightWeb As Double) _
        As Integer

    <DispId(12)> _
    Function SetGirderModelingForAreaObjectModels( _
        ByVal Name As String, _
        ByVal ModelingType As Integer, _
        ByVal MaxElementWidthFlange As Double, _
        ByVal MaxElementHeightWeb As Double) _
        As Integer

    ''' <summary>
    ''' Overhangs take only a length and an outer thickness, without the DistanceToFillet of the
    ''' I-girder version.
    ''' </summary>
    <DispId(13)> _
    Function GetLeftOverhangDimensions( _
        ByVal Name As String, _
        ByRef OverhangLength As Double, _
        ByRef OuterThickness As Double) _
        As Integer

    <DispId(14)> _
    Function SetLeftOverhangDimensions( _
        ByVal Name As String, _
        ByVal OverhangLength As Double, _
        ByVal OuterThickness As Double) _
        As Integer

    <DispId(15)> _
    Function GetRightOverhangDimensions( _
        ByVal Name As String, _
        ByRef OverhangLength As Double, _
        ByRef OuterThickness As Double) _
        As Integer

    <DispId(16)> _
    Function SetRightOverhangDimensions( _
        ByVal Name As String, _
        ByVal OverhangLength As Double, _
        ByVal OuterThickness As Double) _
        As Integer

End Interface
