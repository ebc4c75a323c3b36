' Holds a family of thin adapters, each inheriting cWrapper(Of T) for one interface T. Each
' implements T through private members that forward every argument to ObjInner and return its
' Integer result unchanged. The first seven classes expose a pair of preference accessors keyed by
' an integer Item with a Double value. The rest expose capacity parameters keyed by a RequestName
' and an Item; four of them add string-valued items, and two add demand parameters keyed by a
' further DemandName. No class keeps state beyond what the base holds, and each offers the same
' two constructors.
Option Strict On
Option Explicit On
''' <summary>
''' Both members forward to the inner object with no check on Item. Which Item numbers are valid,
''' and what status an unknown one produces, is decided entirely by ObjInner.
''' </summary>
Friend Class wBD_AASHTO_LRFD_2007
   Inherits cWrapper(Of cBD_AASHTO_LRFD_2007)
   Implements cBD_AASHTO_LRFD_2007

   ''' <summary>
   ''' Value is an output: the caller's variable is passed on ByRef, so whatever the inner call
   ''' writes lands in it directly. There is no handler here, so an exception from the inner call
   ''' reaches the caller as is.
   ''' </summary>
   Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_AASHTO_LRFD_2007.GetPreference
      GetPreference = ObjInner.GetPreference(Item, Value)
   End Function
   ''' <summary>
   ''' Value goes in by value, so the caller's variable is never changed. The returned Integer is
   ''' the only feedback on whether the inner object accepted the setting.
   ''' </summary>
   Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_AASHTO_LRFD_2007.SetPreference
      SetPreference = ObjInner.SetPreference(Item, Value)
   End Function

   ''' <summary>
   ''' Takes an inner object that already exists and hands it to the base unchanged. This class adds
   ''' no setup of its own.
   ''' </summary>
   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   ''' <summary>
   ''' An alternative to the object constructor that passes only a channel name. Everything done
   ''' with that name happens in cWrapper.
   ''' </summary>
   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Same shape as wBD_AASHTO_LRFD_2007. Only the interface type differs, so calls land on an inner
''' instance typed as cBD_AASHTO_STD_2002.
''' </summary>
Friend Class wBD_AASHTO_STD_2002
   Inherits cWrapper(Of cBD_AASHTO_STD_2002)
   Implements cBD_AASHTO_STD_2002

   ''' <summary>
   ''' Get and Set are linked only by sharing the same Item number. The wrapper never inspects that
   ''' number, so a mismatched Item between a write and a later read is not noticed here.
   ''' </summary>
   Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_AASHTO_STD_2002.GetPreference
      GetPreference = ObjInner.GetPreference(Item, Value)
   End Function
   Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_AASHTO_STD_2002.SetPreference
      SetPreference = ObjInner.SetPreference(Item, Value)
   End Function

   ''' <summary>
   ''' Because cWrapper is generic over the interface, each interface needs its own closed wrapper
   ''' type. That is why this constructor repeats the others word for word.
   ''' </summary>
   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Follows the same two-member preference pattern as the classes above, bound to cBD_CAN_CSA_S6_06.
''' </summary>
Friend Class wBD_CAN_CSA_S6_06
   Inherits cWrapper(Of cBD_CAN_CSA_S6_06)
   Implements cBD_CAN_CSA_S6_06

   Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_CAN_CSA_S6_06.GetPreference
      GetPreference = ObjInner.GetPreference(Item, Value)
   End Function
   ''' <summary>
   ''' Every Item takes a Double here, so a setting with an integer meaning must still be passed as
   ''' a Double; for example, 2 travels as 2.0.
   ''' </summary>
   Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_CAN_CSA_S6_06.SetPreference
      SetPreference = ObjInner.SetPreference(Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Another preference adapter. Its members forward to an instance typed as cBD_EUROCODE.
''' </summary>
Friend Class wBD_EUROCODE
   Inherits cWrapper(Of cBD_EUROCODE)
   Implements cBD_EUROCODE

   ''' <summary>
   ''' The returned status is the only signal of failure. Value on its own does not show whether the
   ''' read succeeded, so callers should check the Integer first.
   ''' </summary>
   Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_EUROCODE.GetPreference
      GetPreference = ObjInner.GetPreference(Item, Value)
   End Function
   Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_EUROCODE.SetPreference
      ' Nothing is cached in the wrapper: each call goes straight to ObjInner, so a following
      ' GetPreference sees the inner object's state and not a copy held here.
      SetPreference = ObjInner.SetPreference(Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Preference adapter for cBD_IRC2011, identical in behaviour to the others in this group.
''' </summary>
Friend Class wBD_IRC2011
   Inherits cWrapper(Of cBD_IRC2011)
   Implements cBD_IRC2011

   ''' <summary>
   ''' The Integer returned is assigned through the function name and is exactly what ObjInner
   ''' returned, with no remapping of codes.
   ''' </summary>
   Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_IRC2011.GetPreference
      GetPreference = ObjInner.GetPreference(Item, Value)
   End Function
   Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_IRC2011.SetPreference
      SetPreference = ObjInner.SetPreference(Item, Value)
   End Function

   ''' <summary>
   ''' Hands the given inner object to the base. Since the parameter is typed Object, any type check
   ''' against cBD_IRC2011 happens in cWrapper, not here.
   ''' </summary>
   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Preference adapter for cBD_JTG_D62_2004, with the same forwarding and the same lack of Item
''' checks.
''' </summary>
Friend Class wBD_JTG_D62_2004
   Inherits cWrapper(Of cBD_JTG_D62_2004)
   Implements cBD_JTG_D62_2004

   Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_JTG_D62_2004.GetPreference
      GetPreference = ObjInner.GetPreference(Item, Value)
   End Function
   ''' <summary>
   ''' Item and Value reach ObjInner in the order given; no value is clamped, rounded or
   ''' range-checked first.
   ''' </summary>
   Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_JTG_D62_2004.SetPreference
      SetPreference = ObjInner.SetPreference(Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' The last of the preference adapters. The classes after it switch to capacity parameters
''' addressed by a request name.
''' </summary>
Friend Class wBD_RussianSNiP
   Inherits cWrapper(Of cBD_RussianSNiP)
   Implements cBD_RussianSNiP

   Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_RussianSNiP.GetPreference
      GetPreference = ObjInner.GetPreference(Item, Value)
   End Function
   ''' <summary>
   ''' As in the other preference setters, the caller learns of a rejected Item or Value only
   ''' through the Integer returned.
   ''' </summary>
   Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_RussianSNiP.SetPreference
      SetPreference = ObjInner.SetPreference(Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' The first of the capacity-parameter adapters. Each call carries a RequestName in addition to the
''' Item, so one wrapper instance can read or write parameters for different named requests through
''' the same inner object.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2FlexRt
   Inherits cWrapper(Of cBDRS_AA_L_07_CBox2FlexRt)
   Implements cBDRS_AA_L_07_CBox2FlexRt

   ''' <summary>
   ''' RequestName and Item are passed on as given. An empty or unknown RequestName is not filtered
   ''' here, and the inner object's Integer result is the only sign of how it was handled.
   ''' </summary>
   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2FlexRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Value is ByVal, so the caller's Double is read but never written back.
   ''' </summary>
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2FlexRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Same two members as the class above, bound to cBDRS_AA_L_07_CBox2MinBarRt.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2MinBarRt
   Inherits cWrapper(Of cBDRS_AA_L_07_CBox2MinBarRt)
   Implements cBDRS_AA_L_07_CBox2MinBarRt

   ''' <summary>
   ''' Value is written through ByRef by the inner call; for example, GetCapacityParam("R", 1, v)
   ''' leaves in v whatever ObjInner stores for request R, item 1.
   ''' </summary>
   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2MinBarRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2MinBarRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Adds string-valued capacity parameters next to the Double ones. Both kinds share RequestName and
''' Item addressing, and which Item expects which kind is left to the inner object.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2ShearRt
   Inherits cWrapper(Of cBDRS_AA_L_07_CBox2ShearRt)
   Implements cBDRS_AA_L_07_CBox2ShearRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2ShearRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' The string counterpart of GetCapacityParam. Value is ByRef, so the caller's string variable
   ''' is replaced by the one the inner call supplies.
   ''' </summary>
   Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CBox2ShearRt.GetCapacityParamString
      GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2ShearRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Sends the string unchanged, including Nothing or an empty string. Whether those are accepted
   ''' is decided by ObjInner and reported in the returned Integer.
   ''' </summary>
   Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_CBox2ShearRt.SetCapacityParamString
      SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Same members as wBDRS_AA_L_07_CBox2FlexRt, but bound to cBDRS_AA_L_07_CBoxFlexRt, so each wraps
''' an instance of its own interface type.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxFlexRt
   Inherits cWrapper(Of cBDRS_AA_L_07_CBoxFlexRt)
   Implements cBDRS_AA_L_07_CBoxFlexRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxFlexRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' A plain pass-through setter; repeated calls with the same RequestName and Item are forwarded
   ''' each time, and nothing is deduplicated here.
   ''' </summary>
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxFlexRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_CBoxMinBarRt.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxMinBarRt
   Inherits cWrapper(Of cBDRS_AA_L_07_CBoxMinBarRt)
   Implements cBDRS_AA_L_07_CBoxMinBarRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxMinBarRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxMinBarRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Like wBDRS_AA_L_07_CBox2ShearRt, this class exposes both Double and string parameters under one
''' RequestName and Item scheme.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxShearRt
   Inherits cWrapper(Of cBDRS_AA_L_07_CBoxShearRt)
   Implements cBDRS_AA_L_07_CBoxShearRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Returns the inner status unchanged. The string in Value is meaningful only as far as that
   ''' status says the read worked.
   ''' </summary>
   Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.GetCapacityParamString
      GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.SetCapacityParamString
      SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_PCCompFlex.
''' </summary>
Friend Class wBDRS_AA_L_07_PCCompFlex
   Inherits cWrapper(Of cBDRS_AA_L_07_PCCompFlex)
   Implements cBDRS_AA_L_07_PCCompFlex

   ''' <summary>
   ''' Item is an Integer key forwarded as is; the wrapper does not know or check which numbers the
   ''' inner object defines.
   ''' </summary>
   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompFlex.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompFlex.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Capacity adapter for cBDRS_AA_L_07_PCCFlexRt, following the same get/set pair.
''' </summary>
Friend Class wBDRS_AA_L_07_PCCFlexRt
   Inherits cWrapper(Of cBDRS_AA_L_07_PCCFlexRt)
   Implements cBDRS_AA_L_07_PCCFlexRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_PCCFlexRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_PCCFlexRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Capacity adapter for cBDRS_AA_L_07_PCCMinBarRt.
''' </summary>
Friend Class wBDRS_AA_L_07_PCCMinBarRt
   Inherits cWrapper(Of cBDRS_AA_L_07_PCCMinBarRt)
   Implements cBDRS_AA_L_07_PCCMinBarRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_PCCMinBarRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' No exception handling here, so any error raised by the inner setter propagates to the caller.
   ''' </summary>
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_PCCMinBarRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Has four members: Double and string getters and setters, all keyed by RequestName and Item.
''' </summary>
Friend Class wBDRS_AA_L_07_PCCompShear
   Inherits cWrapper(Of cBDRS_AA_L_07_PCCompShear)
   Implements cBDRS_AA_L_07_PCCompShear

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompShear.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Value is ByRef and is forwarded ByRef, so the string reference the inner call assigns is what
   ''' the caller ends up holding.
   ''' </summary>
   Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_PCCompShear.GetCapacityParamString
      GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompShear.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_PCCompShear.SetCapacityParamString
      SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Four-member adapter for cBDRS_AA_L_07_PCCShearRt, mixing Double and string parameters.
''' </summary>
Friend Class wBDRS_AA_L_07_PCCShearRt
   Inherits cWrapper(Of cBDRS_AA_L_07_PCCShearRt)
   Implements cBDRS_AA_L_07_PCCShearRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_PCCShearRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_PCCShearRt.GetCapacityParamString
      GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_PCCShearRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Kept separate from SetCapacityParam because Value's type differs; choosing the wrong one for
   ''' an Item is not detected in this wrapper.
   ''' </summary>
   Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_PCCShearRt.SetCapacityParamString
      SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_PCCompStress.
''' </summary>
Friend Class wBDRS_AA_L_07_PCCompStress
   Inherits cWrapper(Of cBDRS_AA_L_07_PCCompStress)
   Implements cBDRS_AA_L_07_PCCompStress

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompStress.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompStress.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SICompConstr.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompConstr
   Inherits cWrapper(Of cBDRS_AA_L_07_SICompConstr)
   Implements cBDRS_AA_L_07_SICompConstr

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstr.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstr.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Besides capacity parameters, this class exposes demand parameters addressed by three keys:
''' RequestName, DemandName and Item. For example, GetDemandParam("R", "D", 3, v) is forwarded
''' exactly so to ObjInner, and v receives its answer.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompConstNS
   Inherits cWrapper(Of cBDRS_AA_L_07_SICompConstNS)
   Implements cBDRS_AA_L_07_SICompConstNS

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' DemandName is an extra string key that the wrapper passes through without checking, in the
   ''' same way as RequestName.
   ''' </summary>
   Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.GetDemandParam
      GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Value is ByVal, so the caller's Double stays unchanged. The Integer returned reports whether
   ''' the inner object accepted the demand setting.
   ''' </summary>
   Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.SetDemandParam
      SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SICompFatig.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompFatig
   Inherits cWrapper(Of cBDRS_AA_L_07_SICompFatig)
   Implements cBDRS_AA_L_07_SICompFatig

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompFatig.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Forwards all three arguments in order and returns the inner status as is.
   ''' </summary>
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompFatig.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SICompServ.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompServ
   Inherits cWrapper(Of cBDRS_AA_L_07_SICompServ)
   Implements cBDRS_AA_L_07_SICompServ

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompServ.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompServ.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SICompServRt.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompServRt
   Inherits cWrapper(Of cBDRS_AA_L_07_SICompServRt)
   Implements cBDRS_AA_L_07_SICompServRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompServRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompServRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SICompStr.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompStr
   Inherits cWrapper(Of cBDRS_AA_L_07_SICompStr)
   Implements cBDRS_AA_L_07_SICompStr

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompStr.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompStr.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SICompStrRt.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompStrRt
   Inherits cWrapper(Of cBDRS_AA_L_07_SICompStrRt)
   Implements cBDRS_AA_L_07_SICompStrRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompStrRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompStrRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SINCompServRt.
''' </summary>
Friend Class wBDRS_AA_L_07_SINCompServRt
   Inherits cWrapper(Of cBDRS_AA_L_07_SINCompServRt)
   Implements cBDRS_AA_L_07_SINCompServRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SINCompServRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SINCompServRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SINCompStrRt.
''' </summary>
Friend Class wBDRS_AA_L_07_SINCompStrRt
   Inherits cWrapper(Of cBDRS_AA_L_07_SINCompStrRt)
   Implements cBDRS_AA_L_07_SINCompStrRt

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SINCompStrRt.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SINCompStrRt.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Double-only capacity adapter for cBDRS_AA_L_07_SUCompConstr.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompConstr
   Inherits cWrapper(Of cBDRS_AA_L_07_SUCompConstr)
   Implements cBDRS_AA_L_07_SUCompConstr

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompConstr.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompConstr.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' Mirrors wBDRS_AA_L_07_SICompConstNS, with capacity and demand parameters, bound to
''' cBDRS_AA_L_07_SUCompConstNS.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompConstNS
   Inherits cWrapper(Of cBDRS_AA_L_07_SUCompConstNS)
   Implements cBDRS_AA_L_07_SUCompConstNS

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompConstNS.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   ''' <summary>
   ''' Value comes back through ByRef from the inner call, keyed by RequestName, DemandName and Item
   ''' together.
   ''' </summary>
   Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompConstNS.GetDemandParam
      GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompConstNS.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompConstNS.SetDemandParam
      SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
   End Function

   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class

''' <summary>
''' The last adapter: a Double-only capacity pair for cBDRS_AA_L_07_SUCompServ.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompServ
   Inherits cWrapper(Of cBDRS_AA_L_07_SUCompServ)
   Implements cBDRS_AA_L_07_SUCompServ

   Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompServ.GetCapacityParam
      GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
   End Function
   Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompServ.SetCapacityParam
      SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
   End Function

   ''' <summary>
   ''' As in every class in this file, construction only hands the inner object to cWrapper, and no
   ''' fields of this class are set.
   ''' </summary>
   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
   End Sub

   ''' <summary>
   ''' Channel-name construction, again delegated entirely to the base.
   ''' </summary>
   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
   End Sub
End Class
