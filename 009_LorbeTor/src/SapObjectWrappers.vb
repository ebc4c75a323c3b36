''' <summary>
''' Adapts a set of interfaces to an inner object. Each class inherits cWrapper with its own
''' interface as the type argument and implements that interface. It answers every member by calling
''' the same-named method on ObjInner with the same arguments in the same order. All classes carry a
''' Double-valued GetCapacityParam and SetCapacityParam, keyed by a request name and an item index.
''' Those named with Shear or Shr add a String-valued pair, and five add a demand pair that also
''' takes a DemandName key. No class declares a field, and the inner object's return codes and
''' exceptions reach the caller unchanged.
''' </summary>
Friend Class wBDRS_AA_L_07_SUCompStr
    Inherits cWrapper(Of cBDRS_AA_L_07_SUCompStr)
    Implements cBDRS_AA_L_07_SUCompStr

    ''' <summary>
    ''' Declared Private, so this method is reachable only through a reference typed as
    ''' cBDRS_AA_L_07_SUCompStr. The Implements clause, not the method name, binds it to the
    ''' interface member, so its signature must match that member exactly. RequestName and Item are
    ''' handed on with no check of their own. An unknown name or an out-of-range index is judged by
    ''' the inner object alone, and its Integer status comes back without being read here.
    ''' </summary>
    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompStr.GetCapacityParam
        ' Value goes straight to the inner call. This class computes and keeps nothing, so the
        ' caller's variable ends up holding whatever that call leaves in it.
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Value is ByVal here, so a Set never changes the caller's variable. NaN, infinity, zero and
    ''' negative numbers are all forwarded as given, leaving any range rule to the inner object.
    ''' Nothing is cached, so a later GetCapacityParam reads from ObjInner rather than from a copy
    ''' kept in this class.
    ''' </summary>
    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_SUCompStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The object to wrap is typed As Object, so nothing at compile time ties it to
    ''' cBDRS_AA_L_07_SUCompStr. It goes to the base constructor exactly as received.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' This overload is chosen when the argument's declared type is String. New("X") binds here,
    ''' while a String held in a variable declared As Object binds to the Object overload, because
    ''' overload resolution uses the declared type. A bare Nothing also binds here, since String
    ''' widens to Object and is therefore the more specific match.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Same two-member Double pass-through as the class above, bound to cBDRS_AA_L_07_CBox2Flex. The
''' type argument, the Implements line and each member's Implements clause must all name this one
''' interface. Otherwise the class would hand the base a different interface from the one it
''' implements.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2Flex
    Inherits cWrapper(Of cBDRS_AA_L_07_CBox2Flex)
    Implements cBDRS_AA_L_07_CBox2Flex

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Flex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Flex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Neither constructor form does more than call the base, and the class adds no field to
    ''' initialise, so choosing between them matters only to the base.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Adds GetCapacityParamString and SetCapacityParamString beside the Double pair, making four
''' forwarded members. A Double read and a String read are separate calls to the inner object, and
''' nothing here converts one kind of value into the other.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2Shear
    Inherits cWrapper(Of cBDRS_AA_L_07_CBox2Shear)
    Implements cBDRS_AA_L_07_CBox2Shear

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Shear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Value is a ByRef String handed to the inner call as is. The returned Integer is the only
    ''' status passed back, and this wrapper adds no check that a string was actually supplied.
    ''' </summary>
    Private Function GetCapacityParamString(RequestName As String, Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CBox2Shear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Shear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' A Value of Nothing is forwarded unchanged, so whether the inner object accepts it is decided
    ''' there, not here.
    ''' </summary>
    Private Function SetCapacityParamString(RequestName As String, Item As Integer, Value As String) As Integer Implements cBDRS_AA_L_07_CBox2Shear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair is forwarded for cBDRS_AA_L_07_CBox2Stress. Any other method the inner
''' object may have is not reached through this class.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2Stress
    Inherits cWrapper(Of cBDRS_AA_L_07_CBox2Stress)
    Implements cBDRS_AA_L_07_CBox2Stress

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Stress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2Stress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair, bound to cBDRS_AA_L_07_CBoxFlex. The CJ_D62_04 class with the same
''' CBoxFlex suffix further down also forwards a demand pair, so the two wrappers are not
''' interchangeable despite the shared suffix.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxFlex
    Inherits cWrapper(Of cBDRS_AA_L_07_CBoxFlex)
    Implements cBDRS_AA_L_07_CBoxFlex

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair for cBDRS_AA_L_07_CBoxPrin, whereas wBDRS_CJ_D62_04_CBoxPrin below adds
''' demand access.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxPrin
    Inherits cWrapper(Of cBDRS_AA_L_07_CBoxPrin)
    Implements cBDRS_AA_L_07_CBoxPrin

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxPrin.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxPrin.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Four forwarded members for cBDRS_AA_L_07_CBoxShear: the Double pair and the String pair, laid
''' out as in wBDRS_AA_L_07_CBox2Shear.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxShear
    Inherits cWrapper(Of cBDRS_AA_L_07_CBoxShear)
    Implements cBDRS_AA_L_07_CBoxShear

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function GetCapacityParamString(RequestName As String, Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' As with the other String setter, the string goes on ByVal, so the caller's variable is
    ''' untouched whatever the inner call does with it.
    ''' </summary>
    Private Function SetCapacityParamString(RequestName As String, Item As Integer, Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Last of the AA_L_07 group, with only the Double pair.
''' </summary>
Friend Class wBDRS_AA_L_07_CBoxStress
    Inherits cWrapper(Of cBDRS_AA_L_07_CBoxStress)
    Implements cBDRS_AA_L_07_CBoxStress

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' First of the CANCSAS606 group, with the same Double pass-through shape, bound to
''' cBDRS_CANCSAS606_CBox2Flex. It shares no code with the AA_L_07 class of similar suffix beyond
''' the common base.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2Flex
    Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2Flex)
    Implements cBDRS_CANCSAS606_CBox2Flex

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Flex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Flex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' The Shr member of the CANCSAS606 group, which like every Shear or Shr class here forwards both
''' the Double pair and the String pair.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2Shr
    Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2Shr)
    Implements cBDRS_CANCSAS606_CBox2Shr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The String getter mirrors the Double getter argument for argument, so the same RequestName
    ''' and Item can be sent through either. Whether the inner object treats them as one entry is
    ''' decided there.
    ''' </summary>
    Private Function GetCapacityParamString(RequestName As String, Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParamString(RequestName As String, Item As Integer, Value As String) As Integer Implements cBDRS_CANCSAS606_CBox2Shr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair, bound to cBDRS_CANCSAS606_CBox2Str.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBox2Str
    Inherits cWrapper(Of cBDRS_CANCSAS606_CBox2Str)
    Implements cBDRS_CANCSAS606_CBox2Str

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Str.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_CBox2Str.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair, bound to cBDRS_CANCSAS606_CBoxFlex.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxFlex
    Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxFlex)
    Implements cBDRS_CANCSAS606_CBoxFlex

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Double and String pairs for cBDRS_CANCSAS606_CBoxShr, four members in all.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxShr
    Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxShr)
    Implements cBDRS_CANCSAS606_CBoxShr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function GetCapacityParamString(RequestName As String, Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_CBoxShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParamString(RequestName As String, Item As Integer, Value As String) As Integer Implements cBDRS_CANCSAS606_CBoxShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair, bound to cBDRS_CANCSAS606_CBoxStr.
''' </summary>
Friend Class wBDRS_CANCSAS606_CBoxStr
    Inherits cWrapper(Of cBDRS_CANCSAS606_CBoxStr)
    Implements cBDRS_CANCSAS606_CBoxStr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_CBoxStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair, bound to cBDRS_CANCSAS606_PCCompFlex.
''' </summary>
Friend Class wBDRS_CANCSAS606_PCCompFlex
    Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompFlex)
    Implements cBDRS_CANCSAS606_PCCompFlex

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' The PCComp class that adds the String pair, following the Shr pattern of the rest of the file.
''' </summary>
Friend Class wBDRS_CANCSAS606_PCCompShr
    Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompShr)
    Implements cBDRS_CANCSAS606_PCCompShr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function GetCapacityParamString(RequestName As String, Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_PCCompShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParamString(RequestName As String, Item As Integer, Value As String) As Integer Implements cBDRS_CANCSAS606_PCCompShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Last of the CANCSAS606 group, with only the Double pair.
''' </summary>
Friend Class wBDRS_CANCSAS606_PCCompStr
    Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompStr)
    Implements cBDRS_CANCSAS606_PCCompStr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' First of the CSAS606 group. It forwards only the Double capacity pair.
''' </summary>
Friend Class wBDRS_CSAS606_SICompCnstr
    Inherits cWrapper(Of cBDRS_CSAS606_SICompCnstr)
    Implements cBDRS_CSAS606_SICompCnstr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Adds GetDemandParam and SetDemandParam, so four members are forwarded. The capacity pair is
''' keyed by RequestName and Item, and the demand pair by RequestName, DemandName and Item.
''' </summary>
Friend Class wBDRS_CSAS606_SICompCnstNS
    Inherits cWrapper(Of cBDRS_CSAS606_SICompCnstNS)
    Implements cBDRS_CSAS606_SICompCnstNS

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' RequestName and DemandName are both String and sit side by side, so swapping them still
    ''' compiles. GetDemandParam(a, b, 0, v) and GetDemandParam(b, a, 0, v) send different keys to
    ''' ObjInner, and this method cannot tell the two apart.
    ''' </summary>
    Private Function GetDemandParam(RequestName As String, DemandName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Value is ByVal, so the caller's variable is untouched. The three keys and the value reach
    ''' the inner SetDemandParam in the order received, and its Integer result is returned without
    ''' inspection.
    ''' </summary>
    Private Function SetDemandParam(RequestName As String, DemandName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair, bound to cBDRS_CSAS606_SICompServ.
''' </summary>
Friend Class wBDRS_CSAS606_SICompServ
    Inherits cWrapper(Of cBDRS_CSAS606_SICompServ)
    Implements cBDRS_CSAS606_SICompServ

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompServ.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CSAS606_SICompServ.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Last of the CSAS606 group, with only the Double pair.
''' </summary>
Friend Class wBDRS_CSAS606_SICompStr
    Inherits cWrapper(Of cBDRS_CSAS606_SICompStr)
    Implements cBDRS_CSAS606_SICompStr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CSAS606_SICompStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' First of the CANCSA_S6_06 group, carrying only the Double capacity pair. The NonStgd variant
''' directly below adds demand access.
''' </summary>
Friend Class wBDRS_CANCSA_S6_06_SteelUCompConstructibility
    Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompConstructibility)
    Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibility

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibility.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibility.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Same shape as wBDRS_CSAS606_SICompCnstNS: the capacity pair plus the demand pair, four members
''' in all.
''' </summary>
Friend Class wBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd
    Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd)
    Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function GetDemandParam(RequestName As String, DemandName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' No check ties DemandName to RequestName here. Any pairing the caller supplies is handed on,
    ''' and the inner object alone decides whether it is valid.
    ''' </summary>
    Private Function SetDemandParam(RequestName As String, DemandName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair, bound to cBDRS_CANCSA_S6_06_SteelUCompService.
''' </summary>
Friend Class wBDRS_CANCSA_S6_06_SteelUCompService
    Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompService)
    Implements cBDRS_CANCSA_S6_06_SteelUCompService

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompService.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompService.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Last of the CANCSA_S6_06 group, with only the Double pair.
''' </summary>
Friend Class wBDRS_CANCSA_S6_06_SteelUCompStrength
    Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompStrength)
    Implements cBDRS_CANCSA_S6_06_SteelUCompStrength

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompStrength.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompStrength.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' First of the CJ_D62_04 group. It forwards the capacity pair and the demand pair.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxCrkPrin
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxCrkPrin)
    Implements cBDRS_CJ_D62_04_CBoxCrkPrin

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The demand getter hands Value on like the capacity getter does. Reading a capacity value and
    ''' a demand value for the same RequestName therefore takes two separate inner calls, each with
    ''' its own Integer status.
    ''' </summary>
    Private Function GetDemandParam(RequestName As String, DemandName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetDemandParam(RequestName As String, DemandName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' The channel name is passed to the base unchanged, and this class performs no check for an
    ''' empty value or Nothing.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Only the Double pair. Along with CBoxTdnStr, it is one of two CJ_D62_04 classes without String
''' or demand members.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxCrkWth
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxCrkWth)
    Implements cBDRS_CJ_D62_04_CBoxCrkWth

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkWth.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkWth.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Capacity and demand pairs for cBDRS_CJ_D62_04_CBoxFlex, unlike the Double-only CBoxFlex wrappers
''' of the AA_L_07 and CANCSAS606 groups.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxFlex
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxFlex)
    Implements cBDRS_CJ_D62_04_CBoxFlex

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function GetDemandParam(RequestName As String, DemandName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Forwards in the same argument order as the demand getter above, so the value a caller sets
    ''' with a given three-part key is addressed the same way when read back.
    ''' </summary>
    Private Function SetDemandParam(RequestName As String, DemandName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Capacity and demand pairs for cBDRS_CJ_D62_04_CBoxPrin, four members in all.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxPrin
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxPrin)
    Implements cBDRS_CJ_D62_04_CBoxPrin

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function GetDemandParam(RequestName As String, DemandName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetDemandParam(RequestName As String, DemandName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' The only CJ_D62_04 class with the String pair, matching the Shear pattern used elsewhere in the
''' file.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxShear
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxShear)
    Implements cBDRS_CJ_D62_04_CBoxShear

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function GetCapacityParamString(RequestName As String, Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParamString(RequestName As String, Item As Integer, Value As String) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The inner object is typed As Object and goes to the base unchanged.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Last class in the file, forwarding only the Double pair for cBDRS_CJ_D62_04_CBoxTdnStr.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxTdnStr
    Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxTdnStr)
    Implements cBDRS_CJ_D62_04_CBoxTdnStr

    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxTdnStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxTdnStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

End Class
