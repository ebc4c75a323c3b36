''' <summary>
''' Exposes eight interface types by forwarding each call to the same-named method on ObjInner,
''' which the cWrapper base supplies. Arguments go through in the same order, and the inner method's
''' Integer result comes back untouched. None of the classes declares a field of its own, checks an
''' argument or catches an exception, so validation, status codes and errors all come from the inner
''' object. Outputs are taken ByRef and those same references are passed inward, so values the inner
''' call writes land directly in the caller's variables. Every implementing method is Private, so
''' callers reach it only through its interface type, and each class is built by handing an inner
''' object and a version number to its base.
''' </summary>
Friend Class wBMDeckSectionConcreteBoxGirderSloped
    Inherits cWrapper(Of cBMDeckSectionConcreteBoxGirderSloped)
    Implements cBMDeckSectionConcreteBoxGirderSloped

    ''' <summary>
    ''' Being Private yet marked Implements, this method can be called only through a
    ''' cBMDeckSectionConcreteBoxGirderSloped reference. The seven outputs after Name are ByRef and
    ''' are passed inward as the same references, so whatever ObjInner stores into them is in the
    ''' caller's variables once the call returns.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef LeftExteriorGirderBottomOffset As Double, ByRef RightExteriorGirderBottomOffset As Double, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.GetGeneralData
        ' The Integer from the inner call is returned without inspection, and there is no Try
        ' block. A status the inner object reports and an exception it raises both reach the
        ' caller exactly as produced.
        Return ObjInner.GetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, LeftExteriorGirderBottomOffset, RightExteriorGirderBottomOffset, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' Inputs are ByVal here, so nothing the inner call does can alter the caller's variables. The
    ''' order matches GetGeneralData, with the left bottom offset before the right, so values read
    ''' there can be written back unchanged.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByVal LeftExteriorGirderBottomOffset As Double, ByVal RightExteriorGirderBottomOffset As Double, ByVal KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.SetGeneralData
        Return ObjInner.SetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, LeftExteriorGirderBottomOffset, RightExteriorGirderBottomOffset, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' Returns four thicknesses through ByRef outputs. If ObjInner writes nothing to one of them,
    ''' for example on a failing call, the caller keeps whatever that variable held before.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef ExteriorGirderThickness As Double, ByRef InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.GetSlabAndGirderThicknessData
        Return ObjInner.GetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' Name is passed through without lookup or checking. An unknown or empty name is handled, or
    ''' not, by the inner object alone, and its result code is what the caller sees.
    ''' </summary>
    Private Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As Double, ByVal BottomSlabThickness As Double, ByVal ExteriorGirderThickness As Double, ByVal InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.SetSlabAndGirderThicknessData
        Return ObjInner.SetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' Eight positional values travel in order. This wrapper neither names nor reorders them, so
    ''' what each position means is fixed entirely by the inner method's parameter list.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Mirrors the getter's eight-value order, so a set of values read with
    ''' GetFilletHorizontalDimensions can be passed straight back here to store them again.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Same eight-slot ByRef shape as the horizontal getter, but routed to
    ''' GetFilletVerticalDimensions on ObjInner. Mixing up the two method names would silently
    ''' exchange the two sets of values.
    ''' </summary>
    Private Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.GetFilletVerticalDimensions
        Return ObjInner.GetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Writes the eight vertical values in the same positions the vertical getter returns them.
    ''' </summary>
    Private Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.SetFilletVerticalDimensions
        Return ObjInner.SetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Two ByRef outputs, length first and thickness second. The right-side getter below has the
    ''' identical shape, so only the method name selects the side.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' For example, SetLeftOverhangDimensions("D1", 1.5, 0.25) reaches ObjInner as the same three
    ''' values, with 1.5 as OverhangLength and 0.25 as OuterThickness.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right-side counterpart of GetLeftOverhangDimensions, forwarded to GetRightOverhangDimensions
    ''' on ObjInner.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Stores right-side overhang values. The left side is untouched by this call unless the inner
    ''' object links them itself.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Returns the top and the bottom cut-line distances through ByRef slots, top first.
    ''' </summary>
    Private Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.GetDesignData
        Return ObjInner.GetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    ''' <summary>
    ''' Takes the two distances in the order GetDesignData returns them, top then bottom.
    ''' </summary>
    Private Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSloped.SetDesignData
        Return ObjInner.SetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    ''' <summary>
    ''' objInner is typed As Object and handed to the base together with version. This constructor
    ''' does no check that objInner supports the interface; it only defers to MyBase.New.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps cBMDeckSectionConcreteBoxGirderSlopedMax. Its argument shapes differ from the sloped
''' wrapper above: general data carries a single ExteriorBayWidth in place of the two bottom
''' offsets, and each fillet call carries seven values instead of eight.
''' </summary>
Friend Class wBMDeckSectionConcreteBoxGirderSlopedMax
    Inherits cWrapper(Of cBMDeckSectionConcreteBoxGirderSlopedMax)
    Implements cBMDeckSectionConcreteBoxGirderSlopedMax

    ''' <summary>
    ''' Six outputs after Name, with ExteriorBayWidth sitting between TotalDepth and
    ''' KeepGirdersVertical. Any caller ported from the sloped interface must drop one offset
    ''' argument and re-map this position.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef ExteriorBayWidth As Double, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.GetGeneralData
        Return ObjInner.GetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, ExteriorBayWidth, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' Passes the six values in the same order GetGeneralData returns them, so a getter result can
    ''' be fed back unchanged.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByRef ExteriorBayWidth As Double, ByVal KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.SetGeneralData
        Return ObjInner.SetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, ExteriorBayWidth, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' The thickness pair is identical in shape to the sloped wrapper's, so code reading
    ''' thicknesses can treat both interfaces alike.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef ExteriorGirderThickness As Double, ByRef InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.GetSlabAndGirderThicknessData
        Return ObjInner.GetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' Forwards the four thicknesses, top slab first and interior girder last.
    ''' </summary>
    Private Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As Double, ByVal BottomSlabThickness As Double, ByVal ExteriorGirderThickness As Double, ByVal InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.SetSlabAndGirderThicknessData
        Return ObjInner.SetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' Only seven positional values here. Implements requires an exact signature match, so passing
    ''' eight, as the sloped interface does, would not compile against this interface.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7)
    End Function

    ''' <summary>
    ''' Seven-value setter, in the same order as its getter.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7)
    End Function

    ''' <summary>
    ''' Seven ByRef vertical values, routed to the vertical method on ObjInner.
    ''' </summary>
    Private Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.GetFilletVerticalDimensions
        Return ObjInner.GetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7)
    End Function

    ''' <summary>
    ''' Writes the seven vertical values in getter order.
    ''' </summary>
    Private Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.SetFilletVerticalDimensions
        Return ObjInner.SetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7)
    End Function

    ''' <summary>
    ''' Left overhang length and outer thickness come back through the caller's own variables.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Forwards left overhang length and outer thickness by value.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right-side overhang getter, with the same two-slot shape as the left.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right-side overhang setter. Swapping the two numbers would store a length as a thickness,
    ''' since nothing here checks their meaning.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Cut-line distances, top then bottom, written back ByRef.
    ''' </summary>
    Private Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.GetDesignData
        Return ObjInner.GetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    ''' <summary>
    ''' Stores both cut-line distances in one call.
    ''' </summary>
    Private Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderSlopedMax.SetDesignData
        Return ObjInner.SetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    ''' <summary>
    ''' Same construction path as the other wrappers: inner object and version go straight to
    ''' cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps cBMDeckSectionConcreteBoxGirderVertical. General data here carries neither bottom offsets
''' nor a bay width, while the fillet calls return to eight values; every other member matches the
''' sloped wrapper's shape.
''' </summary>
Friend Class wBMDeckSectionConcreteBoxGirderVertical
    Inherits cWrapper(Of cBMDeckSectionConcreteBoxGirderVertical)
    Implements cBMDeckSectionConcreteBoxGirderVertical

    ''' <summary>
    ''' Five outputs after Name, ending in KeepGirdersVertical. Unlike the two sloped variants,
    ''' there is no width or offset slot for the exterior girders.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.GetGeneralData
        Return ObjInner.GetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' Mirrors GetGeneralData's order, so a read value set can be passed back directly.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByVal KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.SetGeneralData
        Return ObjInner.SetGeneralData(Name, Material, NumberInteriorGirders, TotalWidth, TotalDepth, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' Four thickness outputs, forwarded unchanged.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef ExteriorGirderThickness As Double, ByRef InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.GetSlabAndGirderThicknessData
        Return ObjInner.GetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' Four thickness inputs, forwarded unchanged.
    ''' </summary>
    Private Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As Double, ByVal BottomSlabThickness As Double, ByVal ExteriorGirderThickness As Double, ByVal InteriorGirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.SetSlabAndGirderThicknessData
        Return ObjInner.SetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' Eight horizontal values, like the sloped wrapper and unlike the seven of the SlopedMax
    ''' wrapper.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Eight horizontal values written in getter order.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Eight vertical values returned ByRef.
    ''' </summary>
    Private Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.GetFilletVerticalDimensions
        Return ObjInner.GetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Eight vertical values written in getter order.
    ''' </summary>
    Private Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.SetFilletVerticalDimensions
        Return ObjInner.SetFilletVerticalDimensions(Name, F1, F2, F3, F4, F5, F6, F7, F8)
    End Function

    ''' <summary>
    ''' Left overhang values come back through ByRef slots.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Left overhang values go in ByVal.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang values come back through ByRef slots.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang values go in ByVal.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Top and bottom cut-line distances returned ByRef.
    ''' </summary>
    Private Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.GetDesignData
        Return ObjInner.GetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    ''' <summary>
    ''' Top and bottom cut-line distances stored through the inner object.
    ''' </summary>
    Private Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderVertical.SetDesignData
        Return ObjInner.SetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    ''' <summary>
    ''' Hands the inner object and version to the base without checks.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps cBMDeckSectionConcreteFlatSlab, which has only general, horizontal-fillet and overhang
''' pairs. It has no thickness, vertical-fillet or design-data members, and its general data calls
''' the material SlabMaterial.
''' </summary>
Friend Class wBMDeckSectionConcreteFlatSlab
    Inherits cWrapper(Of cBMDeckSectionConcreteFlatSlab)
    Implements cBMDeckSectionConcreteFlatSlab

    ''' <summary>
    ''' Four outputs after Name, the last being TotalDepth. There is no KeepGirdersVertical flag in
    ''' this shape.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, TotalDepth)
    End Function

    ''' <summary>
    ''' Inputs mirror GetGeneralData's order.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, TotalDepth)
    End Function

    ''' <summary>
    ''' Just two horizontal values, left then right, in place of the numbered lists the box-girder
    ''' wrappers carry.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef LeftFillet As Double, ByRef RightFillet As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    ''' <summary>
    ''' Left value first, right value second, matching the getter.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal LeftFillet As Double, ByVal RightFillet As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, LeftFillet, RightFillet)
    End Function

    ''' <summary>
    ''' Left overhang pair returned ByRef.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Left overhang pair stored.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang pair returned ByRef.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang pair stored.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteFlatSlab.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Base construction only; the class adds no state.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps cBMDeckSectionConcreteSolidGirder. General data has no TotalDepth; instead it carries
''' separate slab and girder materials and pairs with per-girder shape calls and a spacing array.
''' </summary>
Friend Class wBMDeckSectionConcreteSolidGirder
    Inherits cWrapper(Of cBMDeckSectionConcreteSolidGirder)
    Implements cBMDeckSectionConcreteSolidGirder

    ''' <summary>
    ''' Two material strings come back ByRef, slab before girder. Reversing them in the forwarded
    ''' call would swap the caller's two variables.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef GirderMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SlabMaterial, GirderMaterial, NumberInteriorGirders, TotalWidth)
    End Function

    ''' <summary>
    ''' Materials are passed slab first and girder second, as in the getter.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal GirderMaterial As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SlabMaterial, GirderMaterial, NumberInteriorGirders, TotalWidth)
    End Function

    ''' <summary>
    ''' Spacing is a ByRef array, so the inner call may assign an entirely new array, for example
    ''' via ReDim, and the caller's array variable then refers to it. ConstantSpacing comes back
    ''' through its own ByRef slot.
    ''' </summary>
    Private Function GetGirderSpacingData(ByVal Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.GetGirderSpacingData
        Return ObjInner.GetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    ''' <summary>
    ''' ConstantSpacing goes in ByVal while Spacing stays ByRef. Element changes or a replacement
    ''' array made by ObjInner are visible to the caller after return, so callers should not assume
    ''' their array is left as passed.
    ''' </summary>
    Private Function SetGirderSpacingData(ByVal Name As String, ByVal ConstantSpacing As Boolean, ByRef Spacing() As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.SetGirderSpacingData
        Return ObjInner.SetGirderSpacingData(Name, ConstantSpacing, Spacing)
    End Function

    ''' <summary>
    ''' A single slab thickness returned ByRef.
    ''' </summary>
    Private Function GetSlabThicknessData(ByVal Name As String, ByRef SlabThickness As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.GetSlabThicknessData
        Return ObjInner.GetSlabThicknessData(Name, SlabThickness)
    End Function

    ''' <summary>
    ''' A single slab thickness stored.
    ''' </summary>
    Private Function SetSlabThicknessData(ByVal Name As String, ByVal SlabThickness As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.SetSlabThicknessData
        Return ObjInner.SetSlabThicknessData(Name, SlabThickness)
    End Function

    ''' <summary>
    ''' Exterior girder depth, top width and bottom width, in that order.
    ''' </summary>
    Private Function GetExteriorGirderData(ByVal Name As String, ByRef GirderDepth As Double, ByRef TopWidth As Double, ByRef BottomWidth As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.GetExteriorGirderData
        Return ObjInner.GetExteriorGirderData(Name, GirderDepth, TopWidth, BottomWidth)
    End Function

    ''' <summary>
    ''' Exterior girder shape written in the getter's order.
    ''' </summary>
    Private Function SetExteriorGirderData(ByVal Name As String, ByVal GirderDepth As Double, ByVal TopWidth As Double, ByVal BottomWidth As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.SetExteriorGirderData
        Return ObjInner.SetExteriorGirderData(Name, GirderDepth, TopWidth, BottomWidth)
    End Function

    ''' <summary>
    ''' Same three-value shape as the exterior girder, routed to the interior method. Only the
    ''' method name distinguishes the two girder kinds.
    ''' </summary>
    Private Function GetInteriorGirderData(ByVal Name As String, ByRef GirderDepth As Double, ByRef TopWidth As Double, ByRef BottomWidth As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.GetInteriorGirderData
        Return ObjInner.GetInteriorGirderData(Name, GirderDepth, TopWidth, BottomWidth)
    End Function

    ''' <summary>
    ''' Interior girder shape written in the getter's order.
    ''' </summary>
    Private Function SetInteriorGirderData(ByVal Name As String, ByVal GirderDepth As Double, ByVal TopWidth As Double, ByVal BottomWidth As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.SetInteriorGirderData
        Return ObjInner.SetInteriorGirderData(Name, GirderDepth, TopWidth, BottomWidth)
    End Function

    ''' <summary>
    ''' Left overhang pair returned ByRef.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Left overhang pair stored.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang pair returned ByRef.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang pair stored.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteSolidGirder.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Base construction only; the class adds no state.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps cBMDeckSectionConcreteTeeBeam. It combines the two-material general data of the solid
''' girder with a depth and vertical flag, and describes exterior and interior girders by four flare
''' values each.
''' </summary>
Friend Class wBMDeckSectionConcreteTeeBeam
    Inherits cWrapper(Of cBMDeckSectionConcreteTeeBeam)
    Implements cBMDeckSectionConcreteTeeBeam

    ''' <summary>
    ''' Six outputs after Name: two material strings, the interior girder count, two dimensions and
    ''' the vertical flag.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef GirderMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SlabMaterial, GirderMaterial, NumberInteriorGirders, TotalWidth, TotalDepth, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' Same six values as the getter, passed by value.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal GirderMaterial As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByVal KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SlabMaterial, GirderMaterial, NumberInteriorGirders, TotalWidth, TotalDepth, KeepGirdersVertical)
    End Function

    ''' <summary>
    ''' One slab thickness returned ByRef.
    ''' </summary>
    Private Function GetSlabThicknessData(ByVal Name As String, ByRef SlabThickness As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetSlabThicknessData
        Return ObjInner.GetSlabThicknessData(Name, SlabThickness)
    End Function

    ''' <summary>
    ''' One slab thickness stored.
    ''' </summary>
    Private Function SetSlabThicknessData(ByVal Name As String, ByVal SlabThickness As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetSlabThicknessData
        Return ObjInner.SetSlabThicknessData(Name, SlabThickness)
    End Function

    ''' <summary>
    ''' Four values in fixed order: depth above flare, flare depth, then thickness above and
    ''' thickness below the flare.
    ''' </summary>
    Private Function GetExteriorGirderData(ByVal Name As String, ByRef DepthAboveFlare As Double, ByRef FlareDepth As Double, ByRef ThicknessAboveFlare As Double, ByRef ThicknessBelowFlare As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetExteriorGirderData
        Return ObjInner.GetExteriorGirderData(Name, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)
    End Function

    ''' <summary>
    ''' Exterior flare values written in the getter's order.
    ''' </summary>
    Private Function SetExteriorGirderData(ByVal Name As String, ByVal DepthAboveFlare As Double, ByVal FlareDepth As Double, ByVal ThicknessAboveFlare As Double, ByVal ThicknessBelowFlare As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetExteriorGirderData
        Return ObjInner.SetExteriorGirderData(Name, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)
    End Function

    ''' <summary>
    ''' Interior counterpart, with the same four-slot order as the exterior call.
    ''' </summary>
    Private Function GetInteriorGirderData(ByVal Name As String, ByRef DepthAboveFlare As Double, ByRef FlareDepth As Double, ByRef ThicknessAboveFlare As Double, ByRef ThicknessBelowFlare As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetInteriorGirderData
        Return ObjInner.GetInteriorGirderData(Name, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)
    End Function

    ''' <summary>
    ''' Interior flare values written in the getter's order.
    ''' </summary>
    Private Function SetInteriorGirderData(ByVal Name As String, ByVal DepthAboveFlare As Double, ByVal FlareDepth As Double, ByVal ThicknessAboveFlare As Double, ByVal ThicknessBelowFlare As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetInteriorGirderData
        Return ObjInner.SetInteriorGirderData(Name, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)
    End Function

    ''' <summary>
    ''' Four horizontal values here, fewer than any box-girder wrapper, so code shared across
    ''' section types cannot reuse one argument list.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, F1, F2, F3, F4)
    End Function

    ''' <summary>
    ''' Four horizontal values written in getter order.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, F1, F2, F3, F4)
    End Function

    ''' <summary>
    ''' Four vertical values returned ByRef.
    ''' </summary>
    Private Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetFilletVerticalDimensions
        Return ObjInner.GetFilletVerticalDimensions(Name, F1, F2, F3, F4)
    End Function

    ''' <summary>
    ''' Four vertical values written in getter order.
    ''' </summary>
    Private Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetFilletVerticalDimensions
        Return ObjInner.SetFilletVerticalDimensions(Name, F1, F2, F3, F4)
    End Function

    ''' <summary>
    ''' Left overhang pair returned ByRef.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Left overhang pair stored.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang pair returned ByRef.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Right overhang pair stored.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer Implements cBMDeckSectionConcreteTeeBeam.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Base construction only; the class adds no state.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps cBMDeckSectionGirderOutputForceLocations. It works per girder: bulk array calls,
''' single-girder calls keyed by a Girder string, and two reset calls. There is no setter for the
''' interior girder count.
''' </summary>
Friend Class wBMDeckSectionGirderOutputForceLocations
    Inherits cWrapper(Of cBMDeckSectionGirderOutputForceLocations)
    Implements cBMDeckSectionGirderOutputForceLocations

    ''' <summary>
    ''' Read-only here, since this interface exposes no matching setter for the count.
    ''' </summary>
    Private Function GetNumberofInteriorGirders(ByVal Name As String, ByRef NumberInteriorGirders As Integer) As Integer Implements cBMDeckSectionGirderOutputForceLocations.GetNumberofInteriorGirders
        Return ObjInner.GetNumberofInteriorGirders(Name, NumberInteriorGirders)
    End Function

    ''' <summary>
    ''' Five arrays are passed ByRef so the inner call can allocate or replace each one. The
    ''' caller's variables then refer to whatever arrays it produced.
    ''' </summary>
    Private Function GetAllGirders(ByVal Name As String, ByRef Girder() As String, ByRef VerticalLocationType() As Integer, ByRef VerticalDistance() As Double, ByRef HorizontalLocationType() As Integer, ByRef HorizontalDistance() As Double) As Integer Implements cBMDeckSectionGirderOutputForceLocations.GetAllGirders
        Return ObjInner.GetAllGirders(Name, Girder, VerticalLocationType, VerticalDistance, HorizontalLocationType, HorizontalDistance)
    End Function

    ''' <summary>
    ''' Takes the same five arrays, in the same order, that GetAllGirders returns, so a
    ''' read-modify-write cycle can pass them straight back. They are still ByRef, so ObjInner may
    ''' alter them.
    ''' </summary>
    Private Function SetGirders(ByVal Name As String, ByRef Girder() As String, ByRef VerticalLocationType() As Integer, ByRef VerticalDistance() As Double, ByRef HorizontalLocationType() As Integer, ByRef HorizontalDistance() As Double) As Integer Implements cBMDeckSectionGirderOutputForceLocations.SetGirders
        Return ObjInner.SetGirders(Name, Girder, VerticalLocationType, VerticalDistance, HorizontalLocationType, HorizontalDistance)
    End Function

    ''' <summary>
    ''' Selects one girder by the Girder string and returns its two location types and two distances
    ''' through scalar ByRef slots.
    ''' </summary>
    Private Function GetOneGirder(ByVal Name As String, ByVal Girder As String, ByRef VerticalLocationType As Integer, ByRef VerticalDistance As Double, ByRef HorizontalLocationType As Integer, ByRef HorizontalDistance As Double) As Integer Implements cBMDeckSectionGirderOutputForceLocations.GetOneGirder
        Return ObjInner.GetOneGirder(Name, Girder, VerticalLocationType, VerticalDistance, HorizontalLocationType, HorizontalDistance)
    End Function

    ''' <summary>
    ''' Single-girder counterpart of SetGirders, taking the four values by value for the girder
    ''' named by Girder.
    ''' </summary>
    Private Function SetOneGirder(ByVal Name As String, ByVal Girder As String, ByVal VerticalLocationType As Integer, ByVal VerticalDistance As Double, ByVal HorizontalLocationType As Integer, ByVal HorizontalDistance As Double) As Integer Implements cBMDeckSectionGirderOutputForceLocations.SetOneGirder
        Return ObjInner.SetOneGirder(Name, Girder, VerticalLocationType, VerticalDistance, HorizontalLocationType, HorizontalDistance)
    End Function

    ''' <summary>
    ''' Receives only the section Name and one Girder string; any copying of that girder's settings
    ''' to the others happens inside ObjInner.
    ''' </summary>
    Private Function MakeAllGirdersTheSame(ByVal Name As String, ByVal Girder As String) As Integer Implements cBMDeckSectionGirderOutputForceLocations.MakeAllGirdersTheSame
        Return ObjInner.MakeAllGirdersTheSame(Name, Girder)
    End Function

    ''' <summary>
    ''' Takes no location values, so the defaults it restores come entirely from the inner object.
    ''' </summary>
    Private Function ResetOneGirderToDefaultLocation(ByVal Name As String, ByVal Girder As String) As Integer Implements cBMDeckSectionGirderOutputForceLocations.ResetOneGirderToDefaultLocation
        Return ObjInner.ResetOneGirderToDefaultLocation(Name, Girder)
    End Function

    ''' <summary>
    ''' Whole-section reset keyed only by Name.
    ''' </summary>
    Private Function ResetAllGirdersToDefaultLocation(ByVal Name As String) As Integer Implements cBMDeckSectionGirderOutputForceLocations.ResetAllGirdersToDefaultLocation
        Return ObjInner.ResetAllGirdersToDefaultLocation(Name)
    End Function

    ''' <summary>
    ''' Base construction only; the class adds no state.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps cBMDeckSectionInsertionPoint, the smallest interface here, with one X and Y pair per
''' section name.
''' </summary>
Friend Class wBMDeckSectionInsertionPoint
    Inherits cWrapper(Of cBMDeckSectionInsertionPoint)
    Implements cBMDeckSectionInsertionPoint

    ''' <summary>
    ''' X and Y come back ByRef in that order. If ObjInner writes neither, the caller's previous
    ''' values stay in place.
    ''' </summary>
    Private Function GetPoint(ByVal Name As String, ByRef X As Double, ByRef Y As Double) As Integer Implements cBMDeckSectionInsertionPoint.GetPoint
        Return ObjInner.GetPoint(Name, X, Y)
    End Function

    ''' <summary>
    ''' X and Y are passed by value in the same order GetPoint returns them.
    ''' </summary>
    Private Function SetPoint(ByVal Name As String, ByVal X As Double, ByVal Y As Double) As Integer Implements cBMDeckSectionInsertionPoint.SetPoint
        Return ObjInner.SetPoint(Name, X, Y)
    End Function

    ''' <summary>
    ''' Base construction only; the class adds no state.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
