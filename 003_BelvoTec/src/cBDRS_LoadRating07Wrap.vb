' Each class here adapts an inner object to one interface by forwarding every interface member,
' with the same arguments in the same order, to the same-named member reached through ObjInner,
' and returning that call's Integer result unchanged. A caller holds the interface and calls a
' Private implementing method, and control passes straight to the inner object; no class adds
' checks, defaults or state of its own. Each constructor only hands objInner and a version number
' to cWrapper, so whatever that number means is decided there. Getters pass Value ByRef so that a
' value the inner member writes can reach the caller, while setters pass it ByVal. Option Strict
' Off allows late binding and implicit narrowing conversions, so where ObjInner is used
' late-bound, a wrong member name or argument type appears only at run time.
Option Strict Off
Option Explicit On
''' <summary>
''' The cWrapper type argument and the Implements clause both name cBDRS_AA_L_07_SUCompFatig, and
''' they must keep naming the same interface so that the base is typed for what this class exposes.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompFatig
	Inherits cWrapper(Of cBDRS_AA_L_07_SUCompFatig)
	Implements cBDRS_AA_L_07_SUCompFatig
	
	''' <summary>
	''' Value is passed on as a ByRef argument, so when the inner member assigns it the caller sees
	''' the result: a caller passing 0 whose inner object stores 7.5 reads 7.5 afterwards. The
	''' Integer status is passed back as is, so 0 stays 0 and 1 stays 1.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompFatig.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Value is ByVal, so this call cannot change the caller's variable. RequestName and Item are
	''' forwarded unchecked, so only the inner object decides how to handle an unknown name or an
	''' out-of-range index.
	''' </summary>
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompFatig.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Only passes objInner and version to cWrapper. The class declares no fields, so all
	''' per-instance state lives in whatever the base keeps from these two values.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Same forwarding pattern, bound to cBDRS_AA_L_07_SUCompServ. The members here carry only Double
''' values through the RequestName and Item addressing.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompServ
	Inherits cWrapper(Of cBDRS_AA_L_07_SUCompServ)
	Implements cBDRS_AA_L_07_SUCompServ
	
	''' <summary>
	''' Because this method is Private and carries an Implements clause, it can be reached only
	''' through a cBDRS_AA_L_07_SUCompServ reference, never through a variable typed as the wrapper
	''' class.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompServ.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompServ.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' version is not read anywhere in this class; it reaches cWrapper's constructor unchanged.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_SUCompServRt, matching the SUCompServ wrapper except for the interface
''' it names. The classes share no code beyond cWrapper, so any change to the forwarding convention
''' has to be repeated in every class.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompServRt
	Inherits cWrapper(Of cBDRS_AA_L_07_SUCompServRt)
	Implements cBDRS_AA_L_07_SUCompServRt
	
	''' <summary>
	''' The result is assigned to the function name instead of being returned with Return. The
	''' caller gets the same value either way: whatever Integer the inner member produced.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompServRt.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' This layer neither validates nor remembers RequestName and Item. Two calls with the same
	''' pair simply reach the inner object twice, and any caching or overwrite rules are the inner
	''' object's.
	''' </summary>
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompServRt.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_SUCompStr with numeric get and set only. Its behaviour on empty names,
''' negative items or failure codes is entirely that of the inner object.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompStr
	Inherits cWrapper(Of cBDRS_AA_L_07_SUCompStr)
	Implements cBDRS_AA_L_07_SUCompStr
	
	''' <summary>
	''' Under Option Strict Off, if the inner member returned a non-Integer number it would be
	''' converted implicitly on assignment. A Double result of 2.5 would become 2 under the
	''' language's round-half-to-even rule rather than being rejected at compile time.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompStr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompStr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_SUCompStrRt, the same shape as the SUCompStr wrapper. The similar
''' names imply no shared state, because each wrapper instance holds only what its constructor
''' passes to cWrapper.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompStrRt
	Inherits cWrapper(Of cBDRS_AA_L_07_SUCompStrRt)
	Implements cBDRS_AA_L_07_SUCompStrRt
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompStrRt.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The inner member's Integer result is handed back untranslated, so callers test the same
	''' status values the inner object defines.
	''' </summary>
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompStrRt.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The constructor takes objInner as Object and does not check that it offers the members the
	''' methods above call.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBox2Flex with numeric capacity get and set. Compare the CBox2Shear
''' wrapper below, which also exposes string-valued parameters under the same RequestName and Item
''' addressing.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2Flex
	Inherits cWrapper(Of cBDRS_AA_L_07_CBox2Flex)
	Implements cBDRS_AA_L_07_CBox2Flex
	
	''' <summary>
	''' Item is an Integer index chosen by the caller and is passed on as given, including zero or
	''' negative values.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Flex.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Flex.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBox2Shear with numeric and string variants. Each string member
''' mirrors its Double counterpart with only the Value type changed, so the inner object gets
''' RequestName and Item in the same positions either way.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2Shear
	Inherits cWrapper(Of cBDRS_AA_L_07_CBox2Shear)
	Implements cBDRS_AA_L_07_CBox2Shear
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Shear.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The string Value is ByRef. A string the inner member assigns reaches the caller, and if
	''' nothing is assigned the caller's variable keeps what it held before, including Nothing.
	''' </summary>
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CBox2Shear.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Shear.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The string is passed ByVal, so the caller's variable cannot be replaced. An empty string or
	''' Nothing is forwarded as is, and any handling is left to the inner object.
	''' </summary>
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_CBox2Shear.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBox2Stress, a numeric-only pass-through with the same structure as
''' the CBox2Flex wrapper.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2Stress
	Inherits cWrapper(Of cBDRS_AA_L_07_CBox2Stress)
	Implements cBDRS_AA_L_07_CBox2Stress
	
	''' <summary>
	''' A failing inner call gives no extra handling here. Whatever the inner member returns or
	''' raises reaches the caller directly, because the method has no error handling.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Stress.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Stress.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBoxFlex. It parallels the CBox2Flex wrapper but is a separate class
''' because each class here implements exactly one interface.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxFlex
	Inherits cWrapper(Of cBDRS_AA_L_07_CBoxFlex)
	Implements cBDRS_AA_L_07_CBoxFlex
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxFlex.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Setting a value here only reaches the inner object. A later GetCapacityParam call on this
	''' wrapper returns what the inner object reports, not anything remembered by the wrapper.
	''' </summary>
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxFlex.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBoxPrin with numeric get and set only, forwarded without change.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxPrin
	Inherits cWrapper(Of cBDRS_AA_L_07_CBoxPrin)
	Implements cBDRS_AA_L_07_CBoxPrin
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxPrin.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxPrin.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' As in every wrapper here, construction does no work of its own, so creating the wrapper
	''' costs only what cWrapper's constructor does.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBoxShear, which adds string get and set alongside the numeric pair,
''' like the CBox2Shear wrapper above.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxShear
	Inherits cWrapper(Of cBDRS_AA_L_07_CBoxShear)
	Implements cBDRS_AA_L_07_CBoxShear
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShear.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The text variant is a separate member rather than an overload of GetCapacityParam. A caller
	''' must pick the member whose Value type matches what the inner object stores under that
	''' RequestName.
	''' </summary>
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShear.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShear.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Mirrors SetCapacityParam with a String Value. A numeric request sent through here, or the
	''' reverse, is accepted or refused by the inner object, not by this wrapper.
	''' </summary>
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShear.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBoxStress with numeric members only, forwarded one-to-one.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxStress
	Inherits cWrapper(Of cBDRS_AA_L_07_CBoxStress)
	Implements cBDRS_AA_L_07_CBoxStress
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxStress.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxStress.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CBoxTendon with the same numeric pass-through. Nothing in the class
''' depends on its interface beyond the names in its Inherits and Implements clauses.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxTendon
	Inherits cWrapper(Of cBDRS_AA_L_07_CBoxTendon)
	Implements cBDRS_AA_L_07_CBoxTendon
	
	''' <summary>
	''' ByRef Value lets the getter report a result and a status in one call: the value comes back
	''' through Value and the status through the Integer result.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxTendon.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxTendon.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CSlabFlex with numeric get and set, forwarded unchanged.
''' </summary>
Friend Class wBDRS_AA_L_07_CSlabFlex
	Inherits cWrapper(Of cBDRS_AA_L_07_CSlabFlex)
	Implements cBDRS_AA_L_07_CSlabFlex
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CSlabFlex.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CSlabFlex.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CSlabShear, which exposes string members besides the numeric pair. The
''' four methods are independent and may be called in any order.
''' </summary>
Friend Class wBDRS_AA_L_07_CSlabShear
	Inherits cWrapper(Of cBDRS_AA_L_07_CSlabShear)
	Implements cBDRS_AA_L_07_CSlabShear
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CSlabShear.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Forwards the string read. The caller's string is overwritten only if the inner member
	''' assigns its ByRef argument.
	''' </summary>
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CSlabShear.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CSlabShear.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_CSlabShear.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_AA_L_07_CSlabStress with numeric members only.
''' </summary>
Friend Class wBDRS_AA_L_07_CSlabStress
	Inherits cWrapper(Of cBDRS_AA_L_07_CSlabStress)
	Implements cBDRS_AA_L_07_CSlabStress
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CSlabStress.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CSlabStress.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Last wrapper with the AA_L_07 prefix. The classes that follow repeat the same pattern for
	''' interfaces with other prefixes.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_BS5400_PCCompFlex with numeric get and set, built exactly like the wrappers
''' above.
''' </summary>
Friend Class wBDRS_BS5400_PCCompFlex
	Inherits cWrapper(Of cBDRS_BS5400_PCCompFlex)
	Implements cBDRS_BS5400_PCCompFlex
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_PCCompFlex.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_PCCompFlex.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_BS5400_PCCompShr with numeric and string members, addressed by RequestName and
''' Item like the other wrappers that have string members.
''' </summary>
Friend Class wBDRS_BS5400_PCCompShr
	Inherits cWrapper(Of cBDRS_BS5400_PCCompShr)
	Implements cBDRS_BS5400_PCCompShr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_PCCompShr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_BS5400_PCCompShr.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_PCCompShr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' A String passed here is not trimmed or converted. For example, " abc" reaches the inner
	''' member with its leading space.
	''' </summary>
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_BS5400_PCCompShr.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_BS5400_PCCompStr with numeric pass-through only.
''' </summary>
Friend Class wBDRS_BS5400_PCCompStr
	Inherits cWrapper(Of cBDRS_BS5400_PCCompStr)
	Implements cBDRS_BS5400_PCCompStr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_PCCompStr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_PCCompStr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_BS5400_SICompCnstr with numeric get and set only. Compare the SICompCnstNS
''' wrapper next, which also reaches demand values.
''' </summary>
Friend Class wBDRS_BS5400_SICompCnstr
	Inherits cWrapper(Of cBDRS_BS5400_SICompCnstr)
	Implements cBDRS_BS5400_SICompCnstr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_SICompCnstr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_SICompCnstr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_BS5400_SICompCnstNS, the only class here with demand members. These take
''' DemandName as an extra key between RequestName and Item, and the argument order must match the
''' inner member's parameters because position, not name, carries each argument.
''' </summary>
Friend Class wBDRS_BS5400_SICompCnstNS
	Inherits cWrapper(Of cBDRS_BS5400_SICompCnstNS)
	Implements cBDRS_BS5400_SICompCnstNS
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_SICompCnstNS.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Reads one demand value addressed by RequestName, DemandName and Item. Value comes back ByRef
	''' the same way as in GetCapacityParam, and the Integer status is returned untouched.
	''' </summary>
	Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_SICompCnstNS.GetDemandParam
		GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_SICompCnstNS.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Writes a demand value ByVal. Capacity and demand values are reached through different
	''' members, so a setter of one kind does not reach the members of the other kind at this layer.
	''' </summary>
	Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_SICompCnstNS.SetDemandParam
		SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_BS5400_SICompServ with numeric members forwarded unchanged.
''' </summary>
Friend Class wBDRS_BS5400_SICompServ
	Inherits cWrapper(Of cBDRS_BS5400_SICompServ)
	Implements cBDRS_BS5400_SICompServ
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_SICompServ.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_SICompServ.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_BS5400_SICompStr, the last class with the BS5400 prefix, with numeric get and
''' set only.
''' </summary>
Friend Class wBDRS_BS5400_SICompStr
	Inherits cWrapper(Of cBDRS_BS5400_SICompStr)
	Implements cBDRS_BS5400_SICompStr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400_SICompStr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_BS5400_SICompStr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBox2Flex, starting the CANCSAS606-prefixed classes, which follow
''' the same forwarding pattern.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2Flex
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2Flex)
	Implements cBDRS_CANCSAS606_CBox2Flex
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Flex.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Flex.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBox2FlexRating. It has the same members as the CBox2Flex wrapper,
''' bound to a separate interface, so a caller holding one interface cannot reach the other through
''' it.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2FlexRating
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2FlexRating)
	Implements cBDRS_CANCSAS606_CBox2FlexRating
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2FlexRating.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2FlexRating.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBox2Shr with numeric and string members, forwarded one-to-one.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2Shr
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2Shr)
	Implements cBDRS_CANCSAS606_CBox2Shr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBox2ShrRating, matching the CBox2Shr wrapper member for member,
''' with its own interface.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2ShrRating
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2ShrRating)
	Implements cBDRS_CANCSAS606_CBox2ShrRating
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2ShrRating.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Every text read passes through here without buffering, so two consecutive calls can return
	''' different strings if the inner object changed in between.
	''' </summary>
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_CBox2ShrRating.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2ShrRating.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_CANCSAS606_CBox2ShrRating.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBox2Str with numeric members only.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2Str
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2Str)
	Implements cBDRS_CANCSAS606_CBox2Str
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Str.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Str.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBoxFlex, the CBoxFlex pattern under this prefix.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxFlex
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxFlex)
	Implements cBDRS_CANCSAS606_CBoxFlex
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxFlex.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxFlex.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBoxFlexRating with numeric get and set, forwarded unchanged.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxFlexRating
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxFlexRating)
	Implements cBDRS_CANCSAS606_CBoxFlexRating
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxFlexRating.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxFlexRating.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBoxShr, which exposes string members as well as the numeric pair.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxShr
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxShr)
	Implements cBDRS_CANCSAS606_CBoxShr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxShr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_CBoxShr.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxShr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Forwards text writes unchanged. A caller that needs to know whether the write took effect
	''' must inspect the Integer returned from the inner member.
	''' </summary>
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_CANCSAS606_CBoxShr.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBoxShrRating with numeric and string members, the same as the
''' CBoxShr wrapper apart from its interface.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxShrRating
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxShrRating)
	Implements cBDRS_CANCSAS606_CBoxShrRating
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxShrRating.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_CBoxShrRating.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxShrRating.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_CANCSAS606_CBoxShrRating.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_CBoxStr with numeric get and set only.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxStr
	Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxStr)
	Implements cBDRS_CANCSAS606_CBoxStr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxStr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxStr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_PCCompFlex with numeric members forwarded unchanged.
''' </summary>
Friend Class wBDRS_CANCSAS606_PCCompFlex
	Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompFlex)
	Implements cBDRS_CANCSAS606_PCCompFlex
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompFlex.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompFlex.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_PCCompFlexRating with the same numeric members as the PCCompFlex
''' wrapper, bound to its own interface.
''' </summary>
Friend Class wBDRS_CANCSAS606_PCCompFlexRating
	Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompFlexRating)
	Implements cBDRS_CANCSAS606_PCCompFlexRating
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompFlexRating.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompFlexRating.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wrapper for cBDRS_CANCSAS606_PCCompShr, the last class here. Like the other wrappers with string
''' members, it adds string get and set next to the numeric pair.
''' </summary>
Friend Class wBDRS_CANCSAS606_PCCompShr
	Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompShr)
	Implements cBDRS_CANCSAS606_PCCompShr
	
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompShr.GetCapacityParam
		GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_PCCompShr.GetCapacityParamString
		GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompShr.SetCapacityParam
		SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The final forwarding method. Like every other one here, it adds nothing between the caller
	''' and the inner member, so the inner object alone defines its rules.
	''' </summary>
	Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_CANCSAS606_PCCompShr.SetCapacityParamString
		SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
