''' <summary>
''' Exposes one box girder section shape's span variation data by forwarding every call to the inner
''' object held by the cWrapper base. The constructor hands that inner object and a version number
''' to the base. Each Get/Set pair picks a section by Name and a span by SpanName, passes its values
''' as strings without parsing them, and returns the inner call's Integer result unchanged. The
''' members are Private and reachable only through the implemented interface, so callers need a
''' cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI reference. The wrapper keeps no state, so any
''' rule about call order or valid values lives in the inner object.
''' </summary>
Friend Class wBMVariationAssignConcreteBoxGirderAASHTOPCIASBI
    Inherits cWrapper(Of cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI)
    Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI

    ''' <summary>
    ''' The three outputs come back through ByRef strings that are passed on as they are, so
    ''' whatever the inner call assigns to them reaches the caller. The Integer it returns is the
    ''' only status the caller gets.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String, ByRef TotalDepth As String, ByRef BottomOffset As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SpanName, TotalWidth, TotalDepth, BottomOffset)
    End Function

    ''' <summary>
    ''' Arguments are forwarded in the same positional order the getter uses, so swapping two of
    ''' them here would put each value in the other's slot.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String, ByVal TotalDepth As String, ByVal BottomOffset As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SpanName, TotalWidth, TotalDepth, BottomOffset)
    End Function

    ''' <summary>
    ''' Top slab, bottom slab and a single girder thickness share one call here, while the clipped
    ''' and radius wrappers split girder thickness into exterior and interior values.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness As String, ByRef BottomSlabThickness As String, ByRef GirderThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.GetSlabAndGirderThicknessData
        Return ObjInner.GetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, GirderThickness)
    End Function

    Private Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByVal TopSlabThickness As String, ByVal BottomSlabThickness As String, ByVal GirderThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.SetSlabAndGirderThicknessData
        Return ObjInner.SetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, GirderThickness)
    End Function

    ''' <summary>
    ''' F1 to F3 travel by position only. The wrapper does not check that any of them is nonempty or
    ''' numeric, so every string reaches the inner object as given.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3)
    End Function

    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3)
    End Function

    Private Function GetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.GetFilletVerticalDimensions
        Return ObjInner.GetFilletVerticalDimensions(Name, SpanName, F1, F2, F3)
    End Function

    Private Function SetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.SetFilletVerticalDimensions
        Return ObjInner.SetFilletVerticalDimensions(Name, SpanName, F1, F2, F3)
    End Function

    ''' <summary>
    ''' Each overhang side has its own pair carrying a single length, unlike the other box girder
    ''' wrappers, which also carry an outer thickness.
    ''' </summary>
    Private Function GetLeftOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.GetLeftOverhangDimension
        Return ObjInner.GetLeftOverhangDimension(Name, SpanName, OverhangLength)
    End Function

    Private Function SetLeftOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.SetLeftOverhangDimension
        Return ObjInner.SetLeftOverhangDimension(Name, SpanName, OverhangLength)
    End Function

    Private Function GetRightOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.GetRightOverhangDimension
        Return ObjInner.GetRightOverhangDimension(Name, SpanName, OverhangLength)
    End Function

    Private Function SetRightOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String) As Integer Implements cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI.SetRightOverhangDimension
        Return ObjInner.SetRightOverhangDimension(Name, SpanName, OverhangLength)
    End Function

    ''' <summary>
    ''' The wrapper never reads version itself. Both values go only to the cWrapper base
    ''' constructor, and VB requires that MyBase.New call to be the first statement of a
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
