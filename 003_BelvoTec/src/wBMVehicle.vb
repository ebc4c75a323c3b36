''' <summary>
''' Adapts an inner object to the cBMVehicle interface for bridge vehicle definitions. Each
''' interface member forwards its arguments, unchanged and in the same order, to the same-named
''' method on ObjInner and returns that call's Integer result as its own. The class declares no
''' fields, so every call reads or changes only the inner object's state. No member checks
''' arguments, versions or call order, and exceptions from ObjInner are not caught. The members are
''' Private, so callers reach them only through a cBMVehicle reference.
''' </summary>
Friend Class wBMVehicle
    Inherits cWrapper(Of cBMVehicle)
    Implements cBMVehicle

    ''' <summary>
    ''' Passes both arguments unchanged to the cWrapper base constructor. The class declares no
    ''' fields of its own, so anything the members below rely on lives in the base or in the inner
    ''' object.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' No count is cached here; each call asks the inner object again. Assigning to the function
    ''' name sets the value that End Function returns.
    ''' </summary>
    Private Function Count() As Integer Implements cBMVehicle.Count

        Count = ObjInner.Count()

    End Function

    ''' <summary>
    ''' Name goes ByVal, so the inner object cannot change the caller's variable. The Integer it
    ''' returns comes back unaltered.
    ''' </summary>
    Private Function Delete(ByVal Name As String) As Integer Implements cBMVehicle.Delete

        Delete = ObjInner.Delete(Name)

    End Function

    ''' <summary>
    ''' The order is Name, then Newname. There is no check here for an empty, duplicate or missing
    ''' name; such cases are left to the inner object.
    ''' </summary>
    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMVehicle.ChangeName

        ChangeName = ObjInner.ChangeName(Name, Newname)

    End Function

    ''' <summary>
    ''' NumberNames and MyName are ByRef, so whatever the inner object writes into them, including a
    ''' replaced array, lands in the caller's variables. The wrapper neither allocates MyName nor
    ''' checks its length against NumberNames.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMVehicle.GetNameList

        GetNameList = ObjInner.GetNameList(NumberNames, MyName)

    End Function

    ''' <summary>
    ''' The parameters chain together: a region returned here can be passed to
    ''' GetStandardsAvailableForImport, a region plus a standard to GetVehiclesAvailableForImport,
    ''' and all three strings to ImportVehicle. The wrapper keeps no state between these calls.
    ''' </summary>
    Private Function GetRegionsAvailableForImport(ByRef NumberRegions As Integer, ByRef Region() As String) As Integer Implements cBMVehicle.GetRegionsAvailableForImport

        GetRegionsAvailableForImport = ObjInner.GetRegionsAvailableForImport(NumberRegions, Region)

    End Function

    ''' <summary>
    ''' Region goes in ByVal. NumberStandards and Standard are ByRef outputs that the inner object
    ''' fills directly in the caller's variables.
    ''' </summary>
    Private Function GetStandardsAvailableForImport(ByVal Region As String, ByRef NumberStandards As Integer, ByRef Standard() As String) As Integer Implements cBMVehicle.GetStandardsAvailableForImport

        GetStandardsAvailableForImport = ObjInner.GetStandardsAvailableForImport(Region, NumberStandards, Standard)

    End Function

    Private Function GetVehiclesAvailableForImport(ByVal Region As String, ByVal Standard As String, ByRef NumberVehicles As Integer, ByRef Vehicle() As String) As Integer Implements cBMVehicle.GetVehiclesAvailableForImport

        GetVehiclesAvailableForImport = ObjInner.GetVehiclesAvailableForImport(Region, Standard, NumberVehicles, Vehicle)

    End Function

    ''' <summary>
    ''' Takes the same Region, Standard and vehicle strings that the lookup calls above produce.
    ''' They are forwarded as given, so any mismatch with those lists is left to the inner object.
    ''' </summary>
    Private Function ImportVehicle(ByVal Region As String, ByVal Standard As String, ByVal VehicleName As String) As Integer Implements cBMVehicle.ImportVehicle

        ImportVehicle = ObjInner.ImportVehicle(Region, Standard, VehicleName)

    End Function

    ''' <summary>
    ''' Name is ByRef, so if the inner object writes a different name back, the caller's variable
    ''' holds it afterward.
    ''' </summary>
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMVehicle.AddNew

        AddNew = ObjInner.AddNew(Name)

    End Function

    ''' <summary>
    ''' Only the new Name is ByRef. VehicleToCopy is ByVal, so the source name the caller passed
    ''' cannot be changed by this call.
    ''' </summary>
    Private Function AddCopy(ByRef Name As String, ByVal VehicleToCopy As String) As Integer Implements cBMVehicle.AddCopy

        AddCopy = ObjInner.AddCopy(Name, VehicleToCopy)

    End Function

    ''' <summary>
    ''' FromFile and FileName are both ByRef outputs written by the inner object. The wrapper reads
    ''' neither one, so it does not tie FileName's content to the FromFile flag.
    ''' </summary>
    Private Function GetSource(ByVal Name As String, ByRef FromFile As Boolean, ByRef FileName As String) As Integer Implements cBMVehicle.GetSource

        GetSource = ObjInner.GetSource(Name, FromFile, FileName)

    End Function

    Private Function ConvertToUser(ByVal Name As String) As Integer Implements cBMVehicle.ConvertToUser

        ConvertToUser = ObjInner.ConvertToUser(Name)

    End Function

    ''' <summary>
    ''' The Get/Set pairs from here on share one pattern: the getter passes every value ByRef so the
    ''' inner object fills the caller's variables, and the setter passes scalars ByVal. DesignType
    ''' is a plain Integer on both sides, and its codes are not interpreted here.
    ''' </summary>
    Private Function GetDesignType(ByVal Name As String, ByRef DesignType As Integer) As Integer Implements cBMVehicle.GetDesignType

        GetDesignType = ObjInner.GetDesignType(Name, DesignType)

    End Function

    Private Function SetDesignType(ByVal Name As String, ByVal DesignType As Integer) As Integer Implements cBMVehicle.SetDesignType

        SetDesignType = ObjInner.SetDesignType(Name, DesignType)

    End Function

    Private Function GetNotes(ByVal Name As String, ByRef Notes As String) As Integer Implements cBMVehicle.GetNotes

        GetNotes = ObjInner.GetNotes(Name, Notes)

    End Function

    ''' <summary>
    ''' Unlike the other setters, Notes is passed ByRef, so the inner object may write back into the
    ''' caller's string during a set.
    ''' </summary>
    Private Function SetNotes(ByVal Name As String, ByRef Notes As String) As Integer Implements cBMVehicle.SetNotes

        SetNotes = ObjInner.SetNotes(Name, Notes)

    End Function

    ''' <summary>
    ''' EffectType and NumberPoints come back ByRef along with the two arrays. The wrapper does not
    ''' relate NumberPoints to either array's length.
    ''' </summary>
    Private Function GetAxleLengthEffects(ByVal Name As String, ByRef EffectType As Integer, ByRef NumberPoints As Integer, ByRef SpanLength() As Double, ByRef ScaleFactor() As Double) As Integer Implements cBMVehicle.GetAxleLengthEffects

        GetAxleLengthEffects = ObjInner.GetAxleLengthEffects(Name, EffectType, NumberPoints, SpanLength, ScaleFactor)

    End Function

    ''' <summary>
    ''' NumberPoints goes ByVal, but both arrays stay ByRef, so the inner object receives the
    ''' caller's array variables and could reassign them. Nothing here checks that NumberPoints,
    ''' SpanLength and ScaleFactor agree in size.
    ''' </summary>
    Private Function SetAxleLengthEffects(ByVal Name As String, ByVal EffectType As Integer, ByVal NumberPoints As Integer, ByRef SpanLength() As Double, ByRef ScaleFactor() As Double) As Integer Implements cBMVehicle.SetAxleLengthEffects

        SetAxleLengthEffects = ObjInner.SetAxleLengthEffects(Name, EffectType, NumberPoints, SpanLength, ScaleFactor)

    End Function

    Private Function GetUniformLengthEffects(ByVal Name As String, ByRef EffectType As Integer, ByRef NumberPoints As Integer, ByRef LoadedLength() As Double, ByRef ScaleFactor() As Double) As Integer Implements cBMVehicle.GetUniformLengthEffects

        GetUniformLengthEffects = ObjInner.GetUniformLengthEffects(Name, EffectType, NumberPoints, LoadedLength, ScaleFactor)

    End Function

    ''' <summary>
    ''' Same shape as SetAxleLengthEffects, with LoadedLength in place of SpanLength. Here too, no
    ''' size agreement is checked.
    ''' </summary>
    Private Function SetUniformLengthEffects(ByVal Name As String, ByVal EffectType As Integer, ByVal NumberPoints As Integer, ByRef LoadedLength() As Double, ByRef ScaleFactor() As Double) As Integer Implements cBMVehicle.SetUniformLengthEffects

        SetUniformLengthEffects = ObjInner.SetUniformLengthEffects(Name, EffectType, NumberPoints, LoadedLength, ScaleFactor)

    End Function

    ''' <summary>
    ''' The three outputs come in a fixed order: the straddle flag, the reduction factor, then the
    ''' stay-in-lane flag. SetLocationInLane takes the same three values ByVal in the same order.
    ''' </summary>
    Private Function GetLocationInLane(ByVal Name As String, ByRef AppliesToStraddleLanesOnly As Boolean, ByRef StraddleReductionFactor As Double, ByRef VehicleRemainsFullyInLane As Boolean) As Integer Implements cBMVehicle.GetLocationInLane

        GetLocationInLane = ObjInner.GetLocationInLane(Name, AppliesToStraddleLanesOnly, StraddleReductionFactor, VehicleRemainsFullyInLane)

    End Function

    Private Function SetLocationInLane(ByVal Name As String, ByVal AppliesToStraddleLanesOnly As Boolean, ByVal StraddleReductionFactor As Double, ByVal VehicleRemainsFullyInLane As Boolean) As Integer Implements cBMVehicle.SetLocationInLane

        SetLocationInLane = ObjInner.SetLocationInLane(Name, AppliesToStraddleLanesOnly, StraddleReductionFactor, VehicleRemainsFullyInLane)

    End Function

    Private Function GetUsage(ByVal Name As String, ByRef LaneNegativeMomentsAtSupports As Boolean, ByRef InteriorVerticalSupportForces As Boolean, ByRef AllOtherResponses As Boolean) As Integer Implements cBMVehicle.GetUsage

        GetUsage = ObjInner.GetUsage(Name, LaneNegativeMomentsAtSupports, InteriorVerticalSupportForces, AllOtherResponses)

    End Function

    Private Function SetUsage(ByVal Name As String, ByVal LaneNegativeMomentsAtSupports As Boolean, ByVal InteriorVerticalSupportForces As Boolean, ByVal AllOtherResponses As Boolean) As Integer Implements cBMVehicle.SetUsage

        SetUsage = ObjInner.SetUsage(Name, LaneNegativeMomentsAtSupports, InteriorVerticalSupportForces, AllOtherResponses)

    End Function

    ''' <summary>
    ''' Exterior-edge distance comes before interior-edge distance in this getter and in its setter.
    ''' Both are Double, so swapping them compiles and is forwarded without complaint.
    ''' </summary>
    Private Function GetMinimumDistanceAllowedFromAxleLoad(ByVal Name As String, ByRef LaneExteriorEdge As Double, ByRef LaneInteriorEdge As Double) As Integer Implements cBMVehicle.GetMinimumDistanceAllowedFromAxleLoad

        GetMinimumDistanceAllowedFromAxleLoad = ObjInner.GetMinimumDistanceAllowedFromAxleLoad(Name, LaneExteriorEdge, LaneInteriorEdge)

    End Function

    Private Function SetMinimumDistanceAllowedFromAxleLoad(ByVal Name As String, ByVal LaneExteriorEdge As Double, ByVal LaneInteriorEdge As Double) As Integer Implements cBMVehicle.SetMinimumDistanceAllowedFromAxleLoad

        SetMinimumDistanceAllowedFromAxleLoad = ObjInner.SetMinimumDistanceAllowedFromAxleLoad(Name, LaneExteriorEdge, LaneInteriorEdge)

    End Function

    ''' <summary>
    ''' Both values are Doubles in the order axle loads, then uniform loads. Swapping them at a call
    ''' site would not be caught here.
    ''' </summary>
    Private Function GetCenterOfGravityHeight(ByVal Name As String, ByRef AxleLoads As Double, ByRef UniformLoads As Double) As Integer Implements cBMVehicle.GetCenterOfGravityHeight

        GetCenterOfGravityHeight = ObjInner.GetCenterOfGravityHeight(Name, AxleLoads, UniformLoads)

    End Function

    Private Function SetCenterOfGravityHeight(ByVal Name As String, ByVal AxleLoads As Double, ByVal UniformLoads As Double) As Integer Implements cBMVehicle.SetCenterOfGravityHeight

        SetCenterOfGravityHeight = ObjInner.SetCenterOfGravityHeight(Name, AxleLoads, UniformLoads)

    End Function

    ''' <summary>
    ''' Thirteen arguments are forwarded by position: the name, two scale factors, the data-set
    ''' count, then nine ByRef arrays that the inner object fills. If the interface member's
    ''' parameter order changes, this call must be reordered too, or values land in the wrong
    ''' arrays.
    ''' </summary>
    Private Function GetVerticalLoads(ByVal Name As String, ByRef UniformLoadSF As Double, ByRef AxleLoadSF As Double, ByRef NumberLoadDataSets As Integer, ByRef LoadLengthType() As Integer, ByRef MinimumDistance() As Double, ByRef MaximumDistance() As Double, ByRef UniformLoad() As Double, ByRef UniformWidthType() As Integer, ByRef UniformWidth() As Double, ByRef AxleLoad() As Double, ByRef AxleWidthType() As Integer, ByRef AxleWidth() As Double) As Integer Implements cBMVehicle.GetVerticalLoads

        GetVerticalLoads = ObjInner.GetVerticalLoads(Name, UniformLoadSF, AxleLoadSF, NumberLoadDataSets, LoadLengthType, MinimumDistance, MaximumDistance, UniformLoad, UniformWidthType, UniformWidth, AxleLoad, AxleWidthType, AxleWidth)

    End Function

    ''' <summary>
    ''' Mirrors the getter's order but passes the scale factors and NumberLoadDataSets ByVal. The
    ''' nine arrays remain ByRef and are forwarded without any length check against
    ''' NumberLoadDataSets.
    ''' </summary>
    Private Function SetVerticalLoads(ByVal Name As String, ByVal UniformLoadSF As Double, ByVal AxleLoadSF As Double, ByVal NumberLoadDataSets As Integer, ByRef LoadLengthType() As Integer, ByRef MinimumDistance() As Double, ByRef MaximumDistance() As Double, ByRef UniformLoad() As Double, ByRef UniformWidthType() As Integer, ByRef UniformWidth() As Double, ByRef AxleLoad() As Double, ByRef AxleWidthType() As Integer, ByRef AxleWidth() As Double) As Integer Implements cBMVehicle.SetVerticalLoads

        SetVerticalLoads = ObjInner.SetVerticalLoads(Name, UniformLoadSF, AxleLoadSF, NumberLoadDataSets, LoadLengthType, MinimumDistance, MaximumDistance, UniformLoad, UniformWidthType, UniformWidth, AxleLoad, AxleWidthType, AxleWidth)

    End Function

    ''' <summary>
    ''' The ten values come in a fixed order. Each response value is followed by its width type and
    ''' width, first for lane moments and then for other responses, and SetFloatingAxleLoadData
    ''' repeats that order ByVal.
    ''' </summary>
    Private Function GetFloatingAxleLoadData(ByVal Name As String, ByRef LaneMomentValue As Double, ByRef LaneMomentWidthType As Integer, ByRef LaneMomentAxleWidth As Double, ByRef OtherResponseValue As Double, ByRef OtherResponseWidthType As Integer, ByRef OtherResponseAxleWidth As Double, ByRef FloatingAxleLoadSF As Double, ByRef DoubleLaneMomentLoadForNegativeMoments As Boolean, ByRef IgnoreVerticalLoadsIfHorizontalLoadsDefined As Boolean) As Integer Implements cBMVehicle.GetFloatingAxleLoadData

        GetFloatingAxleLoadData = ObjInner.GetFloatingAxleLoadData(Name, LaneMomentValue, LaneMomentWidthType, LaneMomentAxleWidth, OtherResponseValue, OtherResponseWidthType, OtherResponseAxleWidth, FloatingAxleLoadSF, DoubleLaneMomentLoadForNegativeMoments, IgnoreVerticalLoadsIfHorizontalLoadsDefined)

    End Function

    Private Function SetFloatingAxleLoadData(ByVal Name As String, ByVal LaneMomentValue As Double, ByVal LaneMomentWidthType As Integer, ByVal LaneMomentAxleWidth As Double, ByVal OtherResponseValue As Double, ByVal OtherResponseWidthType As Integer, ByVal OtherResponseAxleWidth As Double, ByVal FloatingAxleLoadSF As Double, ByVal DoubleLaneMomentLoadForNegativeMoments As Boolean, ByVal IgnoreVerticalLoadsIfHorizontalLoadsDefined As Boolean) As Integer Implements cBMVehicle.SetFloatingAxleLoadData

        SetFloatingAxleLoadData = ObjInner.SetFloatingAxleLoadData(Name, LaneMomentValue, LaneMomentWidthType, LaneMomentAxleWidth, OtherResponseValue, OtherResponseWidthType, OtherResponseAxleWidth, FloatingAxleLoadSF, DoubleLaneMomentLoadForNegativeMoments, IgnoreVerticalLoadsIfHorizontalLoadsDefined)

    End Function

    Private Function GetSuperelevationEffects(ByVal Name As String, ByRef AdjustVerticalLoads As Boolean, ByRef AxleLoadFactor As Double, ByRef UniformLoadFactor As Double) As Integer Implements cBMVehicle.GetSuperelevationEffects

        GetSuperelevationEffects = ObjInner.GetSuperelevationEffects(Name, AdjustVerticalLoads, AxleLoadFactor, UniformLoadFactor)

    End Function

    Private Function SetSuperelevationEffects(ByVal Name As String, ByVal AdjustVerticalLoads As Boolean, ByVal AxleLoadFactor As Double, ByVal UniformLoadFactor As Double) As Integer Implements cBMVehicle.SetSuperelevationEffects

        SetSuperelevationEffects = ObjInner.SetSuperelevationEffects(Name, AdjustVerticalLoads, AxleLoadFactor, UniformLoadFactor)

    End Function

    ''' <summary>
    ''' ScaleBy is an Integer code and VelocityOrLength is a single Double. The wrapper passes both
    ''' through without interpreting either.
    ''' </summary>
    Private Function GetHorizontalCentrifugalLoad(ByVal Name As String, ByRef IncludeCentrifugalLoad As Boolean, ByRef ScaleBy As Integer, ByRef VelocityOrLength As Double, ByRef AxleLoadFactor As Double, ByRef UniformLoadFactor As Double, ByRef ConsiderOverturning As Boolean) As Integer Implements cBMVehicle.GetHorizontalCentrifugalLoad

        GetHorizontalCentrifugalLoad = ObjInner.GetHorizontalCentrifugalLoad(Name, IncludeCentrifugalLoad, ScaleBy, VelocityOrLength, AxleLoadFactor, UniformLoadFactor, ConsiderOverturning)

    End Function

    Private Function SetHorizontalCentrifugalLoad(ByVal Name As String, ByVal IncludeCentrifugalLoad As Boolean, ByVal ScaleBy As Integer, ByVal VelocityOrLength As Double, ByVal AxleLoadFactor As Double, ByVal UniformLoadFactor As Double, ByVal ConsiderOverturning As Boolean) As Integer Implements cBMVehicle.SetHorizontalCentrifugalLoad

        SetHorizontalCentrifugalLoad = ObjInner.SetHorizontalCentrifugalLoad(Name, IncludeCentrifugalLoad, ScaleBy, VelocityOrLength, AxleLoadFactor, UniformLoadFactor, ConsiderOverturning)

    End Function

    ''' <summary>
    ''' The values fall into three groups, each led by a Boolean flag followed by an axle value and
    ''' a uniform value. The getter and the setter share this order.
    ''' </summary>
    Private Function GetHorizontalBrakingLoad(ByVal Name As String, ByRef IncludeBrakingLoad As Boolean, ByRef AxleLoadsSet1 As Double, ByRef UniformLoadsSet1 As Double, ByRef IncludeFactorSet2 As Boolean, ByRef AxleLoadsSet2 As Double, ByRef UniformLoadsSet2 As Double, ByRef IncludeSkewFactors As Boolean, ByRef AxleLoadSkewFactor As Double, ByRef UniformLoadSkewFactor As Double) As Integer Implements cBMVehicle.GetHorizontalBrakingLoad

        GetHorizontalBrakingLoad = ObjInner.GetHorizontalBrakingLoad(Name, IncludeBrakingLoad, AxleLoadsSet1, UniformLoadsSet1, IncludeFactorSet2, AxleLoadsSet2, UniformLoadsSet2, IncludeSkewFactors, AxleLoadSkewFactor, UniformLoadSkewFactor)

    End Function

    Private Function SetHorizontalBrakingLoad(ByVal Name As String, ByVal IncludeBrakingLoad As Boolean, ByVal AxleLoadsSet1 As Double, ByVal UniformLoadsSet1 As Double, ByVal IncludeFactorSet2 As Boolean, ByVal AxleLoadsSet2 As Double, ByVal UniformLoadsSet2 As Double, ByVal IncludeSkewFactors As Boolean, ByVal AxleLoadSkewFactor As Double, ByVal UniformLoadSkewFactor As Double) As Integer Implements cBMVehicle.SetHorizontalBrakingLoad

        SetHorizontalBrakingLoad = ObjInner.SetHorizontalBrakingLoad(Name, IncludeBrakingLoad, AxleLoadsSet1, UniformLoadsSet1, IncludeFactorSet2, AxleLoadsSet2, UniformLoadsSet2, IncludeSkewFactors, AxleLoadSkewFactor, UniformLoadSkewFactor)

    End Function

End Class
