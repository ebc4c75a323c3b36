''' <summary>
''' Forwards each read and write of a named voided-slab deck section's geometry to the inner object:
''' general data, void location and size, left and right overhangs, and the four clip corner radii.
''' Getters and setters come in matching pairs with the same parameter order, so values read by one
''' can be handed back unchanged to the other. Outputs return through ByRef, and the integer result
''' is the inner call's.
''' </summary>
Friend Class wBMDeckSectionConcreteVoidedSlab
    Inherits cWrapper(Of cBMDeckSectionConcreteVoidedSlab)
    Implements cBMDeckSectionConcreteVoidedSlab

    ''' <summary>
    ''' Name selects the section; the six outputs, material text included, are filled by the inner
    ''' call.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef LeftSideClipBottomOffset As Double, ByRef RightSideClipBottomOffset As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, TotalDepth, LeftSideClipBottomOffset, RightSideClipBottomOffset)
    End Function
    ''' <summary>
    ''' Sets all six values together, so changing one means supplying the rest, which GetGeneralData
    ''' returns in this same order.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByVal LeftSideClipBottomOffset As Double, ByVal RightSideClipBottomOffset As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SlabMaterial, NumberInteriorGirders, TotalWidth, TotalDepth, LeftSideClipBottomOffset, RightSideClipBottomOffset)
    End Function
    ''' <summary>
    ''' Three ByRef outputs, in the order SetVoidLocationAndSizeData takes them.
    ''' </summary>
    Private Function GetVoidLocationAndSizeData(ByVal Name As String, ByRef TopSlabtoVoidCenterDist As Double, ByRef VoidRadius As Double, ByRef VoidCtoCDist As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.GetVoidLocationAndSizeData
        Return ObjInner.GetVoidLocationAndSizeData(Name, TopSlabtoVoidCenterDist, VoidRadius, VoidCtoCDist)
    End Function
    ''' <summary>
    ''' Void data is set as a group; no value is checked against the section's depth or width here.
    ''' </summary>
    Private Function SetVoidLocationAndSizeData(ByVal Name As String, ByVal TopSlabtoVoidCenterDist As Double, ByVal VoidRadius As Double, ByVal VoidCtoCDist As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.SetVoidLocationAndSizeData
        Return ObjInner.SetVoidLocationAndSizeData(Name, TopSlabtoVoidCenterDist, VoidRadius, VoidCtoCDist)
    End Function
    ''' <summary>
    ''' The left and right overhang pairs share one parameter list, so code for one side works for
    ''' the other by changing only the call.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double, ByRef InnerThickness As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double, ByVal InnerThickness As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double, ByRef InnerThickness As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double, ByVal InnerThickness As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, OverhangLength, OuterThickness, InnerThickness)
    End Function
    ''' <summary>
    ''' Radii come back top-left, top-right, bottom-left, bottom-right; the setter below takes them
    ''' in that order.
    ''' </summary>
    Private Function GetSectionClipCornerRadius(ByVal Name As String, ByRef TopLeftCRadius As Double, ByRef TopRightCRadius As Double, ByRef BottomLeftCRadius As Double, ByRef BottomRightCRadius As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.GetSectionClipCornerRadius
        Return ObjInner.GetSectionClipCornerRadius(Name, TopLeftCRadius, TopRightCRadius, BottomLeftCRadius, BottomRightCRadius)
    End Function
    ''' <summary>
    ''' All four corners are written in one call.
    ''' </summary>
    Private Function SetSectionClipCornerRadius(ByVal Name As String, ByVal TopLeftCRadius As Double, ByVal TopRightCRadius As Double, ByVal BottomLeftCRadius As Double, ByVal BottomRightCRadius As Double) As Integer Implements cBMDeckSectionConcreteVoidedSlab.SetSectionClipCornerRadius
        Return ObjInner.SetSectionClipCornerRadius(Name, TopLeftCRadius, TopRightCRadius, BottomLeftCRadius, BottomRightCRadius)
    End Function

    ''' <summary>
    ''' The base casts objInner to cBMDeckSectionConcreteVoidedSlab; anything else leaves every call
    ''' here without a target.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
