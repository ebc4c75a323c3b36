''' <summary>
''' Friend keeps this class inside the assembly, so outside callers only ever hold it as
''' cBDRS_EUROCODE_ConcSolidShr. The class declares no fields. Every capacity value it hands out or
''' takes in lives in ObjInner, not here.
''' </summary>
Friend Class wBDRS_EUROCODE_ConcSolidShr
    Inherits cWrapper(Of cBDRS_EUROCODE_ConcSolidShr)
    Implements cBDRS_EUROCODE_ConcSolidShr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of 'V' (which is used in EN1992-2 [eq NL.9.2] for the shear resistance) This is an output only variable. You cannot set this value or modify the value calculated by the bridge rating engine. 2=The longitudinal rebar area in tension at or near the face of support ,in^2 3=The value of Vrd (EN1992-2 NL.9.2) ,kip 4=The value of Vrd.c (EN1992-2 NL.9.1[eq 6.2]) ,kip 5=The shear critical crack width, in 6=The shear cracking allowable width, in 7=The shear spacing between transverse reinforcement depends on ( Sv ) , in 8=The value of Sv is based on the shear spacing between transverse reinforcement given by the user, in 9=The actual shear crack, in</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidShr.GetCapacityParam
                ' Value is ByRef here and is passed ByRef to ObjInner, so whatever ObjInner writes
                ' reaches the caller. This layer neither resets Value first nor looks at the
                ' return code. A caller therefore gets whatever ObjInner left in Value, even on a
                ' non-zero code, and must test the code before using the number.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_ConcSolidShr.GetCapacityParamString
                ' This is the String twin of GetCapacityParam. Item and RequestName go through as
                ' given, and the Integer result comes back unchanged. Nothing here converts
                ' between the numeric and string forms.
                Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidShr.SetCapacityParam
                ' The Item list marks item 1 as output only, yet this call forwards a set for any
                ' Item, including 1. Whether such a set is refused is decided by ObjInner and
                ' shows only in the returned code.
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_ConcSolidShr.SetCapacityParamString
                ' The string goes to ObjInner exactly as passed, with no trimming. A Nothing
                ' reference is passed as Nothing, so any treatment of empty or missing text
                ' happens in ObjInner.
                Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' objInner is typed As Object, so nothing here checks that it carries this interface before
    ''' MyBase.New runs. The version number is handed to cWrapper and read nowhere in this class.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the Eurocode solid-concrete strength request. Only two capacity items are listed,
''' positive and negative moment resistance in in-kip, and nothing here limits Item to 1 or 2.
''' </summary>
Friend Class wBDRS_EUROCODE_ConcSolidStr
    Inherits cWrapper(Of cBDRS_EUROCODE_ConcSolidStr)
    Implements cBDRS_EUROCODE_ConcSolidStr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in in-kip 2=The value of capacity 'phi Mn -' (moment resistance) in in-kip</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidStr.GetCapacityParam
                ' No Try block surrounds the call, so an exception thrown by ObjInner reaches the
                ' caller unchanged instead of becoming a return code.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidStr.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This wraps the Eurocode concrete T-beam crack request. Items 1 and 2 are crack widths in inches,
''' while item 3 is a reinforcement stress in N/mm². The mixed units come from the inner engine and
''' are not aligned here.
''' </summary>
Friend Class wBDRS_EUROCODE_ConTBeamCrack
    Inherits cWrapper(Of cBDRS_EUROCODE_ConTBeamCrack)
    Implements cBDRS_EUROCODE_ConTBeamCrack
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The actual crack width in inches. 2=The critical crack width which depends on the bar size and strain of the most stressed reinforcement in the tension zone in inches. 3=The stress in reinforcement under frequent load combination without the effect of prestressing (N/mm²)</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamCrack.GetCapacityParam
                ' Value carries whichever unit the chosen Item uses. A caller reading items 1 and
                ' 3 in one loop must not treat them as the same quantity.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamCrack.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' The Item list matches the solid-concrete strength request, with phi Mn + and phi Mn - in in-kip.
''' The two wrappers still forward to different interfaces and are not interchangeable.
''' </summary>
Friend Class wBDRS_EUROCODE_ConTBeamFlex
    Inherits cWrapper(Of cBDRS_EUROCODE_ConTBeamFlex)
    Implements cBDRS_EUROCODE_ConTBeamFlex
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in in-kip 2=The value of capacity 'phi Mn -' (moment resistance) in in-kip</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamFlex.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamFlex.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the T-beam shear counterpart of wBDRS_EUROCODE_ConcSolidShr, with the same nine-item
''' layout and the same string accessors. Item 1 is again listed as output only.
''' </summary>
Friend Class wBDRS_EUROCODE_ConTBeamShr
    Inherits cWrapper(Of cBDRS_EUROCODE_ConTBeamShr)
    Implements cBDRS_EUROCODE_ConTBeamShr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of 'V' (which is used in EN1992-2 [eq NL.9.2] for the shear resistance)  This is an output only variable.  You cannot set this value or modify the value calculated by the bridge rating engine. (mm2)
	'''The value of capacity'Vrd' (shear resistance) in N. 2=The longitudinal rebar area in tension at or near the face of support ,in^2 3=The value of Vrd (EN1992-2 NL.9.2) ,kip 4=The value of Vrd.c (EN1992-2 NL.9.1[eq 6.2]) ,kip 5=The shear critical crack width, in 6=The shear cracking allowable width, in 7=The shear spacing between transverse reinforcement depends on ( Sv ) ,in 8=The value of Sv is based on the shear spacing between transverse reinforcement given by the user,in 9=The actual shear crack, in</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.GetCapacityParam
                ' The value written by ObjInner is returned through the ByRef argument. The
                ' Integer result is the inner code, passed back without change.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.GetCapacityParamString
                Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.SetCapacityParam
                ' As with the solid-section shear wrapper, a set on item 1 is still forwarded.
                ' Only ObjInner can refuse it.
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.SetCapacityParamString
                ' A string set goes to ObjInner with no check that the Item has a string form.
                Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This Eurocode T-beam strength request lists three items: two moments in in-kip and a shear
''' resistance 'Vn' in kip. Item 3 is present here but absent from the solid-section strength
''' wrapper.
''' </summary>
Friend Class wBDRS_EUROCODE_ConTBeamStr
    Inherits cWrapper(Of cBDRS_EUROCODE_ConTBeamStr)
    Implements cBDRS_EUROCODE_ConTBeamStr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in in-kip 2=The value of capacity 'phi Mn -' (moment resistance) in in-kip 3=The value of capacity 'Vn ' (shear resistance) in kip</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamStr.GetCapacityParam
                ' Reading item 3 gives kip while items 1 and 2 give in-kip. Nothing here scales
                ' them to a common unit.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamStr.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the Eurocode prestressed composite crack request. Item 1 is the calculated crack width
''' and item 2 the allowable width, both in mm according to the list.
''' </summary>
Friend Class wBDRS_EUROCODE_PCCompCrack
    Inherits cWrapper(Of cBDRS_EUROCODE_PCCompCrack)
    Implements cBDRS_EUROCODE_PCCompCrack
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of the maximum calculated crack width, (km3 mm) 2=The a maximum allowable crack width, (mm)</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompCrack.GetCapacityParam
                ' The ratio of item 1 to item 2 is left to the caller. For example, 0.15 mm
                ' calculated against 0.2 mm allowed gives 0.75, and this layer computes neither
                ' value.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompCrack.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' The prestressed composite flexure request has the two-moment layout in in-kip. The wrapper only
''' forwards calls.
''' </summary>
Friend Class wBDRS_EUROCODE_PCCompFlex
    Inherits cWrapper(Of cBDRS_EUROCODE_PCCompFlex)
    Implements cBDRS_EUROCODE_PCCompFlex
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in in-kip 2=The value of capacity 'phi Mn -' (moment resistance) in in-kip</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompFlex.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompFlex.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the prestressed composite shear request. Only item 1 is listed, and it is marked output
''' only, yet both numeric and string setters are exposed.
''' </summary>
Friend Class wBDRS_EUROCODE_PCCompShr
    Inherits cWrapper(Of cBDRS_EUROCODE_PCCompShr)
    Implements cBDRS_EUROCODE_PCCompShr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of 'V' (which is used in EN1992-2 [eq NL.9.2] for the shear resistance)  This is an output only variable.  You cannot set this value or modify the value calculated by the bridge rating engine. (mm2)
	'''The value of capacity'Vrd' (shear resistance) in N.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompShr.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_PCCompShr.GetCapacityParamString
                Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompShr.SetCapacityParam
                ' A numeric set on item 1 is forwarded like any other. The response to an
                ' output-only item comes back as the inner return code.
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_PCCompShr.SetCapacityParamString
                ' The string set is forwarded without the wrapper knowing which Items accept text.
                Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' The prestressed composite strength request has the same two-moment layout as the flexure
''' wrapper, with no extra items.
''' </summary>
Friend Class wBDRS_EUROCODE_PCCompStr
    Inherits cWrapper(Of cBDRS_EUROCODE_PCCompStr)
    Implements cBDRS_EUROCODE_PCCompStr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in in-kip 2=The value of capacity 'phi Mn -' (moment resistance) in in-kip</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompStr.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompStr.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the Eurocode steel I-section constructability request with a single item. The Item text
''' marks it as an output-only ratio, so the setter is exposed but item 1 is not meant to be
''' written.
''' </summary>
Friend Class wBDRS_EUROCODE_SICmpCnstr
    Inherits cWrapper(Of cBDRS_EUROCODE_SICmpCnstr)
    Implements cBDRS_EUROCODE_SICmpCnstr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=the calculated FiberSI ratio (SI) (maximum of the three values j listed above)  This is an output only variable.  You cannot set this value or modify the value calculated by the bridge rating engine.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstr.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstr.SetCapacityParam
                ' A set on the output-only ratio is still forwarded, and the result is judged only
                ' by the returned code.
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' The non-staged variant is the only Eurocode steel I-section request here that also carries
''' demand accessors. Demands are addressed by RequestName, DemandName and Item, and capacities by
''' RequestName and Item alone.
''' </summary>
Friend Class wBDRS_EUROCODE_SICmpCnstNS
    Inherits cWrapper(Of cBDRS_EUROCODE_SICmpCnstNS)
    Implements cBDRS_EUROCODE_SICmpCnstNS
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=the ratio of (allowable axial force/axial force)</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.GetCapacityParam
                ' Item 1 is a ratio of allowable axial force to axial force. Values under 1 mean
                ' the demand exceeds the allowable force, and this layer neither computes nor
                ' clamps the ratio.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="DemandName">DemandName is the name of the demand parameter which is being accesed. DemandName can be either ‘MajorMoment’ or ‘MinorMoment’ or ‘Shear2’ or ‘Shear3’ and the final actual name of the demand parameter shall be made from several parts; DemandName , Item , and BarNum.  Thus. there can be up to twelve demands associated with a particular cracking request and these are identified by the DemandName for the major direction moment (12 Demands) ‘MajorMoment’ and the minor direction moment (12 total Demands) ‘MinorMoment’ and the shear demands in the 2-direction (1 total Demands) ‘Shear3’ And the 3-direction (1 total Demands) ‘Shear3’. The specific rules for parameters ITEM,BARNum and window CrackingControl Demand Names are shown in the table below.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.GetDemandParam
                ' DemandName goes through with no trimming or case folding. Whether 'majormoment'
                ' matches 'MajorMoment' is decided by ObjInner alone. The returned code is the
                ' only signal that a name was not accepted.
                Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.SetDemandParam
                ' A demand set is forwarded for any DemandName and Item pair. The combinations
                ' listed in the DemandName text are not checked in this layer.
                Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the service-load stress-ratio request. Its single item is a maximum applied-to-allowable
''' ratio, so a reading of 1.0 marks the limit and anything above it exceeds the allowable stress.
''' </summary>
Friend Class wBDRS_EUROCODE_SICompServ
    Inherits cWrapper(Of cBDRS_EUROCODE_SICompServ)
    Implements cBDRS_EUROCODE_SICompServ
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The maximum ratio of applied stress to allowable stress for service loads.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICompServ.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICompServ.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the rolling-stress counterpart of the service wrapper, with the same one-item ratio
''' layout.
''' </summary>
Friend Class wBDRS_EUROCODE_SICompSrvRb
    Inherits cWrapper(Of cBDRS_EUROCODE_SICompSrvRb)
    Implements cBDRS_EUROCODE_SICompSrvRb
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The maximum ratio of applied stress to allowable stress for rolling stresses.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICompSrvRb.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICompSrvRb.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the strength-load counterpart. The ratio is read as the service and rolling ones are,
''' with 1.0 as the limit.
''' </summary>
Friend Class wBDRS_EUROCODE_SICompUlt
    Inherits cWrapper(Of cBDRS_EUROCODE_SICompUlt)
    Implements cBDRS_EUROCODE_SICompUlt
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The maximum ratio of applied stress to allowable stress for strength loads.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICompUlt.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICompUlt.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This Eurocode U-section constructability request has three items. Per the Item list, items 2 and
''' 3 depend on Fl.Rd', and item 3 reads zero when Fl.Rd' is below 1. That value comes from
''' ObjInner, since nothing here computes it.
''' </summary>
Friend Class wBDRS_EUROCODE_SteelUCompConstructibility
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompConstructibility)
    Implements cBDRS_EUROCODE_SteelUCompConstructibility
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to dead load, Ed,DL, to the limit states compressive stress in the adjacent edge of the top flange, Ff.Rd and the percentage of that and other calculated ratio's of tensile stress to compresssion flange resistance shown. When using the steelITur_Per  the ‘Per’ indicates that this is scaled to percent of the 5.1(1) limit of a calculated ratio and when using the steelITur the whatever its units are. 2=Corresponding slenderness parameter defined in 6.2.5.3. (Relative slenderness) Fl.Rd'=N.A. ratio of tensile stress in deck due to dead load, Ed,DL, to the limit states compressive stress in the adjacent edge of the top flange(Fst.Rd) The ratio shown is only valid for Fl.Rd'=N.A 3=Ratio of tensile stress in deck due to dead load, Ed,DL, to the limit states compressive stress in the adjacent edge of the top flange (Fst.Rd).  This x is equal to zero if Fl.Rd ' is less than 1.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompConstructibility.GetCapacityParam
                ' Items 1 to 3 come back through the same ByRef Value. A caller reading item 3
                ' right after item 2 gets a fresh value each call, with nothing cached in this
                ' class.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompConstructibility.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the non-staged U-section variant. It keeps one capacity item and adds demand access by
''' 'Flanges', 'Web' or 'Both'.
''' </summary>
Friend Class wBDRS_EUROCODE_SteelUCompConstructibilityNonStgd
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd)
    Implements cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to dead load, Ed,DL, to the limit states compressive stress in the adjacent edge of the top flange, Ff.Rd</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd.GetCapacityParam
                ' Capacity item 1 is the same dead-load-to-flange ratio as in the staged wrapper,
                ' but it is read from a separate interface.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="DemandName">DemandName is the name of the demand parameter which is being accesed. DemandName can be either ‘Flanges’ or ‘Web’or ‘Both‘  These names define where Demand is being extracted from for evaluating the parameter specified by Item. Cases are:
	'''‘Flanges’ -Demand from both flanges.
	'''‘Web’ - Demand from web.
	'''‘Both’ -Demands from the web and both flanges.
	'''The specific rules for parameters ITEM and DemandName are shown in the table below.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd.GetDemandParam
                ' DemandName is one of 'Flanges', 'Web' or 'Both' per the text above, and it is
                ' passed through character for character. An unknown name is left for ObjInner to
                ' reject through the returned code.
                Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd.SetDemandParam
                ' The order of arguments matches GetDemandParam: RequestName, then DemandName,
                ' then Item, then Value. Swapping DemandName and Item here would not compile,
                ' because one is String and the other Integer. The order still has to stay in step
                ' with the interface.
                Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the U-section service request with a single ratio item measured against Fser.
''' </summary>
Friend Class wBDRS_EUROCODE_SteelUCompService
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompService)
    Implements cBDRS_EUROCODE_SteelUCompService
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to dead load, Ed,ser, to the serviceability limit states compressive stress in the adjacent edge of the top flange of the girder, Fser</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompService.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompService.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the U-section service request for deck reinforcing steel. Its single ratio is taken
''' against fsc(DL,ser),Rd instead of a flange stress.
''' </summary>
Friend Class wBDRS_EUROCODE_SteelUCompServiceRebar
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompServiceRebar)
    Implements cBDRS_EUROCODE_SteelUCompServiceRebar
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to dead load, Ed,ser to compressive strength in steel deck reinforcing steel due to dead load, fsc(DL,ser),Rd</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompServiceRebar.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompServiceRebar.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the U-section ultimate request. Its single ratio is taken against FRd at the top flange.
''' </summary>
Friend Class wBDRS_EUROCODE_SteelUCompUltimate
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompUltimate)
    Implements cBDRS_EUROCODE_SteelUCompUltimate
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to dead load, Ed,ULS, to the ultimate limit states compressive stress in the adjacent edge of the top flange of the girder, FRd (N/mm²)</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompUltimate.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompUltimate.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the Indian-code 2010 steel I-section constructability request. Its one item is listed in
''' ksi even though it is described as a ratio, and the value is returned exactly as ObjInner
''' reports it.
''' </summary>
Friend Class wBDRS_IRC2010_SteelICompConstructibility
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompConstructibility)
    Implements cBDRS_IRC2010_SteelICompConstructibility
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to do not proof live dead load, Ed,D, to the limit state compressive stress in the adjacent edge of the top Flange, Ff.Rd  in the girder.  ksi</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibility.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibility.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the non-staged variant of the IRC2010 I-section constructability request. It has the
''' same single capacity item as the staged wrapper plus demand access by region name.
''' </summary>
Friend Class wBDRS_IRC2010_SteelICompConstructibilityNonStgd
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompConstructibilityNonStgd)
    Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to do not proof live dead load, Ed,D, to the limit state compressive stress in the adjacent edge of the top Flange, Ff.Rd  in the girder.  ksi</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="DemandName">DemandName is the name of the demand parameter which is being accesed. DemandName can be either ‘Flanges’ or ‘Web’or ‘Both‘  These names define where Demand is being extracted from for evaluating the parameter specified by Item. Cases are:
	'''‘Flanges’ -Demand from both flanges.
	'''‘Web’ - Demand from web.
	'''‘Both’ -Demands from the web and both flanges.
	'''The specific rules for parameters ITEM and DemandName are shown in the table below.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.GetDemandParam
                ' DemandName picks the region ('Flanges', 'Web' or 'Both') that ObjInner draws
                ' demand from. This layer forwards the name without checking it against those
                ' three.
                Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompConstructibilityNonStgd.SetDemandParam
                ' Demand sets are forwarded for any name and Item. Rejection, if any, comes back
                ' only through the returned code.
                Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2010 I-section rebar request. Its single item is the maximum ratio of rebar
''' tensile stress to rebar strength Frd.
''' </summary>
Friend Class wBDRS_IRC2010_SteelICompRebar
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompRebar)
    Implements cBDRS_IRC2010_SteelICompRebar
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The maximum ratio of the tensile stress in the rebar due to traffic and dead load, Ed, and the compressive strength of the rebar, Frd</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompRebar.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompRebar.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2010 I-section service request. Its single item c is a ratio of concrete tensile
''' stress to extreme-fibre compressive stress under service loads.
''' </summary>
Friend Class wBDRS_IRC2010_SteelICompService
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompService)
    Implements cBDRS_IRC2010_SteelICompService
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of c , the ratio of tensile stress in concrete to compressive stress in the extreme fibre of concrete due to service loads.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompService.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompService.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2010 I-section strength request. Its single item k is the steel-to-concrete
''' stress ratio under strength loads.
''' </summary>
Friend Class wBDRS_IRC2010_SteelICompStrength
    Inherits cWrapper(Of cBDRS_IRC2010_SteelICompStrength)
    Implements cBDRS_IRC2010_SteelICompStrength
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of k , the ratio of tensile stress in steel to compressive stress in the extreme fibre of concrete due to strength loads.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompStrength.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelICompStrength.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2010 U-section constructability request with a single ratio item against Ff.Rd.
''' </summary>
Friend Class wBDRS_IRC2010_SteelUCompConstructibility
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompConstructibility)
    Implements cBDRS_IRC2010_SteelUCompConstructibility
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to dead-load, Ed,DL, to the limit states compressive stress in the adjacent edge of the top flange,Ff.Rd</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibility.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibility.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the non-staged IRC2010 U-section constructability request. It pairs the one-item
''' capacity accessors with demand accessors keyed by 'Flanges', 'Web' or 'Both'.
''' </summary>
Friend Class wBDRS_IRC2010_SteelUCompConstructibilityNonStgd
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompConstructibilityNonStgd)
    Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=Ratio of tensile stress in deck due to dead-load, Ed,DL, to the limit states compressive stress in the adjacent edge of the top flange,Ff.Rd</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="DemandName">DemandName is the name of the demand parameter which is being accesed. DemandName can be either ‘Flanges’ or ‘Web’or ‘Both‘  These names define where Demand is being extracted from for evaluating the parameter specified by Item. Cases are:
	'''‘Flanges’ -Demand from both flanges.
	'''‘Web’ - Demand from web.
	'''‘Both’ -Demands from the web and both flanges.
	'''The specific rules for parameters ITEM and DemandName are shown in the table below.</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.GetDemandParam
                ' The demand value is written by ObjInner into the ByRef Value. This layer adds no
                ' default when the name is unknown.
                Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompConstructibilityNonStgd.SetDemandParam
                ' Demand sets pass straight through. This class keeps no copy of a demand once it
                ' is set.
                Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2010 U-section rebar request, with the same single-ratio layout as the I-section
''' rebar wrapper.
''' </summary>
Friend Class wBDRS_IRC2010_SteelUCompRebar
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompRebar)
    Implements cBDRS_IRC2010_SteelUCompRebar
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The maximum ratio of the tensile stress in the rebar due to traffic and dead load, Ed, and the compressive strength of the rebar, Frd</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompRebar.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompRebar.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2010 U-section service request. Its ratio is taken against the deck strength
''' Fler,Ser.
''' </summary>
Friend Class wBDRS_IRC2010_SteelUCompService
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompService)
    Implements cBDRS_IRC2010_SteelUCompService
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The maximum ratio of the tensile stress in the deck due to service load, Ed,ser, and the compressive strength of the deck, Fler,Ser</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompService.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompService.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2010 U-section strength request. Its ratio is taken against the deck strength FRd
''' under live and dead load.
''' </summary>
Friend Class wBDRS_IRC2010_SteelUCompStrength
    Inherits cWrapper(Of cBDRS_IRC2010_SteelUCompStrength)
    Implements cBDRS_IRC2010_SteelUCompStrength
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The maximum ratio of the tensile stress in the deck due to live and dead load, Ed, and the compressive strength of the deck, FRd</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompStrength.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2010_SteelUCompStrength.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the Indian-code 2011 two-cell concrete box flexure request, with positive and negative
''' moment resistance in kip-ft.
''' </summary>
Friend Class wBDRS_IRC2011_CBox2Flex
    Inherits cWrapper(Of cBDRS_IRC2011_CBox2Flex)
    Implements cBDRS_IRC2011_CBox2Flex
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in kip-ft 2=The value of capacity 'phi Mn -' (moment resistance) in kip-ft</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Flex.GetCapacityParam
                ' Moments here are listed in kip-ft, while the Eurocode flexure wrappers list
                ' theirs in in-kip. No conversion happens in this layer. A capacity of 100 kip-ft
                ' read here is 1200 in-kip in the Eurocode units, so mixing the two sets of values
                ' without a factor of 12 misstates a moment twelvefold.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Flex.SetCapacityParam
                ' A set is passed through in whatever units the caller used. The Item list gives
                ' kip-ft for this request type, so a value prepared in in-kip for a Eurocode
                ' request must be divided by 12 first.
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2011 two-cell box shear request. It has one numeric item, 'Vn' in kip, plus
''' string accessors for items that take text.
''' </summary>
Friend Class wBDRS_IRC2011_CBox2Shr
    Inherits cWrapper(Of cBDRS_IRC2011_CBox2Shr)
    Implements cBDRS_IRC2011_CBox2Shr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'Vn ' (shear resistance) in kip</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Shr.GetCapacityParam
                ' Vn comes back in kip, and no unit change is made here.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_CBox2Shr.GetCapacityParamString
                Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Shr.SetCapacityParam
                ' A set on Vn is forwarded in the caller's units. It must be in kip to agree with
                ' the Item list.
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_CBox2Shr.SetCapacityParamString
                ' The string set goes through untouched, and the inner object decides which Items
                ' accept it.
                Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2011 two-cell box strength request, with the same two-moment kip-ft layout as the
''' flexure wrapper.
''' </summary>
Friend Class wBDRS_IRC2011_CBox2Str
    Inherits cWrapper(Of cBDRS_IRC2011_CBox2Str)
    Implements cBDRS_IRC2011_CBox2Str
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in kip-ft 2=The value of capacity 'phi Mn -' (moment resistance) in kip-ft</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Str.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBox2Str.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2011 single box flexure request. Its item layout and units match the two-cell box
''' flexure wrapper.
''' </summary>
Friend Class wBDRS_IRC2011_CBoxFlex
    Inherits cWrapper(Of cBDRS_IRC2011_CBoxFlex)
    Implements cBDRS_IRC2011_CBoxFlex
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'phi Mn +' (moment resistance) in kip-ft 2=The value of capacity 'phi Mn -' (moment resistance) in kip-ft</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBoxFlex.GetCapacityParam
                ' Same kip-ft units as the IRC2011 two-cell box wrappers. Nothing is scaled or
                ' rounded between the caller and ObjInner.
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBoxFlex.SetCapacityParam
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' This is the IRC2011 single box shear request. It mirrors the two-cell box shear wrapper, with Vn
''' in kip and string accessors.
''' </summary>
Friend Class wBDRS_IRC2011_CBoxShr
    Inherits cWrapper(Of cBDRS_IRC2011_CBoxShr)
    Implements cBDRS_IRC2011_CBoxShr
    ''' <summary>
    ''' These functions are used to get capacity parameters calculated by the bridge rating.
    ''' </summary>
    ''' <param name="RequestName">RequestName is a five-digit identifier (an integer between 10000 and 99999) used to identify a specific code check request. Each request with the bridge object shall be assigned a unique ID specified by the RequestName.</param>
    ''' <param name="Item">Item is a direct access integer (i.e. 1,2, ...) used to identify the specific capacity parameter to be accessed.  Item is-an integer number that identifies the capacity parameter as shown below: 1=The value of capacity 'Vn ' (shear resistance) in kip</param>
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011_CBoxShr.GetCapacityParam
                Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value shall be assigned by the FUNCTION - see discussion below.</param>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_IRC2011_CBoxShr.GetCapacityParamString
                Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011_CBoxShr.SetCapacityParam
                ' Vn is forwarded as passed. No check compares it with a value read earlier.
                Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <param name="Value">Value is the value for the parameter being set. See below for a description of the specific parameters and the values which can be set.</param>
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_IRC2011_CBoxShr.SetCapacityParamString
                ' The string value reaches ObjInner unchanged, and Nothing stays Nothing.
                Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
