' Presents link property operations through the cPropLink interface. It covers the linear,
' multilinear, damper, gap, hook, plastic and isolator kinds. Each call goes with identical
' argument order to the inner object reached through ObjInner. Get methods fill ByRef scalars and
' arrays. Set methods keep arrays ByRef but take most scalars ByVal. Every function returns the
' inner Integer untouched, and the members are Private, so callers reach them only through a
' cPropLink reference.
Imports System.Runtime.InteropServices.Marshal
Partial Friend Class wPropLink
    Inherits cWrapper(Of cPropLink)
    Implements cPropLink

    ''' <summary>
    ''' Neither name is checked here. What happens on a missing Name or an already used NewName is
    ''' decided by the inner object and shows up only in the returned code.
    ''' </summary>
    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cPropLink.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    ''' <summary>
    ''' PropType is Optional with default Nothing, which for an enum is its zero value. A call that
    ''' leaves it out therefore still forwards 0 to the inner Count.
    ''' </summary>
    Private Function Count(Optional ByVal PropType As eLinkPropType = Nothing) As Integer Implements cPropLink.Count
        Return ObjInner.Count(PropType)
    End Function
    ''' <summary>
    ''' No existence or usage check happens in the wrapper. The inner result is the only signal of
    ''' success.
    ''' </summary>
    Private Function Delete(ByVal Name As String) As Integer Implements cPropLink.Delete
        Return ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' The inner object fills twelve outputs in this order: the Boolean arrays DOF, Fixed and
    ''' Nonlinear; the Double arrays Ke, Ce, K, C and CExp; then DJ2, DJ3, Notes and GUID. The
    ''' forwarded call relies on position alone, so the order must match the interface member
    ''' exactly.
    ''' </summary>
    Private Function GetDamper(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef C() As Double, ByRef CExp() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetDamper
        Return ObjInner.GetDamper(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, C, CExp, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Damping here is a single Double. It sits after the Slow, Fast, Rate and Radius arrays and
    ''' before DJ2 and DJ3, and that slot must be kept when either signature is edited.
    ''' </summary>
    Private Function GetFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef Damping As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetFrictionIsolator
        Return ObjInner.GetFrictionIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Slow, Fast, Rate, Radius, Damping, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Shares its full parameter list with GetHook, with Dis as the only array beyond Ke, Ce and K.
    ''' The two differ only in which inner method is called.
    ''' </summary>
    Private Function GetGap(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetGap
        Return ObjInner.GetGap(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Dis, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Because GetGap and GetHook have identical signatures, calling the wrong inner method would
    ''' still compile. Only the method name keeps them apart.
    ''' </summary>
    Private Function GetHook(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetHook
        Return ObjInner.GetHook(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Dis, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' This is the only property getter here without a Nonlinear array. The coupling flags
    ''' KeCoupled and CeCoupled come back ByRef after DJ2 and DJ3.
    ''' </summary>
    Private Function GetLinear(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef KeCoupled As Boolean, ByRef CeCoupled As Boolean, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetLinear
        Return ObjInner.GetLinear(Name, DOF, Fixed, Ke, Ce, DJ2, DJ3, KeCoupled, CeCoupled, Notes, GUID)
    End Function
    ''' <summary>
    ''' Returns only the general settings. The F and D point arrays are read through
    ''' GetMultiLinearPoints, one DOF per call.
    ''' </summary>
    Private Function GetMultiLinearElastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetMultiLinearElastic
        Return ObjInner.GetMultiLinearElastic(Name, DOF, Fixed, Nonlinear, Ke, Ce, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Has the same argument list as GetMultiLinearElastic and routes to the inner
    ''' GetMultiLinearPlastic instead.
    ''' </summary>
    Private Function GetMultiLinearPlastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetMultiLinearPlastic
        Return ObjInner.GetMultiLinearPlastic(Name, DOF, Fixed, Nonlinear, Ke, Ce, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' DOF is a single Integer chosen by the caller, not a Boolean array, so reading every
    ''' direction takes one call each. NumberPoints, F, D, MyType and the A1, A2, B1, B2 and Eta
    ''' values all come back ByRef.
    ''' </summary>
    Private Function GetMultiLinearPoints(ByVal Name As String, ByVal DOF As Integer, ByRef NumberPoints As Integer, ByRef F() As Double, ByRef D() As Double, ByRef MyType As Integer, ByRef A1 As Double, ByRef A2 As Double, ByRef B1 As Double, ByRef B2 As Double, ByRef Eta As Double) As Integer Implements cPropLink.GetMultiLinearPoints
        Return ObjInner.GetMultiLinearPoints(Name, DOF, NumberPoints, F, D, MyType, A1, A2, B1, B2, Eta)
    End Function
    ''' <summary>
    ''' PropType defaults to 0, the same value Count gets from Nothing. Calls that leave out the
    ''' filter therefore forward identical filter arguments to both inner methods.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal PropType As eLinkPropType = 0) As Integer Implements cPropLink.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, PropType)
    End Function
    ''' <summary>
    ''' Value is filled through ByRef. Its size and contents are whatever the inner object supplies,
    ''' with no check in the wrapper.
    ''' </summary>
    Private Function GetPDelta(ByVal Name As String, ByRef Value() As Double) As Integer Implements cPropLink.GetPDelta
        Return ObjInner.GetPDelta(Name, Value)
    End Function
    ''' <summary>
    ''' Adds the Yield, Ratio and Exp arrays after K. That is one array more than GetRubberIsolator,
    ''' which stops at Ratio.
    ''' </summary>
    Private Function GetPlasticWen(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByRef Exp() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetPlasticWen
        Return ObjInner.GetPlasticWen(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Yield, Ratio, Exp, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Apart from the missing Exp array, the order matches GetPlasticWen, ending with DJ2, DJ3,
    ''' Notes and GUID.
    ''' </summary>
    Private Function GetRubberIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetRubberIsolator
        Return ObjInner.GetRubberIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Yield, Ratio, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' DefinedForThisLength and DefinedForThisArea are the only outputs, and no arrays are
    ''' involved.
    ''' </summary>
    Private Function GetSpringData(ByVal Name As String, ByRef DefinedForThisLength As Double, ByRef DefinedForThisArea As Double) As Integer Implements cPropLink.GetSpringData
        Return ObjInner.GetSpringData(Name, DefinedForThisLength, DefinedForThisArea)
    End Function
    ''' <summary>
    ''' This is the longest forwarder, with twenty-one outputs after Name. The friction-isolator
    ''' arrays are followed by the second set SlowT, FastT and RateT, then the scalars Kt, Dis, Dist
    ''' and Damping. Dis is a scalar here, though it is an array in GetGap and GetHook.
    ''' </summary>
    Private Function GetTCFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef SlowT() As Double, ByRef FastT() As Double, ByRef RateT() As Double, ByRef Kt As Double, ByRef Dis As Double, ByRef Dist As Double, ByRef Damping As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetTCFrictionIsolator
        Return ObjInner.GetTCFrictionIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Slow, Fast, Rate, Radius, SlowT, FastT, RateT, Kt, Dis, Dist, Damping, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Reports the eLinkPropType of a named property. A caller can use it to pick the matching
    ''' typed getter, such as GetGap or GetDamper.
    ''' </summary>
    Private Function GetTypeOAPI(ByVal Name As String, ByRef PropType As eLinkPropType) As Integer Implements cPropLink.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(Name, PropType)
    End Function
    ''' <summary>
    ''' W, M, R1, R2 and R3 come back ByRef. SetWeightAndMass takes the same five values ByVal in
    ''' the same order.
    ''' </summary>
    Private Function GetWeightAndMass(ByVal Name As String, ByRef W As Double, ByRef M As Double, ByRef R1 As Double, ByRef R2 As Double, ByRef R3 As Double) As Integer Implements cPropLink.GetWeightAndMass
        Return ObjInner.GetWeightAndMass(Name, W, M, R1, R2, R3)
    End Function
    ''' <summary>
    ''' Mirrors GetDamper, except that DJ2 and DJ3 are ByVal inputs and Notes and GUID are Optional.
    ''' The arrays stay ByRef, so the wrapper hands on the caller's array variables and copies
    ''' nothing.
    ''' </summary>
    Private Function SetDamper(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef C() As Double, ByRef CExp() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetDamper
        Return ObjInner.SetDamper(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, C, CExp, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Damping is ByVal and sits between Radius and DJ2, matching its position in
    ''' GetFrictionIsolator. An omitted Notes or GUID is forwarded as an empty string.
    ''' </summary>
    Private Function SetFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByVal Damping As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetFrictionIsolator
        Return ObjInner.SetFrictionIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Slow, Fast, Rate, Radius, Damping, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' The gap and hook setters share one signature, so swapping the inner SetGap and SetHook calls
    ''' would still compile. The method name alone decides which kind is written.
    ''' </summary>
    Private Function SetGap(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetGap
        Return ObjInner.SetGap(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Dis, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Dis stays a ByRef array here, as in GetHook. Only DJ2 and DJ3 become ByVal.
    ''' </summary>
    Private Function SetHook(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetHook
        Return ObjInner.SetHook(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Dis, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' KeCoupled and CeCoupled default to Nothing, which for Boolean is False. An omitted flag is
    ''' therefore forwarded as False rather than left out.
    ''' </summary>
    Private Function SetLinear(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal KeCoupled As Boolean = Nothing, Optional ByVal CeCoupled As Boolean = Nothing, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetLinear
        Return ObjInner.SetLinear(Name, DOF, Fixed, Ke, Ce, DJ2, DJ3, KeCoupled, CeCoupled, Notes, GUID)
    End Function
    ''' <summary>
    ''' Writes only the general settings. The point data for each DOF goes through separate
    ''' SetMultiLinearPoints calls.
    ''' </summary>
    Private Function SetMultiLinearElastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetMultiLinearElastic
        Return ObjInner.SetMultiLinearElastic(Name, DOF, Fixed, Nonlinear, Ke, Ce, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Same argument list as SetMultiLinearElastic, routed to the inner SetMultiLinearPlastic.
    ''' </summary>
    Private Function SetMultiLinearPlastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetMultiLinearPlastic
        Return ObjInner.SetMultiLinearPlastic(Name, DOF, Fixed, Nonlinear, Ke, Ce, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Worked default: a call that gives only Name, DOF, NumberPoints, F and D forwards MyType 1,
    ''' with A1, A2, B1, B2 and Eta all 0. NumberPoints is passed on as given and is not compared
    ''' here with the lengths of F or D.
    ''' </summary>
    Private Function SetMultiLinearPoints(ByVal Name As String, ByVal DOF As Integer, ByVal NumberPoints As Integer, ByRef F() As Double, ByRef D() As Double, Optional ByVal MyType As Integer = 1, Optional ByVal A1 As Double = 0, Optional ByVal A2 As Double = 0, Optional ByVal B1 As Double = 0, Optional ByVal B2 As Double = 0, Optional ByVal Eta As Double = 0) As Integer Implements cPropLink.SetMultiLinearPoints
        Return ObjInner.SetMultiLinearPoints(Name, DOF, NumberPoints, F, D, MyType, A1, A2, B1, B2, Eta)
    End Function
    ''' <summary>
    ''' Value goes through ByRef without a length check. Matching its size to what GetPDelta returns
    ''' rests with the caller and the inner object.
    ''' </summary>
    Private Function SetPDelta(ByVal Name As String, ByRef Value() As Double) As Integer Implements cPropLink.SetPDelta
        Return ObjInner.SetPDelta(Name, Value)
    End Function
    ''' <summary>
    ''' Yield, Ratio and Exp stay ByRef arrays. DJ2 and DJ3 switch to ByVal, and Notes and GUID
    ''' become Optional.
    ''' </summary>
    Private Function SetPlasticWen(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByRef Exp() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetPlasticWen
        Return ObjInner.SetPlasticWen(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Yield, Ratio, Exp, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Same layout as SetPlasticWen without the Exp array.
    ''' </summary>
    Private Function SetRubberIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetRubberIsolator
        Return ObjInner.SetRubberIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Yield, Ratio, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Takes the two values ByVal, whereas GetSpringData returns them ByRef.
    ''' </summary>
    Private Function SetSpringData(ByVal Name As String, ByVal DefinedForThisLength As Double, ByVal DefinedForThisArea As Double) As Integer Implements cPropLink.SetSpringData
        Return ObjInner.SetSpringData(Name, DefinedForThisLength, DefinedForThisArea)
    End Function
    ''' <summary>
    ''' The arrays, including SlowT, FastT and RateT, stay ByRef, while Kt, Dis, Dist, Damping, DJ2
    ''' and DJ3 are ByVal. The sequence must track GetTCFrictionIsolator one for one.
    ''' </summary>
    Private Function SetTCFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef SlowT() As Double, ByRef FastT() As Double, ByRef RateT() As Double, ByVal Kt As Double, ByVal Dis As Double, ByVal Dist As Double, ByVal Damping As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetTCFrictionIsolator
        Return ObjInner.SetTCFrictionIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K, Slow, Fast, Rate, Radius, SlowT, FastT, RateT, Kt, Dis, Dist, Damping, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' All five values are ByVal and none is Optional, so each call must supply W, M, R1, R2 and
    ''' R3.
    ''' </summary>
    Private Function SetWeightAndMass(ByVal Name As String, ByVal W As Double, ByVal M As Double, ByVal R1 As Double, ByVal R2 As Double, ByVal R3 As Double) As Integer Implements cPropLink.SetWeightAndMass
        Return ObjInner.SetWeightAndMass(Name, W, M, R1, R2, R3)
    End Function
    ''' <summary>
    ''' The parameter names are lower case here (dof, ke, notes), but Visual Basic ignores case, so
    ''' dof and DOF are the same identifier. CY and ForceLimit follow c where GetDamper has CExp.
    ''' </summary>
    Private Function GetDamperBilinear(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef CY() As Double, ByRef ForceLimit() As Double, ByRef dj2 As Double, ByRef dj3 As Double, ByRef notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetDamperBilinear
        Return ObjInner.GetDamperBilinear(Name, dof, Fixed, Nonlinear, ke, ce, k, c, CY, ForceLimit, dj2, dj3, notes, GUID)
    End Function
    ''' <summary>
    ''' direction is the only Integer array among these link members. It follows K1, K2, u0 and us
    ''' and precedes dj2.
    ''' </summary>
    Private Function GetDamperFrictionSpring(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef K1() As Double, ByRef K2() As Double, ByRef u0() As Double, ByRef us() As Double, ByRef direction() As Integer, ByRef dj2 As Double, ByRef dj3 As Double, ByRef notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetDamperFrictionSpring
        Return ObjInner.GetDamperFrictionSpring(Name, dof, Fixed, Nonlinear, ke, ce, k, K1, K2, u0, us, direction, dj2, dj3, notes, GUID)
    End Function
    ''' <summary>
    ''' Mirrors GetDamperBilinear, with dj2 and dj3 ByVal and notes and GUID Optional.
    ''' </summary>
    Private Function SetDamperBilinear(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef CY() As Double, ByRef ForceLimit() As Double, ByVal dj2 As Double, ByVal dj3 As Double, Optional ByVal notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetDamperBilinear
        Return ObjInner.SetDamperBilinear(Name, dof, Fixed, Nonlinear, ke, ce, k, c, CY, ForceLimit, dj2, dj3, notes, GUID)
    End Function
    ''' <summary>
    ''' The direction Integer array is passed ByRef alongside the Double arrays. Only dj2, dj3,
    ''' notes and GUID are by value.
    ''' </summary>
    Private Function SetDamperFrictionSpring(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef K1() As Double, ByRef K2() As Double, ByRef u0() As Double, ByRef us() As Double, ByRef direction() As Integer, ByVal dj2 As Double, ByVal dj3 As Double, Optional ByVal notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetDamperFrictionSpring
        Return ObjInner.SetDamperFrictionSpring(Name, dof, Fixed, Nonlinear, ke, ce, k, K1, K2, u0, us, direction, dj2, dj3, notes, GUID)
    End Function
    ''' <summary>
    ''' Same layout as GetDamperBilinear, with cexp in place of CY. ForceLimit is the last array
    ''' before dj2.
    ''' </summary>
    Private Function GetDamperLinearExponential(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef cexp() As Double, ByRef ForceLimit() As Double, ByRef dj2 As Double, ByRef dj3 As Double, ByRef notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetDamperLinearExponential
        Return ObjInner.GetDamperLinearExponential(Name, dof, Fixed, Nonlinear, ke, ce, k, c, cexp, ForceLimit, dj2, dj3, notes, GUID)
    End Function
    ''' <summary>
    ''' The scalars K1 and Damping come right after Ce and before the K array, unlike the friction
    ''' isolators, where Damping trails the arrays. StopDist, HeightOut and HeightIn follow Radius.
    ''' </summary>
    Private Function GetTriplePendulumIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K1 As Double, ByRef Damping As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef StopDist() As Double, ByRef HeightOut As Double, ByRef HeightIn As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropLink.GetTriplePendulumIsolator
        Return ObjInner.GetTriplePendulumIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K1, Damping, K, Slow, Fast, Rate, Radius, StopDist, HeightOut, HeightIn, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Mirrors GetDamperLinearExponential, with dj2 and dj3 ByVal and notes and GUID Optional.
    ''' </summary>
    Private Function SetDamperLinearExponential(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef cexp() As Double, ByRef ForceLimit() As Double, ByVal dj2 As Double, ByVal dj3 As Double, Optional ByVal notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetDamperLinearExponential
        Return ObjInner.SetDamperLinearExponential(Name, dof, Fixed, Nonlinear, ke, ce, k, c, cexp, ForceLimit, dj2, dj3, notes, GUID)
    End Function
    ''' <summary>
    ''' K1, Damping, HeightOut and HeightIn switch to ByVal here, while every array, including
    ''' StopDist, remains ByRef.
    ''' </summary>
    Private Function SetTriplePendulumIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal K1 As Double, ByVal Damping As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef StopDist() As Double, ByVal HeightOut As Double, ByVal HeightIn As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropLink.SetTriplePendulumIsolator
        Return ObjInner.SetTriplePendulumIsolator(Name, DOF, Fixed, Nonlinear, Ke, Ce, K1, Damping, K, Slow, Fast, Rate, Radius, StopDist, HeightOut, HeightIn, DJ2, DJ3, Notes, GUID)
    End Function
    ''' <summary>
    ''' Passes the wrapped object and the version to cWrapper. Each method above reaches that object
    ''' through ObjInner.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
