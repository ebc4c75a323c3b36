''' <summary>
''' Adapts each bridge design request interface to an inner object by forwarding. Every class here
''' inherits cWrapper over the interface it also implements. Each Function passes its arguments, in
''' the same order, to the same-named member of ObjInner and returns that call's Integer unchanged.
''' The members are Private, so callers can reach them only through the interface type. Each
''' constructor hands its inner object and version straight to the cWrapper base, where ObjInner
''' comes from. wBridgeDesignRequest also builds child wrappers for Superstructure, Member and
''' Substructure on first read and keeps them for later reads.
''' </summary>
Friend Class wBDRS_IRC2011_CBoxStr
    Inherits cWrapper(Of cBDRS_IRC2011_CBoxStr)
    Implements cBDRS_IRC2011_CBoxStr

    ''' <summary>
    ''' Reads a numeric parameter keyed by RequestName and Item. The caller's Value variable goes
    ''' straight into the inner call, so whatever the inner object writes there reaches the caller.
    ''' The Integer it returns is passed back untouched.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBoxStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Writes Value into the same RequestName/Item slot that GetCapacityParam reads. Nothing here
    ''' checks the name or the index. Any rejection of an unknown request or an out-of-range Item
    ''' can only show up in the inner object's return code.
    ''' </summary>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBoxStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    ''' <summary>
    ''' Takes the inner object as Object and the version as Double and hands both to cWrapper
    ''' unchanged. No other state is set here, because every member of this class works only through
    ''' ObjInner from the base.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Follows the same forwarding shape for cBDRS_IRC2011_ConcSlabFlex and exposes only the numeric
''' Get/Set pair, so this interface has no String-valued parameters to pass through.
''' </summary>
Friend Class wBDRS_IRC2011_ConcSlabFlex
    Inherits cWrapper(Of cBDRS_IRC2011_ConcSlabFlex)
    Implements cBDRS_IRC2011_ConcSlabFlex

    ''' <summary>
    ''' The argument order RequestName, Item, Value matches the inner call exactly. Reordering
    ''' either side would send the index where the name is expected.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_ConcSlabFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' The Integer returned comes only from the inner SetCapacityParam. This wrapper adds no status
    ''' of its own.
    ''' </summary>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_ConcSlabFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    ''' <summary>
    ''' Same base hand-off as every other wrapper here: objInner and version go to cWrapper and
    ''' nothing else is stored.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Besides the numeric pair, this wrapper forwards a String-valued pair. Text parameters travel
''' through GetCapacityParamString/SetCapacityParamString, while numbers use the Double pair. Both
''' pairs are keyed by RequestName and Item.
''' </summary>
Friend Class wBDRS_IRC2011_ConcSlabShr
    Inherits cWrapper(Of cBDRS_IRC2011_ConcSlabShr)
    Implements cBDRS_IRC2011_ConcSlabShr

    ''' <summary>
    ''' Numeric read for this interface. Value is filled only by what the inner call writes back to
    ''' it.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_ConcSlabShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String counterpart of GetCapacityParam. Value is ByRef here too, so the text the inner call
    ''' writes back is what the caller receives. The wrapper does no conversion between the String
    ''' and Double forms.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_ConcSlabShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Numeric write into the RequestName/Item slot. It is forwarded as is, with no range check in
    ''' this layer.
    ''' </summary>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_ConcSlabShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write. The Value text is forwarded verbatim, so any parsing or validation of it
    ''' happens only in the inner object.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_ConcSlabShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_IRC2011_ConcSlabStr. Like the flexure wrapper, it has only the numeric Get/Set
''' pair.
''' </summary>
Friend Class wBDRS_IRC2011_ConcSlabStr
    Inherits cWrapper(Of cBDRS_IRC2011_ConcSlabStr)
    Implements cBDRS_IRC2011_ConcSlabStr

    ''' <summary>
    ''' Forwards the numeric read and returns the inner Integer unchanged.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_ConcSlabStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Forwards the numeric write. Value is ByVal, so nothing flows back to the caller except the
    ''' Integer result.
    ''' </summary>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_ConcSlabStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_IRC2011_ConcTBeamFlex, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_IRC2011_ConcTBeamFlex
    Inherits cWrapper(Of cBDRS_IRC2011_ConcTBeamFlex)
    Implements cBDRS_IRC2011_ConcTBeamFlex

    ''' <summary>
    ''' The caller's Value is filled by the inner read through the ByRef pass-through.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_ConcTBeamFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Forwards the write with RequestName, Item and Value in their declared order.
    ''' </summary>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_ConcTBeamFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_IRC2011_ConcTBeamShr. Like the slab shear wrapper, it carries both the Double
''' pair and the String pair.
''' </summary>
Friend Class wBDRS_IRC2011_ConcTBeamShr
    Inherits cWrapper(Of cBDRS_IRC2011_ConcTBeamShr)
    Implements cBDRS_IRC2011_ConcTBeamShr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_ConcTBeamShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String read. Value is ByRef, so the inner call's text reaches the caller directly.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_ConcTBeamShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_ConcTBeamShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write, forwarded without change.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_ConcTBeamShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_IRC2011_ConcTBeamStr, exposing the numeric pair alone.
''' </summary>
Friend Class wBDRS_IRC2011_ConcTBeamStr
    Inherits cWrapper(Of cBDRS_IRC2011_ConcTBeamStr)
    Implements cBDRS_IRC2011_ConcTBeamStr

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_ConcTBeamStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_ConcTBeamStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_IRC2011_PCCompFlex, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_IRC2011_PCCompFlex
    Inherits cWrapper(Of cBDRS_IRC2011_PCCompFlex)
    Implements cBDRS_IRC2011_PCCompFlex

    ''' <summary>
    ''' Forwards the numeric read. Value comes back through the ByRef parameter.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_PCCompFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_PCCompFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_IRC2011_PCCompShr, which adds the String-valued pair to the numeric one.
''' </summary>
Friend Class wBDRS_IRC2011_PCCompShr
    Inherits cWrapper(Of cBDRS_IRC2011_PCCompShr)
    Implements cBDRS_IRC2011_PCCompShr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_PCCompShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String read for this interface, forwarded with the same key order as the numeric read.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_PCCompShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_PCCompShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write for this interface. The Integer result is the inner call's.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_PCCompShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_IRC2011_PCCompStr, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_IRC2011_PCCompStr
    Inherits cWrapper(Of cBDRS_IRC2011_PCCompStr)
    Implements cBDRS_IRC2011_PCCompStr

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_PCCompStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_PCCompStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' This wrapper and the next one add demand parameters next to the capacity pair. Demand values are
''' keyed by a DemandName as well as RequestName and Item.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxCrkStr
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxCrkStr)
    Implements cBDRS_CJ_D62_04_CBoxCrkStr

    ''' <summary>
    ''' Capacity read, keyed only by RequestName and Item, unlike the demand read below.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' DemandName sits between RequestName and Item in both the wrapper signature and the inner
    ''' call. Both are Strings, so swapping them would still compile but would send the wrong name
    ''' to each parameter.
    ''' </summary>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Demand write with the same three-part key as GetDemandParam, so a value written here is
    ''' addressed the same way it is later read.
    ''' </summary>
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkStr.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_CJ_D62_04_CBoxStress. It has the same four members as the wrapper above:
''' capacity and demand, each with Get and Set.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxStress
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxStress)
    Implements cBDRS_CJ_D62_04_CBoxStress

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Demand read. Value comes back ByRef, and the Integer result is the inner call's.
    ''' </summary>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Demand write, forwarded with the RequestName, DemandName, Item order unchanged.
    ''' </summary>
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxStress.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_NZTA_BM_PCCompFlex, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_NZTA_BM_PCCompFlex
    Inherits cWrapper(Of cBDRS_NZTA_BM_PCCompFlex)
    Implements cBDRS_NZTA_BM_PCCompFlex

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_NZTA_BM_PCCompFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_NZTA_BM_PCCompFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_NZTA_BM_PCCompShear, carrying both the Double pair and the String pair.
''' </summary>
Friend Class wBDRS_NZTA_BM_PCCompShear
    Inherits cWrapper(Of cBDRS_NZTA_BM_PCCompShear)
    Implements cBDRS_NZTA_BM_PCCompShear

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_NZTA_BM_PCCompShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String read, forwarded with Value ByRef so the inner text reaches the caller.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_NZTA_BM_PCCompShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_NZTA_BM_PCCompShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write, forwarded verbatim.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_NZTA_BM_PCCompShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_NZTA_BM_PCCompStress, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_NZTA_BM_PCCompStress
    Inherits cWrapper(Of cBDRS_NZTA_BM_PCCompStress)
    Implements cBDRS_NZTA_BM_PCCompStress

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_NZTA_BM_PCCompStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_NZTA_BM_PCCompStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_NZTA_BM_PCSuperTFlex, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_NZTA_BM_PCSuperTFlex
    Inherits cWrapper(Of cBDRS_NZTA_BM_PCSuperTFlex)
    Implements cBDRS_NZTA_BM_PCSuperTFlex

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_NZTA_BM_PCSuperTFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_NZTA_BM_PCSuperTFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_NZTA_BM_PCSuperTShear, carrying both the Double pair and the String pair.
''' </summary>
Friend Class wBDRS_NZTA_BM_PCSuperTShear
    Inherits cWrapper(Of cBDRS_NZTA_BM_PCSuperTShear)
    Implements cBDRS_NZTA_BM_PCSuperTShear

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_NZTA_BM_PCSuperTShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String read for this interface.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_NZTA_BM_PCSuperTShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_NZTA_BM_PCSuperTShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write for this interface. Value is ByVal, so only the Integer comes back.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_NZTA_BM_PCSuperTShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_NZTA_BM_PCSuperTStress, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_NZTA_BM_PCSuperTStress
    Inherits cWrapper(Of cBDRS_NZTA_BM_PCSuperTStress)
    Implements cBDRS_NZTA_BM_PCSuperTStress

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_NZTA_BM_PCSuperTStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_NZTA_BM_PCSuperTStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_CBox2Flexure, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_RussianSNiP_CBox2Flexure
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBox2Flexure)
    Implements cBDRS_RussianSNiP_CBox2Flexure

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Flexure.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Flexure.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_CBox2Shear, carrying both the Double pair and the String pair.
''' </summary>
Friend Class wBDRS_RussianSNiP_CBox2Shear
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBox2Shear)
    Implements cBDRS_RussianSNiP_CBox2Shear

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String read for this interface, with Value passed ByRef.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write for this interface.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_RussianSNiP_CBox2Shear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_CBox2Stress, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_RussianSNiP_CBox2Stress
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBox2Stress)
    Implements cBDRS_RussianSNiP_CBox2Stress

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Stress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBox2Stress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_CBoxFlexure, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_RussianSNiP_CBoxFlexure
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBoxFlexure)
    Implements cBDRS_RussianSNiP_CBoxFlexure

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxFlexure.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxFlexure.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_CBoxShear, carrying both the Double pair and the String pair.
''' </summary>
Friend Class wBDRS_RussianSNiP_CBoxShear
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBoxShear)
    Implements cBDRS_RussianSNiP_CBoxShear

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String read for this interface.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_RussianSNiP_CBoxShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write for this interface.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_RussianSNiP_CBoxShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_CBoxStress, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_RussianSNiP_CBoxStress
    Inherits cWrapper(Of cBDRS_RussianSNiP_CBoxStress)
    Implements cBDRS_RussianSNiP_CBoxStress

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_CBoxStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_PCCompFlexure, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_RussianSNiP_PCCompFlexure
    Inherits cWrapper(Of cBDRS_RussianSNiP_PCCompFlexure)
    Implements cBDRS_RussianSNiP_PCCompFlexure

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompFlexure.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompFlexure.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_PCCompShear, carrying both the Double pair and the String pair.
''' </summary>
Friend Class wBDRS_RussianSNiP_PCCompShear
    Inherits cWrapper(Of cBDRS_RussianSNiP_PCCompShear)
    Implements cBDRS_RussianSNiP_PCCompShear

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String read for this interface.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_RussianSNiP_PCCompShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' String write for this interface.
    ''' </summary>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_RussianSNiP_PCCompShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Wrapper for cBDRS_RussianSNiP_PCCompStress, with the numeric Get/Set pair only.
''' </summary>
Friend Class wBDRS_RussianSNiP_PCCompStress
    Inherits cWrapper(Of cBDRS_RussianSNiP_PCCompStress)
    Implements cBDRS_RussianSNiP_PCCompStress

    ''' <summary>
    ''' Forwards the numeric read for this interface.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
#Region " Constructor "
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
''' <summary>
''' Top-level wrapper for the request collection. Its Functions forward name-keyed operations, such
''' as add, rename, count, delete, notes and bridge object, to ObjInner. Its three read-only
''' properties hand out child wrappers that are created once and then reused.
''' </summary>
Friend Class wBridgeDesignRequest
    Inherits cWrapper(Of cBridgeDesignRequest)
    Implements cBridgeDesignRequest

    ''' <summary>
    ''' Passes the new request's name and its Integer RequestType to the inner Add. The wrapper does
    ''' not check the type value or whether the name already exists.
    ''' </summary>
    Private Function Add(ByVal RequestName As String, ByVal RequestType As Integer) As Integer Implements cBridgeDesignRequest.Add
        Return ObjInner.Add(RequestName, RequestType)
    End Function
    ''' <summary>
    ''' Renames by forwarding the old and new names in that order. Swapping them would ask the inner
    ''' object to rename a request that may not exist.
    ''' </summary>
    Private Function ChangeName(ByVal RequestName As String, ByVal NewRequestName As String) As Integer Implements cBridgeDesignRequest.ChangeName
        Return ObjInner.ChangeName(RequestName, NewRequestName)
    End Function
    ''' <summary>
    ''' When the caller omits RequestType, the Optional default of 0 is what gets forwarded. The
    ''' wrapper never interprets the value itself.
    ''' </summary>
    Private Function Count(Optional ByVal RequestType As Integer = 0) As Integer Implements cBridgeDesignRequest.Count
        Return ObjInner.Count(RequestType)
    End Function
    Private Function Delete(ByVal RequestName As String) As Integer Implements cBridgeDesignRequest.Delete
        Return ObjInner.Delete(RequestName)
    End Function
    ''' <summary>
    ''' ObjectName is ByRef, so the name the inner call writes back for this request is what the
    ''' caller sees.
    ''' </summary>
    Private Function GetBridgeObject(ByVal RequestName As String, ByRef ObjectName As String) As Integer Implements cBridgeDesignRequest.GetBridgeObject
        Return ObjInner.GetBridgeObject(RequestName, ObjectName)
    End Function
    ''' <summary>
    ''' NumberNames and the RequestName array are both ByRef. The inner call can set the count and
    ''' supply or replace the array the caller holds. RequestType defaults to 0 when omitted, the
    ''' same as in Count.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef RequestName() As String, Optional ByVal RequestType As Integer = 0) As Integer Implements cBridgeDesignRequest.GetNameList
        Return ObjInner.GetNameList(NumberNames, RequestName, RequestType)
    End Function
    Private Function GetNote(ByVal RequestName As String, ByRef Note As String) As Integer Implements cBridgeDesignRequest.GetNote
        Return ObjInner.GetNote(RequestName, Note)
    End Function
    ''' <summary>
    ''' The request's Integer type is returned through the ByRef RequestType, alongside the status
    ''' Integer.
    ''' </summary>
    Private Function GetRequestType(ByVal RequestName As String, ByRef RequestType As Integer) As Integer Implements cBridgeDesignRequest.GetRequestType
        Return ObjInner.GetRequestType(RequestName, RequestType)
    End Function
    ''' <summary>
    ''' Links the request to ObjectName by forwarding both Strings unchanged.
    ''' </summary>
    Private Function SetBridgeObject(ByVal RequestName As String, ByVal ObjectName As String) As Integer Implements cBridgeDesignRequest.SetBridgeObject
        Return ObjInner.SetBridgeObject(RequestName, ObjectName)
    End Function
    Private Function SetNote(ByVal RequestName As String, ByVal Note As String) As Integer Implements cBridgeDesignRequest.SetNote
        Return ObjInner.SetNote(RequestName, Note)
    End Function
    ''' <summary>
    ''' Cache for the superstructure child wrapper. It stays Nothing until Superstructure is first
    ''' read and holds that one instance after that.
    ''' </summary>
    Private m_Superstructure As wBridgeDesignRequestSuper
    ''' <summary>
    ''' Exposed as the interface type. Callers get the cached wrapper and never the inner object
    ''' itself.
    ''' </summary>
    Private ReadOnly Property Superstructure() As cBridgeDesignRequestSuper Implements cBridgeDesignRequest.Superstructure
        Get
            ' This check means the inner property lookup and the wrapper construction happen only
            ' on the first read. Every later read returns the same instance, so the child keeps
            ' its own cached state across reads.
            If m_Superstructure Is Nothing Then
                ' The lambda selects the inner object's Superstructure. Whatever SafeProp returns
                ' becomes the child's inner object. The child is given OAPIVersionNumberGUI as its
                ' version, not a value taken from this class's constructor.
                m_Superstructure = New wBridgeDesignRequestSuper(SafeProp(Function(t) t.Superstructure), OAPIVersionNumberGUI)
            End If
            Return m_Superstructure
        End Get
    End Property
    ''' <summary>
    ''' Cache for the member child wrapper. It is filled on the first read of Member.
    ''' </summary>
    Private m_Member As wBridgeDesignRequestMember
    Private ReadOnly Property Member() As cBridgeDesignRequestMember Implements cBridgeDesignRequest.Member
        Get
            ' Same create-once rule as Superstructure: the inner Member is fetched only when the
            ' cache is still Nothing.
            If m_Member Is Nothing Then
                ' Builds the member wrapper around whatever SafeProp returns for t.Member, using
                ' OAPIVersionNumberGUI as its version.
                m_Member = New wBridgeDesignRequestMember(SafeProp(Function(t) t.Member), OAPIVersionNumberGUI)
            End If
            Return m_Member
        End Get
    End Property
    ''' <summary>
    ''' Cache for the substructure child wrapper. It is filled on the first read of Substructure.
    ''' </summary>
    Private m_Substructure As wBridgeDesignRequestSubstr
    Private ReadOnly Property Substructure() As cBridgeDesignRequestSubstr Implements cBridgeDesignRequest.Substructure
        Get
            ' The inner Substructure is fetched and wrapped only once. Later reads reuse the
            ' cached wrapper.
            If m_Substructure Is Nothing Then
                ' Wraps whatever SafeProp returns for t.Substructure, passing OAPIVersionNumberGUI
                ' as the version, the same as the other two children.
                m_Substructure = New wBridgeDesignRequestSubstr(SafeProp(Function(t) t.Substructure), OAPIVersionNumberGUI)
            End If
            Return m_Substructure
        End Get
    End Property
#Region " Constructor "
    ''' <summary>
    ''' Forwards both arguments to cWrapper. The three child caches start as Nothing and are filled
    ''' only by their property getters.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
#End Region
End Class
