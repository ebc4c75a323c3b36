' Forwards every area-property call to the inner object from cWrapper, passing the arguments by
' position and returning its Integer result untouched. These calls cover shell, plane, Asolid,
' layered shell, notional size, modifiers and naming. The class keeps no state, and both
' constructors only hand their argument to the base. Several members come in plain, _1 and _2
' forms with growing parameter lists, and each form calls the inner member of the same name, so
' the wrapper never maps one form onto another. Getters return ByRef outputs in the same order
' their setters take inputs.
Option Strict Off
Option Explicit On

Friend Class wPropArea
    Inherits cWrapper(Of cPropArea)
    Implements cPropArea

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

    ''' <summary>
    ''' PropType defaults to 0 and is always forwarded, so the inner Count always gets an explicit
    ''' PropType, never an omitted argument.
    ''' </summary>
    Private Function Count(Optional PropType As Integer = 0) As Integer Implements cPropArea.Count
        Return ObjInner.Count(PropType)
    End Function

    ''' <summary>
    ''' NumberNames and MyName are outputs written by the inner call. The wrapper neither resizes
    ''' the array nor compares it with the count.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional PropType As Integer = 0) As Integer Implements cPropArea.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, PropType)
    End Function

    Private Function SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropArea.SetModifiers
        Return ObjInner.SetModifiers(Name, Value)
    End Function

    Private Function GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropArea.GetModifiers
        Return ObjInner.GetModifiers(Name, Value)
    End Function

    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cPropArea.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    Private Function Delete(Name As String) As Integer Implements cPropArea.Delete
        Return ObjInner.Delete(Name)
    End Function

    ''' <summary>
    ''' All six values after Name are ByRef outputs. GetShellDesign and SetShellDesign share this
    ''' order, so values read here can be passed straight back to the setter in the same positions.
    ''' </summary>
    Private Function GetShellDesign(Name As String, ByRef MatProp As String, ByRef SteelLayoutOption As Integer, ByRef DesignCoverTopDir1 As Double, ByRef DesignCoverTopDir2 As Double, ByRef DesignCoverBotDir1 As Double, ByRef DesignCoverBotDir2 As Double) As Integer Implements cPropArea.GetShellDesign
        Return ObjInner.GetShellDesign(Name, MatProp, SteelLayoutOption, DesignCoverTopDir1, DesignCoverTopDir2, DesignCoverBotDir1, DesignCoverBotDir2)
    End Function

    ''' <summary>
    ''' The seven arrays go on beside NumberLayers with no length check here. Their order, LayerName
    ''' through NumIntegrationPts, is the same one SetShellLayer takes.
    ''' </summary>
    Private Function GetShellLayer(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MatProp() As String, ByRef Nonlinear() As Boolean, ByRef MatAng() As Double, ByRef NumIntegrationPts() As Integer) As Integer Implements cPropArea.GetShellLayer
        Return ObjInner.GetShellLayer(Name, NumberLayers, LayerName, Dist, Thickness, MatProp, Nonlinear, MatAng, NumIntegrationPts)
    End Function

    ''' <summary>
    ''' This form drops Nonlinear, adds MyType, moves NumIntegrationPts before MatProp and appends
    ''' S11Type, S22Type and S12Type. Arguments go by position, so this order must match the inner
    ''' GetShellLayer_1. The compiler would not catch a swap of two Integer arrays, such as MyType
    ''' and NumIntegrationPts.
    ''' </summary>
    Private Function GetShellLayer_1(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.GetShellLayer_1
        Return ObjInner.GetShellLayer_1(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, S11Type, S22Type, S12Type)
    End Function

    Private Function GetTypeOAPI(Name As String, ByRef PropType As Integer) As Integer Implements cPropArea.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(Name, PropType)
    End Function

    Private Function SetShellDesign(Name As String, MatProp As String, SteelLayoutOption As Integer, DesignCoverTopDir1 As Double, DesignCoverTopDir2 As Double, DesignCoverBotDir1 As Double, DesignCoverBotDir2 As Double) As Integer Implements cPropArea.SetShellDesign
        Return ObjInner.SetShellDesign(Name, MatProp, SteelLayoutOption, DesignCoverTopDir1, DesignCoverTopDir2, DesignCoverBotDir1, DesignCoverBotDir2)
    End Function

    ''' <summary>
    ''' NumberLayers is ByVal here but ByRef in SetShellLayer_1 and SetShellLayer_2, so only those
    ''' two forms can pass a changed count back to the caller.
    ''' </summary>
    Private Function SetShellLayer(Name As String, NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MatProp() As String, ByRef Nonlinear() As Boolean, ByRef MatAng() As Double, ByRef NumIntegrationPts() As Integer) As Integer Implements cPropArea.SetShellLayer
        Return ObjInner.SetShellLayer(Name, NumberLayers, LayerName, Dist, Thickness, MatProp, Nonlinear, MatAng, NumIntegrationPts)
    End Function

    Private Function SetShellLayer_1(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.SetShellLayer_1
        Return ObjInner.SetShellLayer_1(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, S11Type, S22Type, S12Type)
    End Function

    Private Function GetAsolid(Name As String, ByRef MatProp As String, ByRef MatAng As Double, ByRef Arc As Double, ByRef Incompatible As Boolean, ByRef CSys As String, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetAsolid
        Return ObjInner.GetAsolid(Name, MatProp, MatAng, Arc, Incompatible, CSys, Color, Notes, GUID)
    End Function

    ''' <summary>
    ''' stype and Value come back ByRef, in the same order SetNotionalSize takes them.
    ''' </summary>
    Private Function GetNotionalSize(Name As String, ByRef stype As String, ByRef Value As Double) As Integer Implements cPropArea.GetNotionalSize
        Return ObjInner.GetNotionalSize(Name, stype, Value)
    End Function

    Private Function GetPlane(Name As String, ByRef MyType As Integer, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Incompatible As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetPlane
        Return ObjInner.GetPlane(Name, MyType, MatProp, MatAng, Thickness, Incompatible, Color, Notes, GUID)
    End Function

    ''' <summary>
    ''' Calls through cPropArea take their CSys, Color, Notes and GUID defaults from the interface,
    ''' and whatever arrives is forwarded as is. The same trailing Color, Notes and GUID appear in
    ''' SetPlane, SetShell and SetShell_1, and the matching getters return them as ByRef outputs.
    ''' </summary>
    Private Function SetAsolid(Name As String, MatProp As String, MatAng As Double, Arc As Double, Incompatible As Boolean, Optional CSys As String = "Global", Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetAsolid
        Return ObjInner.SetAsolid(Name, MatProp, MatAng, Arc, Incompatible, CSys, Color, Notes, GUID)
    End Function

    Private Function SetNotionalSize(Name As String, stype As String, Value As Double) As Integer Implements cPropArea.SetNotionalSize
        Return ObjInner.SetNotionalSize(Name, stype, Value)
    End Function

    ''' <summary>
    ''' MyType and Thickness take the slots that SetAsolid gives to Arc and CSys. The rest of the
    ''' shared fields keep their relative order.
    ''' </summary>
    Private Function SetPlane(Name As String, MyType As Integer, MatProp As String, MatAng As Double, Thickness As Double, Incompatible As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetPlane
        Return ObjInner.SetPlane(Name, MyType, MatProp, MatAng, Thickness, Incompatible, Color, Notes, GUID)
    End Function

    Private Function GetShell(Name As String, ByRef ShellType As Integer, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Bending As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetShell
        Return ObjInner.GetShell(Name, ShellType, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
    End Function

    ''' <summary>
    ''' GetShell_1 differs from GetShell only by IncludeDrillingDOF, inserted after ShellType. Every
    ''' later argument therefore sits one position further on.
    ''' </summary>
    Private Function GetShell_1(Name As String, ByRef ShellType As Integer, ByRef IncludeDrillingDOF As Boolean, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Bending As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetShell_1
        Return ObjInner.GetShell_1(Name, ShellType, IncludeDrillingDOF, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
    End Function

    Private Function SetShell(Name As String, ShellType As Integer, MatProp As String, MatAng As Double, Thickness As Double, Bending As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetShell
        Return ObjInner.SetShell(Name, ShellType, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
    End Function

    ''' <summary>
    ''' SetShell_1 inserts IncludeDrillingDOF at the same place as GetShell_1, so a value read by
    ''' GetShell_1 can be written back by position.
    ''' </summary>
    Private Function SetShell_1(Name As String, ShellType As Integer, IncludeDrillingDOF As Boolean, MatProp As String, MatAng As Double, Thickness As Double, Bending As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetShell_1
        Return ObjInner.SetShell_1(Name, ShellType, IncludeDrillingDOF, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
    End Function



    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private Function cPropArea_GetShellLayer_2(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef MatBehavior() As Integer, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.GetShellLayer_2
        ' The Implements clause, not the method's own name, binds this method to GetShellLayer_2,
        ' and the call goes to the inner member of that name. MatBehavior sits between MatAng and
        ' S11Type, so the three stress-type arrays move one position later than in the _1 form.
        Return ObjInner.GetShellLayer_2(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, MatBehavior, S11Type, S22Type, S12Type)
    End Function
    Private Function cPropArea_SetShellLayer_2(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef MatBehavior() As Integer, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.SetShellLayer_2
        ' The setter keeps the getter's order, including MatBehavior, and takes NumberLayers ByRef
        ' as SetShellLayer_1 does.
        Return ObjInner.SetShellLayer_2(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, MatBehavior, S11Type, S22Type, S12Type)
    End Function
End Class
