''' <summary>
''' Forwards a detailed per-span box girder interface to the inner object kept by the cWrapper base,
''' keeping argument order and passing strings and string arrays through untouched. The data is
''' split into general size, girder thickness and orientation, girder spacing, slab thickness,
''' fillet dimensions, overhangs, top slab offsets and corner radii, each as a Get/Set pair keyed by
''' Name and SpanName. Fillet dimensions come in three views: an eighteen-value set, left and right
''' exterior-girder subsets, and interior-girder arrays. Array parameters are ByRef in both getters
''' and setters, so the inner call may replace the caller's array. Every method returns the inner
''' Integer result unchanged, and the class holds no state of its own.
''' </summary>
Friend Class wBMVariationAssignConcreteBoxGirderAdvanced
    Inherits cWrapper(Of cBMVariationAssignConcreteBoxGirderAdvanced)
    Implements cBMVariationAssignConcreteBoxGirderAdvanced

    ''' <summary>
    ''' Only two general values are exchanged here, TotalWidth and BaseDepth. The ByRef outputs are
    ''' passed straight on, so the inner call's assignments reach the caller.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String, ByRef BaseDepth As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SpanName, TotalWidth, BaseDepth)
    End Function

    ''' <summary>
    ''' The argument order matches the getter, so values read there can be passed back unchanged.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String, ByVal BaseDepth As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SpanName, TotalWidth, BaseDepth)
    End Function

    ''' <summary>
    ''' Thickness is an array whose length the wrapper neither sets nor checks, while the two
    ''' exterior girder angles are single strings. Because the array is ByRef, the inner call may
    ''' hand back a different array object.
    ''' </summary>
    Private Function GetGirderThicknessAndOrientation(ByVal Name As String, ByVal SpanName As String, ByRef Thickness() As String, ByRef LeftExteriorGirderAngle As String, ByRef RightExteriorGirderAngle As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetGirderThicknessAndOrientation
        Return ObjInner.GetGirderThicknessAndOrientation(Name, SpanName, Thickness, LeftExteriorGirderAngle, RightExteriorGirderAngle)
    End Function

    ''' <summary>
    ''' Thickness stays ByRef even in this setter. If the caller passes an expression instead of a
    ''' variable, VB uses a temporary, and any array the inner call puts in its place is lost.
    ''' </summary>
    Private Function SetGirderThicknessAndOrientation(ByVal Name As String, ByVal SpanName As String, ByRef Thickness() As String, ByVal LeftExteriorGirderAngle As String, ByVal RightExteriorGirderAngle As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetGirderThicknessAndOrientation
        Return ObjInner.SetGirderThicknessAndOrientation(Name, SpanName, Thickness, LeftExteriorGirderAngle, RightExteriorGirderAngle)
    End Function

    ''' <summary>
    ''' Spacing comes back as an array reference. Its size and contents come from the inner object,
    ''' and the wrapper only passes the reference along.
    ''' </summary>
    Private Function GetGirderSpacingData(ByVal Name As String, ByVal SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetGirderSpacingData
        Return ObjInner.GetGirderSpacingData(Name, SpanName, Spacing)
    End Function

    ''' <summary>
    ''' Spacing is ByRef here too, so a caller holding the array in a variable sees any replacement
    ''' the inner call makes.
    ''' </summary>
    Private Function SetGirderSpacingData(ByVal Name As String, ByVal SpanName As String, ByRef Spacing() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetGirderSpacingData
        Return ObjInner.SetGirderSpacingData(Name, SpanName, Spacing)
    End Function

    ''' <summary>
    ''' Top and bottom slab thickness travel as two separate arrays. Nothing in the wrapper requires
    ''' them to have equal lengths or links their entries.
    ''' </summary>
    Private Function GetSlabThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness() As String, ByRef BottomSlabThickness() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetSlabThicknessData
        Return ObjInner.GetSlabThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness)
    End Function

    ''' <summary>
    ''' Both arrays are forwarded ByRef in the same order as the getter, top first and then bottom.
    ''' </summary>
    Private Function SetSlabThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness() As String, ByRef BottomSlabThickness() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetSlabThicknessData
        Return ObjInner.SetSlabThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness)
    End Function

    ''' <summary>
    ''' Eighteen ByRef strings, F1 to F18, are handed on in order. The signature has no optional
    ''' parameters, so a caller must supply a variable for every one even when only a few are
    ''' needed.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' Sets all eighteen horizontal values in one call. The exterior and interior variants below
    ''' use some of the same F names, and the wrapper does nothing to keep those calls consistent
    ''' with this one.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' This is the vertical counterpart of the eighteen-value horizontal getter and has the same F1
    ''' to F18 slot order.
    ''' </summary>
    Private Function GetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetFilletVerticalDimensions
        Return ObjInner.GetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' All eighteen vertical values are passed ByVal, so the inner call cannot change the caller's
    ''' variables.
    ''' </summary>
    Private Function SetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetFilletVerticalDimensions
        Return ObjInner.SetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' Takes F3, F4 and the twelve values F7 to F18, fourteen in all, and leaves out F1, F2, F5 and
    ''' F6. The right exterior variant takes F1 and F2 instead of F3 and F4. Its first two slots
    ''' therefore mean different things, even though both signatures have the same length.
    ''' </summary>
    Private Function GetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F3 As String, ByRef F4 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetLeftExteriorGirderFilletHorizontalDimensions
        Return ObjInner.GetLeftExteriorGirderFilletHorizontalDimensions(Name, SpanName, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' The fourteen values are passed ByVal in the getter's order, so a result from
    ''' GetLeftExteriorGirderFilletHorizontalDimensions can be fed straight back here.
    ''' </summary>
    Private Function SetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F3 As String, ByVal F4 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetLeftExteriorGirderFilletHorizontalDimensions
        Return ObjInner.SetLeftExteriorGirderFilletHorizontalDimensions(Name, SpanName, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' Mirrors the left variant, but its first two slots are F1 and F2. The remaining twelve, F7 to
    ''' F18, sit in the same positions as in the left variant.
    ''' </summary>
    Private Function GetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetRightExteriorGirderFilletHorizontalDimensions
        Return ObjInner.GetRightExteriorGirderFilletHorizontalDimensions(Name, SpanName, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' This takes the same fourteen slots as the right getter, passed ByVal in the same order.
    ''' </summary>
    Private Function SetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetRightExteriorGirderFilletHorizontalDimensions
        Return ObjInner.SetRightExteriorGirderFilletHorizontalDimensions(Name, SpanName, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' Interior girder values are six arrays, F1 to F6, rather than single strings. The wrapper
    ''' does not check that the arrays share a length.
    ''' </summary>
    Private Function GetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetInteriorGirderFilletHorizontalDimensions
        Return ObjInner.GetInteriorGirderFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6)
    End Function

    ''' <summary>
    ''' All six arrays are ByRef in this setter as well, so the inner call may replace any of them
    ''' in the caller's variables.
    ''' </summary>
    Private Function SetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetInteriorGirderFilletHorizontalDimensions
        Return ObjInner.SetInteriorGirderFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6)
    End Function

    ''' <summary>
    ''' Uses the same slot layout as the left exterior horizontal getter: F3, F4, then F7 to F18.
    ''' </summary>
    Private Function GetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F3 As String, ByRef F4 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetLeftExteriorGirderFilletVerticalDimensions
        Return ObjInner.GetLeftExteriorGirderFilletVerticalDimensions(Name, SpanName, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' The fourteen vertical values are forwarded ByVal in the order the left getter returns them.
    ''' </summary>
    Private Function SetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F3 As String, ByVal F4 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetLeftExteriorGirderFilletVerticalDimensions
        Return ObjInner.SetLeftExteriorGirderFilletVerticalDimensions(Name, SpanName, F3, F4, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' Uses the same layout as the right exterior horizontal getter: F1, F2, then F7 to F18.
    ''' </summary>
    Private Function GetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetRightExteriorGirderFilletVerticalDimensions
        Return ObjInner.GetRightExteriorGirderFilletVerticalDimensions(Name, SpanName, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' Mirrors the right vertical getter's fourteen slots, passed ByVal.
    ''' </summary>
    Private Function SetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetRightExteriorGirderFilletVerticalDimensions
        Return ObjInner.SetRightExteriorGirderFilletVerticalDimensions(Name, SpanName, F1, F2, F7, F8, F9, F10, F11, F12, F13, F14, F15, F16, F17, F18)
    End Function

    ''' <summary>
    ''' Returns six ByRef arrays for interior girder vertical fillets, mirroring the horizontal
    ''' interior getter.
    ''' </summary>
    Private Function GetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetInteriorGirderFilletVerticalDimensions
        Return ObjInner.GetInteriorGirderFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6)
    End Function

    ''' <summary>
    ''' The six arrays stay ByRef here, matching the horizontal interior setter.
    ''' </summary>
    Private Function SetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetInteriorGirderFilletVerticalDimensions
        Return ObjInner.SetInteriorGirderFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6)
    End Function

    ''' <summary>
    ''' Each overhang side carries two values, a length and an outer thickness, returned through
    ''' ByRef strings.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' The length comes first and the outer thickness second, as in the getter.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Has the same two-value layout as the left side, for the right overhang.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Forwards the right side's length and outer thickness ByVal.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Two top slab offsets, at location 1 and location 2, come back through ByRef strings passed
    ''' on as they are.
    ''' </summary>
    Private Function GetTopSlabVerticalOffsetData(ByVal Name As String, ByVal SpanName As String, ByRef OffsetAtLocation1 As String, ByRef OffsetAtLocation2 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetTopSlabVerticalOffsetData
        Return ObjInner.GetTopSlabVerticalOffsetData(Name, SpanName, OffsetAtLocation1, OffsetAtLocation2)
    End Function

    ''' <summary>
    ''' Takes the two offsets in the same order as the getter.
    ''' </summary>
    Private Function SetTopSlabVerticalOffsetData(ByVal Name As String, ByVal SpanName As String, ByVal OffsetAtLocation1 As String, ByVal OffsetAtLocation2 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetTopSlabVerticalOffsetData
        Return ObjInner.SetTopSlabVerticalOffsetData(Name, SpanName, OffsetAtLocation1, OffsetAtLocation2)
    End Function

    ''' <summary>
    ''' Six radii, three per side in the order top, outside bottom, inside bottom, with the left
    ''' girder first. Matching is by position only, so a caller must keep this exact order.
    ''' </summary>
    Private Function GetRadiusData(ByVal Name As String, ByVal SpanName As String, ByRef RadiusAtTopOfLeftGirder As String, ByRef RadiusAtOutsideBottomOfLeftGirder As String, ByRef RadiusAtInsideBottomOfLeftGirder As String, ByRef RadiusAtTopOfRightGirder As String, ByRef RadiusAtOutsideBottomOfRightGirder As String, ByRef RadiusAtInsideBottomOfRightGirder As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.GetRadiusData
        Return ObjInner.GetRadiusData(Name, SpanName, RadiusAtTopOfLeftGirder, RadiusAtOutsideBottomOfLeftGirder, RadiusAtInsideBottomOfLeftGirder, RadiusAtTopOfRightGirder, RadiusAtOutsideBottomOfRightGirder, RadiusAtInsideBottomOfRightGirder)
    End Function

    ''' <summary>
    ''' Takes the six radii ByVal in the getter's order. A swap between the left and right groups
    ''' would not be caught here.
    ''' </summary>
    Private Function SetRadiusData(ByVal Name As String, ByVal SpanName As String, ByVal RadiusAtTopOfLeftGirder As String, ByVal RadiusAtOutsideBottomOfLeftGirder As String, ByVal RadiusAtInsideBottomOfLeftGirder As String, ByVal RadiusAtTopOfRightGirder As String, ByVal RadiusAtOutsideBottomOfRightGirder As String, ByVal RadiusAtInsideBottomOfRightGirder As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAdvanced.SetRadiusData
        Return ObjInner.SetRadiusData(Name, SpanName, RadiusAtTopOfLeftGirder, RadiusAtOutsideBottomOfLeftGirder, RadiusAtInsideBottomOfLeftGirder, RadiusAtTopOfRightGirder, RadiusAtOutsideBottomOfRightGirder, RadiusAtInsideBottomOfRightGirder)
    End Function

    ''' <summary>
    ''' The version is passed only to the cWrapper base constructor, and this class never reads it.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
