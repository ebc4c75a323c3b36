Friend Class wBDRS_EUROCODE_SteelUCompServiceRebar
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompServiceRebar)
    Implements cBDRS_EUROCODE_SteelUCompServiceRebar

    ''' <summary>
    ''' Overload taking any object, handed untouched to the cWrapper base. VB picks overloads by the
    ''' argument's static type, so a String held in an Object-typed variable lands here and not on
    ''' the channel-name overload.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Overload for a channel name, passed to the base with no trimming or checks. A literal
    ''' Nothing argument resolves to this overload rather than the Object one, because String is the
    ''' more specific parameter type.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_EUROCODE_SteelUCompServiceRebar
    Private Function cBDRS_EUROCODE_SteelUCompServiceRebar_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompServiceRebar.GetCapacityParam
        ' Value is ByRef in both this signature and the inner call, so whatever the inner object
        ' writes into it reaches the caller's variable. The inner Integer status becomes this
        ' function's result through assignment to the function name.
        cBDRS_EUROCODE_SteelUCompServiceRebar_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Value is ByVal here, so the inner object cannot change the caller's variable; only its
    ''' Integer result comes back. Nothing here catches exceptions, so if the inner call throws, the
    ''' exception goes straight to the caller.
    ''' </summary>
    Private Function cBDRS_EUROCODE_SteelUCompServiceRebar_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompServiceRebar.SetCapacityParam
        cBDRS_EUROCODE_SteelUCompServiceRebar_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_EUROCODE_SteelUCompServiceRebar

Friend Class wBDRS_EUROCODE_SteelUCompUltimate
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompUltimate)
    Implements cBDRS_EUROCODE_SteelUCompUltimate

    ''' <summary>
    ''' Like every constructor pair in this file, neither overload adds checks of its own, so an
    ''' unsuitable argument is only noticed, if at all, inside cWrapper.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' The channel name is passed on as received, with no normalisation.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_EUROCODE_SteelUCompUltimate
    Private Function cBDRS_EUROCODE_SteelUCompUltimate_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompUltimate.GetCapacityParam
        ' Private and marked Implements, so callers reach this only through a
        ' cBDRS_EUROCODE_SteelUCompUltimate reference, where it appears under the name
        ' GetCapacityParam.
        cBDRS_EUROCODE_SteelUCompUltimate_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' RequestName and Item pass through in order and unmodified. For example, Item 3 reaches the
    ''' inner object as 3, with no offset or bounds check applied here.
    ''' </summary>
    Private Function cBDRS_EUROCODE_SteelUCompUltimate_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompUltimate.SetCapacityParam
        cBDRS_EUROCODE_SteelUCompUltimate_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_EUROCODE_SteelUCompUltimate

Friend Class wBDRS_IRC2010_SteelICompConstructibility
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompConstructibility)
    Implements cBDRS_IRC2010_SteelICompConstructibility

    ''' <summary>
    ''' Wraps an inner object that the caller already holds; the base decides how it becomes
    ''' ObjInner.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Wraps by channel name instead; only the base interprets the string.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelICompConstructibility
    Private Function cBDRS_IRC2010_SteelICompConstructibility_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibility.GetCapacityParam
        ' The result is exactly the inner return code: a zero or nonzero status is neither
        ' inspected nor translated here.
        cBDRS_IRC2010_SteelICompConstructibility_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter and getter share the one ObjInner, so a set affects later gets only through whatever
    ''' that inner object keeps.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelICompConstructibility_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibility.SetCapacityParam
        cBDRS_IRC2010_SteelICompConstructibility_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelICompConstructibility

Friend Class wBDRS_IRC2010_SteelICompConstructibilityNonStgd
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompConstructibilityNonStgd)
    Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd

    ''' <summary>
    ''' Object-argument constructor; it also serves the two demand members below, which rely on the
    ''' same ObjInner.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor, identical in effect to its counterparts in the other classes.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelICompConstructibilityNonStgd
    Private Function cBDRS_IRC2010_SteelICompConstructibilityNonStgd_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.GetCapacityParam
        ' The capacity getter keeps the same three-argument shape as the non-demand classes; only
        ' this class's interface adds the demand pair.
        cBDRS_IRC2010_SteelICompConstructibilityNonStgd_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The demand getter takes a DemandName besides RequestName, passed second exactly as received.
    ''' Value is ByRef, so the number the inner object produces is written back to the caller.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelICompConstructibilityNonStgd_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.GetDemandParam
        cBDRS_IRC2010_SteelICompConstructibilityNonStgd_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    ''' <summary>
    ''' Forwards the capacity value by value. Double passes through with no rounding or unit
    ''' conversion here.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelICompConstructibilityNonStgd_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.SetCapacityParam
        cBDRS_IRC2010_SteelICompConstructibilityNonStgd_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Four arguments are forwarded by position. RequestName and DemandName are both String, so a
    ''' caller that swaps them goes through unnoticed here.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelICompConstructibilityNonStgd_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.SetDemandParam
        cBDRS_IRC2010_SteelICompConstructibilityNonStgd_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelICompConstructibilityNonStgd

Friend Class wBDRS_IRC2010_SteelICompRebar
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompRebar)
    Implements cBDRS_IRC2010_SteelICompRebar

    ''' <summary>
    ''' Constructor forwarding an inner object to cWrapper(Of cBDRS_IRC2010_SteelICompRebar); the
    ''' type argument matches the implemented interface, as in every class here.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Name-based constructor; nothing is stored at this level.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelICompRebar
    Private Function cBDRS_IRC2010_SteelICompRebar_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompRebar.GetCapacityParam
        ' Each call goes to the inner object every time; no value is cached here between calls.
        cBDRS_IRC2010_SteelICompRebar_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The result is assigned from the inner call, so the default Integer 0 is never returned on
    ''' its own; an exception skips the assignment entirely.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelICompRebar_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompRebar.SetCapacityParam
        cBDRS_IRC2010_SteelICompRebar_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelICompRebar

Friend Class wBDRS_IRC2010_SteelICompService
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompService)
    Implements cBDRS_IRC2010_SteelICompService

    ''' <summary>
    ''' Object-form constructor for the service-check adapter; the argument reaches the base
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' String-form constructor; the base alone gives the name meaning.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelICompService
    Private Function cBDRS_IRC2010_SteelICompService_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompService.GetCapacityParam
        ' Only the interface name differs from the other getters; the forwarding is the same, with
        ' Value written back by reference.
        cBDRS_IRC2010_SteelICompService_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' If a member is added to cBDRS_IRC2010_SteelICompService, this class needs a matching
    ''' forwarding function, or it will not compile.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelICompService_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompService.SetCapacityParam
        cBDRS_IRC2010_SteelICompService_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelICompService

Friend Class wBDRS_IRC2010_SteelICompStrength
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompStrength)
    Implements cBDRS_IRC2010_SteelICompStrength

    ''' <summary>
    ''' Inner-object constructor; validation, if any, lives in the base.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for the strength adapter.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelICompStrength
    Private Function cBDRS_IRC2010_SteelICompStrength_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompStrength.GetCapacityParam
        ' The private name here is never seen by callers; the Implements clause alone binds it to
        ' the interface member.
        cBDRS_IRC2010_SteelICompStrength_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Renaming the interface member means changing only the Implements clause, not this private
    ''' name or any callers.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelICompStrength_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompStrength.SetCapacityParam
        cBDRS_IRC2010_SteelICompStrength_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelICompStrength

Friend Class wBDRS_IRC2010_SteelUCompConstructibility
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompConstructibility)
    Implements cBDRS_IRC2010_SteelUCompConstructibility

    ''' <summary>
    ''' Constructor taking the inner object for the U-composite constructibility adapter.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel form; its behaviour comes entirely from the base.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelUCompConstructibility
    Private Function cBDRS_IRC2010_SteelUCompConstructibility_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibility.GetCapacityParam
        ' Returns the inner status unchanged, and fills Value through the ByRef parameter.
        cBDRS_IRC2010_SteelUCompConstructibility_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Forwards the new value; the adapter itself keeps nothing, so repeating the same set simply
    ''' reaches the inner object twice.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelUCompConstructibility_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibility.SetCapacityParam
        cBDRS_IRC2010_SteelUCompConstructibility_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelUCompConstructibility

Friend Class wBDRS_IRC2010_SteelUCompConstructibilityNonStgd
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompConstructibilityNonStgd)
    Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd

    ''' <summary>
    ''' Object constructor; like its I-composite counterpart, this class exposes demand members as
    ''' well.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelUCompConstructibilityNonStgd
    Private Function cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.GetCapacityParam
        ' Capacity getter, forwarded with the same argument order.
        cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' DemandName is passed between RequestName and Item, mirroring the interface signature; the
    ''' inner method must accept the same order.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.GetDemandParam
        cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    ''' <summary>
    ''' Capacity setter; Value is by value, so the caller's variable cannot change.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.SetCapacityParam
        cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Demand setter; its Integer result comes straight from ObjInner.SetDemandParam.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.SetDemandParam
        cBDRS_IRC2010_SteelUCompConstructibilityNonStgd_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelUCompConstructibilityNonStgd

Friend Class wBDRS_IRC2010_SteelUCompRebar
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompRebar)
    Implements cBDRS_IRC2010_SteelUCompRebar

    ''' <summary>
    ''' Constructor that passes the inner object to the base.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Constructor that passes the channel name to the base.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelUCompRebar
    Private Function cBDRS_IRC2010_SteelUCompRebar_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompRebar.GetCapacityParam
        ' Value is written by the inner object and reaches the caller by reference.
        cBDRS_IRC2010_SteelUCompRebar_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Any exception from the inner setter propagates, because this method has no handler.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelUCompRebar_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompRebar.SetCapacityParam
        cBDRS_IRC2010_SteelUCompRebar_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelUCompRebar

Friend Class wBDRS_IRC2010_SteelUCompService
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompService)
    Implements cBDRS_IRC2010_SteelUCompService

    ''' <summary>
    ''' Object-argument constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' String-argument constructor; a literal Nothing chooses this overload.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelUCompService
    Private Function cBDRS_IRC2010_SteelUCompService_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompService.GetCapacityParam
        ' The getter adds no default: if the inner object leaves Value untouched, the caller keeps
        ' the value it passed in.
        cBDRS_IRC2010_SteelUCompService_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Forwards the setter call one-to-one.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelUCompService_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompService.SetCapacityParam
        cBDRS_IRC2010_SteelUCompService_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelUCompService

Friend Class wBDRS_IRC2010_SteelUCompStrength
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompStrength)
    Implements cBDRS_IRC2010_SteelUCompStrength

    ''' <summary>
    ''' Constructor taking the inner object.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Constructor taking a channel name.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2010_SteelUCompStrength
    Private Function cBDRS_IRC2010_SteelUCompStrength_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompStrength.GetCapacityParam
        ' Forwards the capacity request, and the inner return code becomes this method's result.
        cBDRS_IRC2010_SteelUCompStrength_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Forwards the capacity value unchanged.
    ''' </summary>
    Private Function cBDRS_IRC2010_SteelUCompStrength_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompStrength.SetCapacityParam
        cBDRS_IRC2010_SteelUCompStrength_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2010_SteelUCompStrength

Friend Class wBDRS_IRC2011_CBox2Flex
    Inherits cWrapper(Of cBDRS_IRC2011_CBox2Flex)
    Implements cBDRS_IRC2011_CBox2Flex

    ''' <summary>
    ''' Object constructor for the CBox2Flex adapter.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_CBox2Flex
    Private Function cBDRS_IRC2011_CBox2Flex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Flex.GetCapacityParam
        ' Numeric getter only; unlike the shear adapters, this interface has no string variant.
        cBDRS_IRC2011_CBox2Flex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Forwards the numeric setter.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBox2Flex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Flex.SetCapacityParam
        cBDRS_IRC2011_CBox2Flex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_CBox2Flex

Friend Class wBDRS_IRC2011_CBox2Shr
    Inherits cWrapper(Of cBDRS_IRC2011_CBox2Shr)
    Implements cBDRS_IRC2011_CBox2Shr

    ''' <summary>
    ''' Object constructor; this adapter also carries string-valued capacity members.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_CBox2Shr
    Private Function cBDRS_IRC2011_CBox2Shr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Shr.GetCapacityParam
        ' Numeric getter, forwarded by reference like the others.
        cBDRS_IRC2011_CBox2Shr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String getter: Value is a ByRef String, so whatever string the inner object leaves in it,
    ''' Nothing included, becomes the caller's.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBox2Shr_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_CBox2Shr.GetCapacityParamString
        cBDRS_IRC2011_CBox2Shr_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter; it is distinct from the string setter below, and VB chooses between them
    ''' only through the interface member called.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBox2Shr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Shr.SetCapacityParam
        cBDRS_IRC2011_CBox2Shr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String setter: Value is ByVal, so the inner object cannot reassign the caller's string
    ''' variable, and the string reaches it without trimming.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBox2Shr_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_CBox2Shr.SetCapacityParamString
        cBDRS_IRC2011_CBox2Shr_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_CBox2Shr

Friend Class wBDRS_IRC2011_CBox2Str
    Inherits cWrapper(Of cBDRS_IRC2011_CBox2Str)
    Implements cBDRS_IRC2011_CBox2Str

    ''' <summary>
    ''' Object constructor for CBox2Str.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_CBox2Str
    Private Function cBDRS_IRC2011_CBox2Str_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Str.GetCapacityParam
        ' Getter forwarded unchanged.
        cBDRS_IRC2011_CBox2Str_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter forwarded unchanged.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBox2Str_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Str.SetCapacityParam
        cBDRS_IRC2011_CBox2Str_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_CBox2Str

Friend Class wBDRS_IRC2011_CBoxFlex
    Inherits cWrapper(Of cBDRS_IRC2011_CBoxFlex)
    Implements cBDRS_IRC2011_CBoxFlex

    ''' <summary>
    ''' Inner-object constructor for CBoxFlex.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for CBoxFlex.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_CBoxFlex
    Private Function cBDRS_IRC2011_CBoxFlex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBoxFlex.GetCapacityParam
        ' Value is returned to the caller by reference.
        cBDRS_IRC2011_CBoxFlex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The Double goes through without range checks; negative or NaN values reach the inner object
    ''' as given.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBoxFlex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBoxFlex.SetCapacityParam
        cBDRS_IRC2011_CBoxFlex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_CBoxFlex

Friend Class wBDRS_IRC2011_CBoxShr
    Inherits cWrapper(Of cBDRS_IRC2011_CBoxShr)
    Implements cBDRS_IRC2011_CBoxShr

    ''' <summary>
    ''' Object constructor; like CBox2Shr, CBoxShr has string members too.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_CBoxShr
    Private Function cBDRS_IRC2011_CBoxShr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBoxShr.GetCapacityParam
        ' Numeric getter.
        cBDRS_IRC2011_CBoxShr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The string getter writes into the caller's String by reference.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBoxShr_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_CBoxShr.GetCapacityParamString
        cBDRS_IRC2011_CBoxShr_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBoxShr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBoxShr.SetCapacityParam
        cBDRS_IRC2011_CBoxShr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The string setter passes an empty string or Nothing on as received; nothing is checked here.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBoxShr_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_CBoxShr.SetCapacityParamString
        cBDRS_IRC2011_CBoxShr_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_CBoxShr

Friend Class wBDRS_IRC2011_CBoxStr
    Inherits cWrapper(Of cBDRS_IRC2011_CBoxStr)
    Implements cBDRS_IRC2011_CBoxStr

    ''' <summary>
    ''' Object constructor for CBoxStr.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for CBoxStr.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_CBoxStr
    Private Function cBDRS_IRC2011_CBoxStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBoxStr.GetCapacityParam
        ' Getter; the result is the inner return code.
        cBDRS_IRC2011_CBoxStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter; the result is the inner return code.
    ''' </summary>
    Private Function cBDRS_IRC2011_CBoxStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBoxStr.SetCapacityParam
        cBDRS_IRC2011_CBoxStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_CBoxStr

Friend Class wBDRS_IRC2011_PCCompFlex
    Inherits cWrapper(Of cBDRS_IRC2011_PCCompFlex)
    Implements cBDRS_IRC2011_PCCompFlex

    ''' <summary>
    ''' Object constructor for PCCompFlex.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_PCCompFlex
    Private Function cBDRS_IRC2011_PCCompFlex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_PCCompFlex.GetCapacityParam
        ' Numeric getter, forwarded.
        cBDRS_IRC2011_PCCompFlex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter, forwarded.
    ''' </summary>
    Private Function cBDRS_IRC2011_PCCompFlex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_PCCompFlex.SetCapacityParam
        cBDRS_IRC2011_PCCompFlex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_PCCompFlex

Friend Class wBDRS_IRC2011_PCCompShr
    Inherits cWrapper(Of cBDRS_IRC2011_PCCompShr)
    Implements cBDRS_IRC2011_PCCompShr

    ''' <summary>
    ''' Object constructor; PCCompShr has both numeric and string members.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_PCCompShr
    Private Function cBDRS_IRC2011_PCCompShr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_PCCompShr.GetCapacityParam
        ' Numeric getter.
        cBDRS_IRC2011_PCCompShr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The string getter returns its text through the ByRef Value parameter, with the status as the
    ''' function result.
    ''' </summary>
    Private Function cBDRS_IRC2011_PCCompShr_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_PCCompShr.GetCapacityParamString
        cBDRS_IRC2011_PCCompShr_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter.
    ''' </summary>
    Private Function cBDRS_IRC2011_PCCompShr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_PCCompShr.SetCapacityParam
        cBDRS_IRC2011_PCCompShr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String setter; the caller's string is read but never replaced.
    ''' </summary>
    Private Function cBDRS_IRC2011_PCCompShr_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_PCCompShr.SetCapacityParamString
        cBDRS_IRC2011_PCCompShr_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_PCCompShr

Friend Class wBDRS_IRC2011_PCCompStr
    Inherits cWrapper(Of cBDRS_IRC2011_PCCompStr)
    Implements cBDRS_IRC2011_PCCompStr

    ''' <summary>
    ''' Object constructor for PCCompStr.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for PCCompStr.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_IRC2011_PCCompStr
    Private Function cBDRS_IRC2011_PCCompStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_PCCompStr.GetCapacityParam
        ' Getter forwarded with Value by reference.
        cBDRS_IRC2011_PCCompStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter forwarded with Value by value.
    ''' </summary>
    Private Function cBDRS_IRC2011_PCCompStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_PCCompStr.SetCapacityParam
        cBDRS_IRC2011_PCCompStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_IRC2011_PCCompStr

Friend Class wBDRS_CJ_D62_04_CBoxCrkStr
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxCrkStr)
    Implements cBDRS_CJ_D62_04_CBoxCrkStr

    ''' <summary>
    ''' Object constructor; this adapter forwards demand members as well as capacity ones.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_CJ_D62_04_CBoxCrkStr
    Private Function cBDRS_CJ_D62_04_CBoxCrkStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.GetCapacityParam
        ' Capacity getter.
        cBDRS_CJ_D62_04_CBoxCrkStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The demand getter forwards DemandName in second position; Value comes back by reference.
    ''' </summary>
    Private Function cBDRS_CJ_D62_04_CBoxCrkStr_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.GetDemandParam
        cBDRS_CJ_D62_04_CBoxCrkStr_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    ''' <summary>
    ''' Capacity setter.
    ''' </summary>
    Private Function cBDRS_CJ_D62_04_CBoxCrkStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.SetCapacityParam
        cBDRS_CJ_D62_04_CBoxCrkStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The demand setter passes all four arguments through by position.
    ''' </summary>
    Private Function cBDRS_CJ_D62_04_CBoxCrkStr_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.SetDemandParam
        cBDRS_CJ_D62_04_CBoxCrkStr_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
End Class

' End of interface cBDRS_CJ_D62_04_CBoxCrkStr

Friend Class wBDRS_CJ_D62_04_CBoxStress
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxStress)
    Implements cBDRS_CJ_D62_04_CBoxStress

    ''' <summary>
    ''' Object constructor for CBoxStress, which also has demand members.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_CJ_D62_04_CBoxStress
    Private Function cBDRS_CJ_D62_04_CBoxStress_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.GetCapacityParam
        ' Capacity getter.
        cBDRS_CJ_D62_04_CBoxStress_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The demand getter takes the same argument layout as the CBoxCrkStr demand getter above.
    ''' </summary>
    Private Function cBDRS_CJ_D62_04_CBoxStress_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.GetDemandParam
        cBDRS_CJ_D62_04_CBoxStress_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    ''' <summary>
    ''' Capacity setter.
    ''' </summary>
    Private Function cBDRS_CJ_D62_04_CBoxStress_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.SetCapacityParam
        cBDRS_CJ_D62_04_CBoxStress_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Demand setter; the inner result is returned as is.
    ''' </summary>
    Private Function cBDRS_CJ_D62_04_CBoxStress_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.SetDemandParam
        cBDRS_CJ_D62_04_CBoxStress_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
End Class

' End of interface cBDRS_CJ_D62_04_CBoxStress

Friend Class wBDRS_RussianSNiP_CBox2Flexure
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBox2Flexure)
    Implements cBDRS_RussianSNiP_CBox2Flexure

    ''' <summary>
    ''' Object constructor for CBox2Flexure.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_CBox2Flexure
    Private Function cBDRS_RussianSNiP_CBox2Flexure_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Flexure.GetCapacityParam
        ' Getter forwarded unchanged.
        cBDRS_RussianSNiP_CBox2Flexure_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter forwarded unchanged.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBox2Flexure_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Flexure.SetCapacityParam
        cBDRS_RussianSNiP_CBox2Flexure_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_CBox2Flexure

Friend Class wBDRS_RussianSNiP_CBox2Shear
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBox2Shear)
    Implements cBDRS_RussianSNiP_CBox2Shear

    ''' <summary>
    ''' Object constructor; CBox2Shear carries string members too.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_CBox2Shear
    Private Function cBDRS_RussianSNiP_CBox2Shear_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.GetCapacityParam
        ' Numeric getter.
        cBDRS_RussianSNiP_CBox2Shear_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String getter, with the result string written back by reference.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBox2Shear_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.GetCapacityParamString
        cBDRS_RussianSNiP_CBox2Shear_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBox2Shear_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.SetCapacityParam
        cBDRS_RussianSNiP_CBox2Shear_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String setter, passed by value.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBox2Shear_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.SetCapacityParamString
        cBDRS_RussianSNiP_CBox2Shear_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_CBox2Shear

Friend Class wBDRS_RussianSNiP_CBox2Stress
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBox2Stress)
    Implements cBDRS_RussianSNiP_CBox2Stress

    ''' <summary>
    ''' Object constructor for CBox2Stress.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for CBox2Stress.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_CBox2Stress
    Private Function cBDRS_RussianSNiP_CBox2Stress_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Stress.GetCapacityParam
        ' Getter; the status comes from the inner object.
        cBDRS_RussianSNiP_CBox2Stress_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter; the status comes from the inner object.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBox2Stress_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Stress.SetCapacityParam
        cBDRS_RussianSNiP_CBox2Stress_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_CBox2Stress

Friend Class wBDRS_RussianSNiP_CBoxFlexure
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBoxFlexure)
    Implements cBDRS_RussianSNiP_CBoxFlexure

    ''' <summary>
    ''' Object constructor for CBoxFlexure.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for CBoxFlexure.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_CBoxFlexure
    Private Function cBDRS_RussianSNiP_CBoxFlexure_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxFlexure.GetCapacityParam
        ' Numeric getter forwarded.
        cBDRS_RussianSNiP_CBoxFlexure_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter forwarded.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBoxFlexure_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxFlexure.SetCapacityParam
        cBDRS_RussianSNiP_CBoxFlexure_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_CBoxFlexure

Friend Class wBDRS_RussianSNiP_CBoxShear
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBoxShear)
    Implements cBDRS_RussianSNiP_CBoxShear

    ''' <summary>
    ''' Object constructor; CBoxShear has numeric and string members.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_CBoxShear
    Private Function cBDRS_RussianSNiP_CBoxShear_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxShear.GetCapacityParam
        ' Numeric getter.
        cBDRS_RussianSNiP_CBoxShear_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String getter, filled by reference.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBoxShear_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_RussianSNiP_CBoxShear.GetCapacityParamString
        cBDRS_RussianSNiP_CBoxShear_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBoxShear_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxShear.SetCapacityParam
        cBDRS_RussianSNiP_CBoxShear_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String setter; Value is forwarded as given.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBoxShear_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_RussianSNiP_CBoxShear.SetCapacityParamString
        cBDRS_RussianSNiP_CBoxShear_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_CBoxShear

Friend Class wBDRS_RussianSNiP_CBoxStress
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBoxStress)
    Implements cBDRS_RussianSNiP_CBoxStress

    ''' <summary>
    ''' Object constructor for CBoxStress.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for CBoxStress.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_CBoxStress
    Private Function cBDRS_RussianSNiP_CBoxStress_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxStress.GetCapacityParam
        ' Getter forwarded.
        cBDRS_RussianSNiP_CBoxStress_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter forwarded.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_CBoxStress_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxStress.SetCapacityParam
        cBDRS_RussianSNiP_CBoxStress_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_CBoxStress

Friend Class wBDRS_RussianSNiP_PCCompFlexure
    Inherits cWrapper(Of cBDRS_RussianSNiP_PCCompFlexure)
    Implements cBDRS_RussianSNiP_PCCompFlexure

    ''' <summary>
    ''' Object constructor for PCCompFlexure.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel constructor for PCCompFlexure.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_PCCompFlexure
    Private Function cBDRS_RussianSNiP_PCCompFlexure_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompFlexure.GetCapacityParam
        ' Getter; Value is written back by reference.
        cBDRS_RussianSNiP_PCCompFlexure_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Setter; Value is passed by value.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_PCCompFlexure_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompFlexure.SetCapacityParam
        cBDRS_RussianSNiP_PCCompFlexure_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_PCCompFlexure

Friend Class wBDRS_RussianSNiP_PCCompShear
    Inherits cWrapper(Of cBDRS_RussianSNiP_PCCompShear)
    Implements cBDRS_RussianSNiP_PCCompShear

    ''' <summary>
    ''' Object constructor; PCCompShear, the last adapter, also has string members.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' start of interface cBDRS_RussianSNiP_PCCompShear
    Private Function cBDRS_RussianSNiP_PCCompShear_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompShear.GetCapacityParam
        ' Numeric getter.
        cBDRS_RussianSNiP_PCCompShear_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String getter; the caller's String receives what the inner object sets.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_PCCompShear_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_RussianSNiP_PCCompShear.GetCapacityParamString
        cBDRS_RussianSNiP_PCCompShear_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Numeric setter.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_PCCompShear_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompShear.SetCapacityParam
        cBDRS_RussianSNiP_PCCompShear_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' String setter; the inner Integer result is this method's result.
    ''' </summary>
    Private Function cBDRS_RussianSNiP_PCCompShear_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_RussianSNiP_PCCompShear.SetCapacityParamString
        cBDRS_RussianSNiP_PCCompShear_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
End Class

' End of interface cBDRS_RussianSNiP_PCCompShear
