' Forwards get and set calls for three deck section interfaces to an inner object. Each Friend
' class implements one interface through private methods, so callers reach those methods only
' through an interface reference. Every method passes its arguments, in declared order, to the
' matching method on ObjInner and returns that call's Integer result unchanged. The wrappers add
' no checks, conversions or state of their own. The constructor hands the inner object and a
' version number to the cWrapper base, which supplies ObjInner. Get methods report through ByRef
' parameters and Set methods take most values ByVal, so array sizes, call order and the meaning of
' return codes all rest with the inner object.
Option Explicit On

#Region "cBMDeckSectionConcreteBoxGirderAdvanced wrapper Class"
'''========================================================================
''' Usage Note:
''' Do not use this wrapper class directly
'''========================================================================
Friend Class wBMDeckSectionConcreteBoxGirderAdvanced
    Inherits cWrapper(Of cBMDeckSectionConcreteBoxGirderAdvanced)
    Implements cBMDeckSectionConcreteBoxGirderAdvanced

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the concrete box girder deck data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef BaseDepth As Double, ByRef ConstantGirderAndFilletDimensions As Boolean, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetGeneralData
        ' Name is taken ByVal and forwarded as is. The six ByRef outputs go straight into the
        ' inner call, so whatever that call writes to them is what the caller sees. The wrapper
        ' neither clears nor reads them first, so a caller's prior values stay only if the inner
        ' call leaves them alone. The Integer result is returned untouched, and its meaning is
        ' decided by the inner object, not here.
        Return ObjInner.GetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, BaseDepth, ConstantGirderAndFilletDimensions, KeepGirdersVertical)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the concrete box girder deck data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal BaseDepth As Double, ByVal ConstantGirderAndFilletDimensions As Boolean, ByVal KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetGeneralData
        ' Mirror of GetGeneralData, with the same seven values in the same order, all taken ByVal,
        ' so nothing the inner call does to them reaches the caller. The array notes on the
        ' thickness, spacing and slab methods are measured against the NumberInteriorGirders set
        ' here. This wrapper does not resize or check any of those arrays when the count changes,
        ' so keeping them matched is left to the caller or the inner object.
        Return ObjInner.SetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, BaseDepth, ConstantGirderAndFilletDimensions, KeepGirdersVertical)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the thickness and orientation data for the girders
    ''' Notes:
    '''   Array Thickness is dimensioned from 0 to NumberInteriorGirders+1
    '''   Thickness(0) is the thickness of the left exterior girder
    '''   Thickness(NumberInteriorGirders+1) is the thickness of the right exterior girder
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetGirderThicknessAndOrientation(ByVal Name As String, ByRef Thickness() As Double, ByRef LeftExteriorGirderAngle As Double, ByRef RightExteriorGirderAngle As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetGirderThicknessAndOrientation
        ' Per the notes above, with NumberInteriorGirders = 3 the Thickness array spans indices 0
        ' to 4, which is five entries. Index 0 is the left exterior girder, index 4 is the right
        ' exterior girder, and indices 1 to 3 lie between them. Thickness is ByRef, so the inner
        ' call may fill or even replace the caller's array. The two exterior angles come back
        ' through their own ByRef parameters.
        Return ObjInner.GetGirderThicknessAndOrientation(Name, Thickness, LeftExteriorGirderAngle, RightExteriorGirderAngle)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the thickness and orientation data for the girders
    ''' Notes:
    '''   Array Thickness is dimensioned from 0 to NumberInteriorGirders+1
    '''   Thickness(0) is the thickness of the left exterior girder
    '''   Thickness(NumberInteriorGirders+1) is the thickness of the right exterior girder
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetGirderThicknessAndOrientation(ByVal Name As String, ByRef Thickness() As Double, ByVal LeftExteriorGirderAngle As Double, ByVal RightExteriorGirderAngle As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetGirderThicknessAndOrientation
        ' Thickness is declared ByRef even in this setter, so the caller's array variable itself
        ' reaches the inner call, which could reassign it; the two angles are ByVal. With
        ' NumberInteriorGirders = 0 the notes give a two-entry array, indices 0 and 1, one per
        ' exterior girder. No bounds check happens here, so an array sized for a different girder
        ' count reaches the inner object unchanged.
        Return ObjInner.SetGirderThicknessAndOrientation(Name, Thickness, LeftExteriorGirderAngle, RightExteriorGirderAngle)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the radius data for the girders
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetRadiusData(ByVal Name As String, ByRef SpecifyAtTopOfLeftGirder As Boolean, ByRef SpecifyAtOutsideBottomOfLeftGirder As Boolean, ByRef SpecifyAtInsideBottomOfLeftGirder As Boolean, ByRef SpecifyAtTopOfRightGirder As Boolean, ByRef SpecifyAtOutsideBottomOfRightGirder As Boolean, ByRef SpecifyAtInsideBottomOfRightGirder As Boolean, ByRef RadiusAtTopOfLeftGirder As Double, ByRef RadiusAtOutsideBottomOfLeftGirder As Double, ByRef RadiusAtInsideBottomOfLeftGirder As Double, ByRef RadiusAtTopOfRightGirder As Double, ByRef RadiusAtOutsideBottomOfRightGirder As Double, ByRef RadiusAtInsideBottomOfRightGirder As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetRadiusData
        ' Twelve outputs come back in two groups: six Boolean flags first, then six Double radii.
        ' The radii follow the same location order as the flags: top, outside bottom and inside
        ' bottom of the left girder, then the same three on the right. Only matching positions in
        ' the two groups let a caller pair a flag with its radius. The wrapper passes all twelve
        ' through ByRef without reading any of them.
        Return ObjInner.GetRadiusData(Name, SpecifyAtTopOfLeftGirder, SpecifyAtOutsideBottomOfLeftGirder, SpecifyAtInsideBottomOfLeftGirder, SpecifyAtTopOfRightGirder, SpecifyAtOutsideBottomOfRightGirder, SpecifyAtInsideBottomOfRightGirder, RadiusAtTopOfLeftGirder, RadiusAtOutsideBottomOfLeftGirder, RadiusAtInsideBottomOfLeftGirder, RadiusAtTopOfRightGirder, RadiusAtOutsideBottomOfRightGirder, RadiusAtInsideBottomOfRightGirder)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the radius data for the girders
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetRadiusData(ByVal Name As String, ByVal SpecifyAtTopOfLeftGirder As Boolean, ByVal SpecifyAtOutsideBottomOfLeftGirder As Boolean, ByVal SpecifyAtInsideBottomOfLeftGirder As Boolean, ByVal SpecifyAtTopOfRightGirder As Boolean, ByVal SpecifyAtOutsideBottomOfRightGirder As Boolean, ByVal SpecifyAtInsideBottomOfRightGirder As Boolean, ByVal RadiusAtTopOfLeftGirder As Double, ByVal RadiusAtOutsideBottomOfLeftGirder As Double, ByVal RadiusAtInsideBottomOfLeftGirder As Double, ByVal RadiusAtTopOfRightGirder As Double, ByVal RadiusAtOutsideBottomOfRightGirder As Double, ByVal RadiusAtInsideBottomOfRightGirder As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetRadiusData
        ' Takes the same twelve values ByVal, in the same order as GetRadiusData. Six adjacent
        ' Booleans are followed by six adjacent Doubles, so swapping two arguments of one type
        ' compiles silently and sends, for example, a left radius to a right location. Positional
        ' order is the only link between each flag and its radius, and the wrapper forwards them
        ' without comparing the two.
        Return ObjInner.SetRadiusData(Name, SpecifyAtTopOfLeftGirder, SpecifyAtOutsideBottomOfLeftGirder, SpecifyAtInsideBottomOfLeftGirder, SpecifyAtTopOfRightGirder, SpecifyAtOutsideBottomOfRightGirder, SpecifyAtInsideBottomOfRightGirder, RadiusAtTopOfLeftGirder, RadiusAtOutsideBottomOfLeftGirder, RadiusAtInsideBottomOfLeftGirder, RadiusAtTopOfRightGirder, RadiusAtOutsideBottomOfRightGirder, RadiusAtInsideBottomOfRightGirder)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the spacing data for the interior girders
    ''' Notes:
    '''   Array Spacing is dimensioned from 0 to NumberInteriorGirders
    '''   Spacing(0) is the spacing between the left exterior and the first interior girder
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetGirderSpacingData(ByVal Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetGirderSpacingData
        ' Per the notes, Spacing runs from 0 to NumberInteriorGirders, one entry more than the
        ' interior girder count. With 2 interior girders it has indices 0, 1 and 2, three entries
        ' in all. ConstantSpacing and Spacing both come back ByRef from the inner call. The
        ' wrapper does not inspect the flag, so how the array is filled when the flag is True
        ' depends on the inner object alone.
        Return ObjInner.GetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the spacing data for the interior girders
    ''' Notes:
    '''   Array Spacing is dimensioned from 0 to NumberInteriorGirders
    '''   Spacing(0) is the spacing between the left exterior and the first interior girder
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetGirderSpacingData(ByVal Name As String, ByVal ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetGirderSpacingData
        ' ConstantSpacing is ByVal but Spacing is ByRef, as in the getter, so the caller's array
        ' variable is what reaches the inner call. The array is forwarded whatever the flag's
        ' value; the wrapper drops neither argument. With NumberInteriorGirders = 4 the notes call
        ' for indices 0 to 4, which is five spacings.
        Return ObjInner.SetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the slab thickness data
    ''' Notes:
    '''   Arrays TopSlabThickness and BottomSlabThickness are dimensioned from 0 to NumberInteriorGirders+1
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetSlabThicknessData(ByVal Name As String, ByRef ConstantThickness As Boolean, ByRef TopSlabThickness() As Double, ByRef BottomSlabThickness() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetSlabThicknessData
        ' Both slab arrays share the 0 to NumberInteriorGirders+1 range from the notes. With 1
        ' interior girder, each has indices 0, 1 and 2. That is the same range as the girder
        ' Thickness array and one slot longer than Spacing. ConstantThickness and both arrays are
        ' returned ByRef, exactly as the inner call leaves them.
        Return ObjInner.GetSlabThicknessData(Name, ConstantThickness, TopSlabThickness, BottomSlabThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the slab thickness data
    ''' Notes:
    '''   Arrays TopSlabThickness and BottomSlabThickness are dimensioned from 0 to NumberInteriorGirders+1
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetSlabThicknessData(ByVal Name As String, ByVal ConstantThickness As Boolean, ByRef TopSlabThickness() As Double, ByRef BottomSlabThickness() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetSlabThicknessData
        ' The top and bottom arrays are separate ByRef parameters, so passing the same array
        ' variable for both hands the inner call one array under two names. Only the
        ' ConstantThickness flag is ByVal. Nothing here compares the two arrays' lengths or checks
        ' them against the range in the notes.
        Return ObjInner.SetSlabThicknessData(Name, ConstantThickness, TopSlabThickness, BottomSlabThickness)
    End Function

#Region " Fillet Dimension Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetFilletHorizontalDimensions
        ' Eighteen ByRef Double outputs, F1 through F18, are passed in numeric order; the wrapper
        ' gives them no meaning beyond their position. The Implements clause ties this signature
        ' to the interface, and the call ties it to the inner method. Any change to this list
        ' therefore has to be made on the interface, here, and on the inner object together.
        Return ObjInner.GetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetFilletHorizontalDimensions
        ' Takes the same eighteen values as the getter, ByVal, so the inner call cannot write any
        ' of them back. There is no narrower overload here, so changing one dimension means
        ' supplying the other seventeen too, for instance from a prior
        ' GetFilletHorizontalDimensions call.
        Return ObjInner.SetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetFilletVerticalDimensions
        ' The eighteen ByRef outputs have the same names and order as the horizontal list and are
        ' forwarded the same way. F5 here therefore goes to the same argument slot as F5 in the
        ' horizontal getter.
        Return ObjInner.GetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetFilletVerticalDimensions
        ' Takes eighteen ByVal values in F1 to F18 order. Every argument is a Double, so a shifted
        ' argument compiles and reaches the inner call in the wrong slot, with no warning from
        ' this wrapper.
        Return ObjInner.SetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

#End Region ' Fillet Dimension Functions/Subroutines

#Region " Girder Fillet Dimensions Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the left exterior girder fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F3 As Double, ByRef F4 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetLeftExteriorGirderFilletHorizontalDimensions
        ' Fourteen ByRef outputs come back: F3, F4 and F7 through F18. F1, F2, F5 and F6 from the
        ' full eighteen-value list are absent, so this method cannot report them. The remaining
        ' names keep their full-list numbering rather than being renumbered.
        Return ObjInner.GetLeftExteriorGirderFilletHorizontalDimensions(Name, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the left exterior girder fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal F3 As Double, ByVal F4 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetLeftExteriorGirderFilletHorizontalDimensions
        ' Takes the same fourteen values as the left-girder getter, ByVal. Because the names skip
        ' F1, F2, F5 and F6, calling it positionally with the first fourteen entries of the full
        ' list would put F1 into F3 and shift every later value. Named arguments such as F7:=
        ' avoid that.
        Return ObjInner.SetLeftExteriorGirderFilletHorizontalDimensions(Name, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the right exterior girder fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetRightExteriorGirderFilletHorizontalDimensions
        ' Right-girder counterpart of the left getter, with fourteen ByRef outputs: F1, F2 and F7
        ' through F18. Where the left list keeps F3 and F4, this one keeps F1 and F2. F3 to F6 are
        ' absent, so the two exterior methods share only F7 to F18.
        Return ObjInner.GetRightExteriorGirderFilletHorizontalDimensions(Name, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the right exterior girder fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetRightExteriorGirderFilletHorizontalDimensions
        ' Takes the same fourteen values as GetRightExteriorGirderFilletHorizontalDimensions,
        ' ByVal, and forwards them in order. The left and right setters both take fourteen Doubles
        ' but with different leading names. Passing the left-girder set to this method therefore
        ' type-checks and still puts F3 and F4 into F1 and F2.
        Return ObjInner.SetRightExteriorGirderFilletHorizontalDimensions(Name, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the interior girder fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetInteriorGirderFilletHorizontalDimensions
        ' Returns six ByRef Double arrays, reusing the names F1 to F6 that the full list uses for
        ' scalars. The wrapper neither sizes the arrays nor checks that their lengths are equal.
        ' Their bounds are whatever the inner call sets.
        Return ObjInner.GetInteriorGirderFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the interior girder fillet horizontal dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetInteriorGirderFilletHorizontalDimensions
        ' The six interior arrays stay ByRef, as in the getter, so the inner call receives the
        ' caller's array variables. Nothing here ties their length to the NumberInteriorGirders
        ' set through SetGeneralData. Arrays of unequal lengths go through unchanged.
        Return ObjInner.SetInteriorGirderFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the left exterior girder fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F3 As Double, ByRef F4 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetLeftExteriorGirderFilletVerticalDimensions
        ' Vertical counterpart of the left-girder horizontal getter. It uses the same fourteen
        ' names, F3, F4 and F7 to F18, all ByRef and forwarded in order. F1, F2, F5 and F6 are
        ' absent, as before.
        Return ObjInner.GetLeftExteriorGirderFilletVerticalDimensions(Name, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the left exterior girder fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal F3 As Double, ByVal F4 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetLeftExteriorGirderFilletVerticalDimensions
        ' Takes the left-girder vertical set ByVal, in the same fourteen-name order as its getter.
        ' The horizontal and vertical setters have identical signatures, so calling one in place
        ' of the other compiles and sends the values to the other direction.
        Return ObjInner.SetLeftExteriorGirderFilletVerticalDimensions(Name, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the right exterior girder fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double, ByRef F10 As Double, ByRef F11 As Double, ByRef F12 As Double, ByRef F13 As Double, ByRef F14 As Double, ByRef F15 As Double, ByRef F16 As Double, ByRef F17 As Double, ByRef F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetRightExteriorGirderFilletVerticalDimensions
        ' Returns fourteen ByRef outputs for the right girder in the vertical direction: F1, F2
        ' and F7 to F18. They match the right-girder horizontal getter name for name.
        Return ObjInner.GetRightExteriorGirderFilletVerticalDimensions(Name, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the right exterior girder fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double, ByVal F10 As Double, ByVal F11 As Double, ByVal F12 As Double, ByVal F13 As Double, ByVal F14 As Double, ByVal F15 As Double, ByVal F16 As Double, ByVal F17 As Double, ByVal F18 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetRightExteriorGirderFilletVerticalDimensions
        ' ByVal setter for the right-girder vertical set. As with the left pair, its signature
        ' matches the horizontal one exactly, so only the method name separates horizontal from
        ' vertical values.
        Return ObjInner.SetRightExteriorGirderFilletVerticalDimensions(Name, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the interior girder fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetInteriorGirderFilletVerticalDimensions
        ' Returns the six interior vertical arrays through ByRef parameters, with the same names
        ' and order as the horizontal interior getter. Any array bound the inner call sets is
        ' passed back unchanged.
        Return ObjInner.GetInteriorGirderFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the interior girder fillet vertical dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef F4() As Double, ByRef F5() As Double, ByRef F6() As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetInteriorGirderFilletVerticalDimensions
        ' Forwards the six interior vertical arrays ByRef, in F1 to F6 order, with no length or
        ' bound checks. This is the same treatment the horizontal interior setter gives its
        ' arrays.
        Return ObjInner.SetInteriorGirderFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6)
    End Function

#End Region ' Girder Fillet Dimensions Functions/Subroutines

#Region " Left/Right Overhang Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the left overhang dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetLeftOverhangDimensions
        ' Returns two ByRef outputs, OverhangLength then OuterThickness, as the inner call leaves
        ' them for the Name given.
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the left overhang dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetLeftOverhangDimensions
        ' Takes OverhangLength and OuterThickness ByVal. Both are Doubles, so swapping them
        ' compiles and the values reach the inner call swapped. The same pair in the same order
        ' appears on the right side and in the other two wrappers.
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the right overhang dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetRightOverhangDimensions
        ' Right-side counterpart of GetLeftOverhangDimensions, with the same two ByRef outputs.
        ' Left and right values are told apart only by which method is called.
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the right overhang dimensions
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetRightOverhangDimensions
        ' Right-side setter, identical in shape to SetLeftOverhangDimensions. The two sides are
        ' set by separate calls, and this one passes only the right pair to the inner object.
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

#End Region ' Left/Right Overhang Functions/Subroutines

#Region " Top Slab Vertical Offset Data Functions/Subroutines "

    ''' <summary>
    ''' Returns ConstantDepthAcrossSection and two location groups through ByRef parameters. Each
    ''' group is a LocationType and a Location, both Integer, followed by an offset Double. The
    ''' wrapper attaches no meaning to the Integer codes and returns them exactly as the inner call
    ''' writes them.
    ''' </summary>
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetTopSlabVerticalOffsetData(ByVal Name As String, ByRef ConstantDepthAcrossSection As Boolean, ByRef LocationType1 As Integer, ByRef Location1 As Integer, ByRef OffsetAtLocation1 As Double, ByRef LocationType2 As Integer, ByRef Location2 As Integer, ByRef OffsetAtLocation2 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetTopSlabVerticalOffsetData
        ' The seven outputs follow Name in this order: the flag, then group 1, then group 2. The
        ' order matters because LocationType1 and Location1 are both Integer, and a swap would not
        ' be caught by the compiler.
        Return ObjInner.GetTopSlabVerticalOffsetData(Name, ConstantDepthAcrossSection, LocationType1, Location1, OffsetAtLocation1, LocationType2, Location2, OffsetAtLocation2)
    End Function

    ''' <summary>
    ''' Setter for the same flag and two location groups, all ByVal, in the same order as the
    ''' getter. This wrapper applies no range check to the Integer location codes or to the offsets.
    ''' </summary>
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetTopSlabVerticalOffsetData(ByVal Name As String, ByVal ConstantDepthAcrossSection As Boolean, ByVal LocationType1 As Integer, ByVal Location1 As Integer, ByVal OffsetAtLocation1 As Double, ByVal LocationType2 As Integer, ByVal Location2 As Integer, ByVal OffsetAtLocation2 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetTopSlabVerticalOffsetData
        ' Both groups are passed whatever the value of ConstantDepthAcrossSection. The wrapper
        ' does not skip the second group or the offsets when the flag is True.
        Return ObjInner.SetTopSlabVerticalOffsetData(Name, ConstantDepthAcrossSection, LocationType1, Location1, OffsetAtLocation1, LocationType2, Location2, OffsetAtLocation2)
    End Function

#End Region ' Top Slab Vertical Offset Data Functions/Subroutines

#Region " Design Data Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the design data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.GetDesignData
        ' Returns two ByRef cut line distances, top slab first, then bottom slab, and forwards
        ' them in that order.
        Return ObjInner.GetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the design data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderAdvanced_SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAdvanced.SetDesignData
        ' Takes both cut line distances ByVal. They are adjacent Doubles, so the order, top then
        ' bottom, is the only thing that tells them apart at the call.
        Return ObjInner.SetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

#End Region ' Design Data Functions/Subroutines

    ''' <summary>
    ''' Keeps nothing itself: the inner object and the version go straight to the cWrapper base
    ''' constructor. objInner is typed Object, so this signature puts no type check on it.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        ' Under VB rules, the MyBase.New call must be the constructor's first statement, so any
        ' further setup would have to follow it.
        MyBase.New(objInner, version)
    End Sub

End Class
#End Region 'cBMDeckSectionConcreteBoxGirderAdvanced wrapper Class

#Region "cBMDeckSectionConcreteBoxGirderClipped wrapper Class"
'''========================================================================
''' Usage Note:
''' Do not use this wrapper class directly
'''========================================================================
Friend Class wBMDeckSectionConcreteBoxGirderClipped
    Inherits cWrapper(Of cBMDeckSectionConcreteBoxGirderClipped)
    Implements cBMDeckSectionConcreteBoxGirderClipped

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the concrete box girder deck data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.GetGeneralData
        ' Returns six values, against seven in the Advanced GetGeneralData. This variant has
        ' TotalDepth instead of BaseDepth and no ConstantGirderAndFilletDimensions flag, so the
        ' two variants' general data cannot share one argument list.
        Return ObjInner.GetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, KeepGirdersVertical)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the concrete box girder deck data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByVal KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.SetGeneralData
        ' Takes the same six values as the clipped getter, ByVal. NumberInteriorGirders is passed
        ' as given, with no lower-bound check in the wrapper.
        Return ObjInner.SetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, KeepGirdersVertical)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the slab and girder thickness data (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef ExteriorGirderThickness As Double, ByRef InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.GetSlabAndGirderThicknessData
        ' Returns four scalar thicknesses ByRef: top slab, bottom slab, exterior girder and
        ' interior girder. Unlike the Advanced variant, a single InteriorGirderThickness value is
        ' reported rather than an array.
        Return ObjInner.GetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the slab and girder thickness data (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As Double, ByVal BottomSlabThickness As Double, ByVal ExteriorGirderThickness As Double, ByVal InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.SetSlabAndGirderThicknessData
        ' Takes the four thicknesses ByVal, in the same order as the getter. All four are Doubles,
        ' so only position distinguishes slab values from girder values.
        Return ObjInner.SetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

#Region " Fillet Dimension Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the fillet horizontal dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.GetFilletHorizontalDimensions
        ' Returns nine ByRef outputs, F1 to F9, half the Advanced section's eighteen. The F names
        ' are reused, though nothing in this code links the two lists.
        Return ObjInner.GetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the fillet horizontal dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.SetFilletHorizontalDimensions
        ' Forwards nine ByVal values in order. All nine are required on each call, so changing one
        ' means passing the other eight as well.
        Return ObjInner.SetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the fillet vertical dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double, ByRef F9 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.GetFilletVerticalDimensions
        ' Vertical counterpart of the clipped horizontal getter, with the same nine names, ByRef,
        ' in the same order.
        Return ObjInner.GetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the fillet vertical dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double, ByVal F9 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.SetFilletVerticalDimensions
        ' Takes nine ByVal vertical values. Its signature is identical to the horizontal setter,
        ' so only the method name decides which set the inner object receives.
        Return ObjInner.SetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

#End Region ' Fillet Dimension Functions/Subroutines

#Region " Left/Right Overhang Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the left overhang dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.GetLeftOverhangDimensions
        ' Returns the same two ByRef outputs as in the Advanced wrapper, OverhangLength then
        ' OuterThickness, forwarded to the clipped inner object.
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the left overhang dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.SetLeftOverhangDimensions
        ' Forwards the ByVal pair in order, with the same shape as the Advanced and radius left
        ' overhang setters.
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the right overhang dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.GetRightOverhangDimensions
        ' Right-side getter, with the same two ByRef outputs as the left one.
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the right overhang dimensions (clipped)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.SetRightOverhangDimensions
        ' Right-side setter; only the right pair goes to the inner call.
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

#End Region ' Left/Right Overhang Functions/Subroutines

#Region " Design Data Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the design data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.GetDesignData
        ' Returns the two ByRef cut line distances, top then bottom, as in the other variants.
        Return ObjInner.GetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the design data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderClipped_SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderClipped.SetDesignData
        ' ByVal setter for the two cut line distances, in the order top then bottom.
        Return ObjInner.SetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

#End Region ' Design Data Functions/Subroutines

    ''' <summary>
    ''' The base is closed over cBMDeckSectionConcreteBoxGirderClipped, the same interface this
    ''' class implements. The constructor only hands objInner and version to it.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        ' Must be the first statement, as VB requires. The version value is not read anywhere else
        ' in this class.
        MyBase.New(objInner, version)
    End Sub

End Class
#End Region 'cBMDeckSectionConcreteBoxGirderClipped wrapper Class

#Region "cBMDeckSectionConcreteBoxGirderRadius wrapper Class"
'''========================================================================
''' Usage Note:
''' Do not use this wrapper class directly
'''========================================================================
Friend Class wBMDeckSectionConcreteBoxGirderRadius
    Inherits cWrapper(Of cBMDeckSectionConcreteBoxGirderRadius)
    Implements cBMDeckSectionConcreteBoxGirderRadius

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the concrete box girder deck data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef ExteriorGirderBottomRadius As Double, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.GetGeneralData
        ' Returns seven ByRef outputs. Beside the six the clipped variant returns,
        ' ExteriorGirderBottomRadius sits between TotalDepth and KeepGirdersVertical.
        Return ObjInner.GetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, ExteriorGirderBottomRadius, KeepGirdersVertical)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the concrete box girder deck data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByRef ExteriorGirderBottomRadius As Double, ByVal KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.SetGeneralData
        ' Unlike the other scalar setter parameters in this document, ExteriorGirderBottomRadius
        ' is declared ByRef here. The caller's variable therefore goes to the inner call by
        ' reference, and any value written to it reaches the caller. The other six parameters are
        ' ByVal.
        Return ObjInner.SetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, ExteriorGirderBottomRadius, KeepGirdersVertical)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the slab and girder thickness data (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef ExteriorGirderThickness As Double, ByRef InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.GetSlabAndGirderThicknessData
        ' Returns the same four scalar thicknesses as the clipped variant, ByRef: top slab, bottom
        ' slab, exterior girder, interior girder.
        Return ObjInner.GetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the slab and girder thickness data (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As Double, ByVal BottomSlabThickness As Double, ByVal ExteriorGirderThickness As Double, ByVal InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.SetSlabAndGirderThicknessData
        ' ByVal setter for the four thicknesses, in the same order as the getter.
        Return ObjInner.SetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

#Region " Fillet Dimension Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the fillet horizontal dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.GetFilletHorizontalDimensions
        ' Returns eight ByRef outputs, F1 to F8, one fewer than the clipped section's nine.
        Return ObjInner.GetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the fillet horizontal dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.SetFilletHorizontalDimensions
        ' Takes eight ByVal values in F1 to F8 order; all eight are required on every call.
        Return ObjInner.SetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the fillet vertical dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.GetFilletVerticalDimensions
        ' Vertical counterpart of the radius horizontal getter, with the same eight names in the
        ' same order.
        Return ObjInner.GetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the fillet vertical dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.SetFilletVerticalDimensions
        ' Takes eight ByVal vertical values. The signature matches the horizontal setter, so the
        ' method name alone picks the set.
        Return ObjInner.SetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

#End Region ' Fillet Dimension Functions/Subroutines

#Region " Left/Right Overhang Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the left overhang dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.GetLeftOverhangDimensions
        ' Returns the left overhang pair ByRef, with the same shape as in the other two wrappers.
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the left overhang dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.SetLeftOverhangDimensions
        ' Left overhang setter; the pair is passed ByVal, in order.
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the right overhang dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.GetRightOverhangDimensions
        ' Returns the right overhang pair ByRef.
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the right overhang dimensions (radius)
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.SetRightOverhangDimensions
        ' Right overhang setter; only the right pair goes to the inner call.
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

#End Region ' Left/Right Overhang Functions/Subroutines

#Region " Design Data Functions/Subroutines "

    '''------------------------------------------------------------------------------
    ''' Purpose: Get the design data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.GetDesignData
        ' Returns the top and bottom cut line distances ByRef, as in the other variants.
        Return ObjInner.GetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    '''------------------------------------------------------------------------------
    ''' Purpose: Set the design data
    '''------------------------------------------------------------------------------
    Private Function cBMDeckSectionConcreteBoxGirderRadius_SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderRadius.SetDesignData
        ' Cut line distance setter, ByVal, in the order top then bottom.
        Return ObjInner.SetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

#End Region ' Design Data Functions/Subroutines

    ''' <summary>
    ''' The base is closed over cBMDeckSectionConcreteBoxGirderRadius. The constructor passes
    ''' objInner and version on and keeps neither itself.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        ' Required first statement; version is not otherwise used in this class.
        MyBase.New(objInner, version)
    End Sub

End Class
#End Region 'cBMDeckSectionConcreteBoxGirderRadius wrapper Class
