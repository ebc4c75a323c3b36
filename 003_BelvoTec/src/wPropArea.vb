''' <summary>
''' Implements cPropArea by forwarding area property calls to ObjInner and returning the inner
''' integer results unchanged. Several operations have numbered variants: VB overloads of
''' GetShellLayer, SetShellLayer, GetShell and SetShell map through Implements to interface members
''' with _1 or _2 suffixes, and call the ObjInner member of the same suffixed name. Only the two _2
''' shell layer forms are gated, returning -99 without reaching ObjInner when CheckVersionMethod
''' returns True. Optional parameters get their defaults here, so each inner call receives every
''' argument.
''' </summary>
Friend Class wPropArea
  Inherits cWrapper(Of cPropArea)
  Implements cPropArea

  Function ChangeName(Name As String, NewName As String) As Integer Implements cPropArea.ChangeName
    Return ObjInner.ChangeName(Name, NewName)
  End Function

  ''' <summary>
  ''' PropType is optional with a default of 0; the inner Count always receives an explicit value,
  ''' and GetNameList handles PropType the same way.
  ''' </summary>
  Function Count(Optional PropType As Integer = 0) As Integer Implements cPropArea.Count
    Return ObjInner.Count(PropType)
  End Function

  Function Delete(Name As String) As Integer Implements cPropArea.Delete
    Return ObjInner.Delete(Name)
  End Function

  Function GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropArea.GetModifiers
    Return ObjInner.GetModifiers(Name, Value)
  End Function

  Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional PropType As Integer = 0) As Integer Implements cPropArea.GetNameList
    Return ObjInner.GetNameList(NumberNames, MyName, PropType)
  End Function

  ''' <summary>
  ''' Returns six values through ByRef parameters; SetShellDesign takes the same list ByVal.
  ''' </summary>
  Function GetShellDesign(Name As String, ByRef MatProp As String, ByRef SteelLayoutOption As Integer, ByRef DesignCoverTopDir1 As Double, ByRef DesignCoverTopDir2 As Double, ByRef DesignCoverBotDir1 As Double, ByRef DesignCoverBotDir2 As Double) As Integer Implements cPropArea.GetShellDesign
    Return ObjInner.GetShellDesign(Name, MatProp, SteelLayoutOption, DesignCoverTopDir1, DesignCoverTopDir2, DesignCoverBotDir1, DesignCoverBotDir2)
  End Function

  ''' <summary>
  ''' First overload: layers are described with a Boolean Nonlinear array; the _1 and _2 forms drop
  ''' it in favour of integer MyType, S11Type, S22Type and S12Type arrays, and reorder the remaining
  ''' arrays.
  ''' </summary>
  Function GetShellLayer(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MatProp() As String, ByRef Nonlinear() As Boolean, ByRef MatAng() As Double, ByRef NumIntegrationPts() As Integer) As Integer Implements cPropArea.GetShellLayer
    Return ObjInner.GetShellLayer(Name, NumberLayers, LayerName, Dist, Thickness, MatProp, Nonlinear, MatAng, NumIntegrationPts)
  End Function

  ''' <summary>
  ''' Overload resolution separates this form from the _2 form only by the extra MatBehavior array,
  ''' so adding or dropping that argument switches a caller between an ungated and a gated call.
  ''' </summary>
  Function GetShellLayer(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.GetShellLayer_1
    Return ObjInner.GetShellLayer_1(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, S11Type, S22Type, S12Type)
  End Function

  Function GetShellLayer(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef MatBehavior() As Integer, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.GetShellLayer_2
    ' Reaches ObjInner.GetShellLayer_2 only when CheckVersionMethod returns False; the _2
    ' SetShellLayer passes the identical five arguments.
    If Not CheckVersionMethod(1.008, 1.008, 1.008, 1.008, 0) Then
      Return ObjInner.GetShellLayer_2(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, MatBehavior, S11Type, S22Type, S12Type)
    End If
    ' Refused: NumberLayers and every ByRef layer array keep the caller's values, and -99 comes
    ' from this wrapper.
    Return -99
  End Function

  Function GetTypeOAPI(Name As String, ByRef PropType As Integer) As Integer Implements cPropArea.GetTypeOAPI
    Return ObjInner.GetTypeOAPI(Name, PropType)
  End Function

  ''' <summary>
  ''' Value is ByRef in the setter too, matching the interface; its length is not checked here.
  ''' </summary>
  Function SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropArea.SetModifiers
    Return ObjInner.SetModifiers(Name, Value)
  End Function

  Function SetShellDesign(Name As String, MatProp As String, SteelLayoutOption As Integer, DesignCoverTopDir1 As Double, DesignCoverTopDir2 As Double, DesignCoverBotDir1 As Double, DesignCoverBotDir2 As Double) As Integer Implements cPropArea.SetShellDesign
    Return ObjInner.SetShellDesign(Name, MatProp, SteelLayoutOption, DesignCoverTopDir1, DesignCoverTopDir2, DesignCoverBotDir1, DesignCoverBotDir2)
  End Function

  ''' <summary>
  ''' NumberLayers is ByVal in this first form but ByRef in the _1 and _2 forms, as their interface
  ''' members declare; the layer arrays are ByRef in all three.
  ''' </summary>
  Function SetShellLayer(Name As String, NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MatProp() As String, ByRef Nonlinear() As Boolean, ByRef MatAng() As Double, ByRef NumIntegrationPts() As Integer) As Integer Implements cPropArea.SetShellLayer
    Return ObjInner.SetShellLayer(Name, NumberLayers, LayerName, Dist, Thickness, MatProp, Nonlinear, MatAng, NumIntegrationPts)
  End Function

  Function SetShellLayer(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.SetShellLayer_1
    Return ObjInner.SetShellLayer_1(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, S11Type, S22Type, S12Type)
  End Function

  ''' <summary>
  ''' Same gate as the _2 GetShellLayer; if it returns True nothing is forwarded and -99 is
  ''' returned.
  ''' </summary>
  Function SetShellLayer(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef MatBehavior() As Integer, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer Implements cPropArea.SetShellLayer_2
    If Not CheckVersionMethod(1.008, 1.008, 1.008, 1.008, 0) Then
      Return ObjInner.SetShellLayer_2(Name, NumberLayers, LayerName, Dist, Thickness, MyType, NumIntegrationPts, MatProp, MatAng, MatBehavior, S11Type, S22Type, S12Type)
    End If
    Return -99
  End Function

  ''' <summary>
  ''' Reads back all eight settings, including CSys, Color, Notes and GUID, which SetAsolid treats
  ''' as optional.
  ''' </summary>
  Function GetAsolid(Name As String, ByRef MatProp As String, ByRef MatAng As Double, ByRef Arc As Double, ByRef Incompatible As Boolean, ByRef CSys As String, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetAsolid
    Return ObjInner.GetAsolid(Name, MatProp, MatAng, Arc, Incompatible, CSys, Color, Notes, GUID)
  End Function

  ''' <summary>
  ''' stype and Value are passed through untouched; SetNotionalSize below takes the same pair ByVal.
  ''' </summary>
  Function GetNotionalSize(Name As String, ByRef stype As String, ByRef Value As Double) As Integer Implements cPropArea.GetNotionalSize
    Return ObjInner.GetNotionalSize(Name, stype, Value)
  End Function

  ''' <summary>
  ''' GetPlane returns Thickness and Incompatible beside the material settings; SetPlane takes the
  ''' same values ByVal, with Color, Notes and GUID optional.
  ''' </summary>
  Function GetPlane(Name As String, ByRef MyType As Integer, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Incompatible As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetPlane
    Return ObjInner.GetPlane(Name, MyType, MatProp, MatAng, Thickness, Incompatible, Color, Notes, GUID)
  End Function

  ''' <summary>
  ''' CSys, Color, Notes and GUID take the defaults declared here when omitted, so
  ''' ObjInner.SetAsolid always receives nine arguments.
  ''' </summary>
  Function SetAsolid(Name As String, MatProp As String, MatAng As Double, Arc As Double, Incompatible As Boolean, Optional CSys As String = "Global", Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetAsolid
    Return ObjInner.SetAsolid(Name, MatProp, MatAng, Arc, Incompatible, CSys, Color, Notes, GUID)
  End Function

  Function SetNotionalSize(Name As String, stype As String, Value As Double) As Integer Implements cPropArea.SetNotionalSize
    Return ObjInner.SetNotionalSize(Name, stype, Value)
  End Function

  ''' <summary>
  ''' As with SetAsolid, omitted Color, Notes and GUID are filled from these defaults before the
  ''' inner call.
  ''' </summary>
  Function SetPlane(Name As String, MyType As Integer, MatProp As String, MatAng As Double, Thickness As Double, Incompatible As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetPlane
    Return ObjInner.SetPlane(Name, MyType, MatProp, MatAng, Thickness, Incompatible, Color, Notes, GUID)
  End Function

  ''' <summary>
  ''' Nine-argument overload, mapped to GetShell; the ten-argument one below adds IncludeDrillingDOF
  ''' after ShellType and maps to GetShell_1. Neither is gated.
  ''' </summary>
  Function GetShell(Name As String, ByRef ShellType As Integer, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Bending As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetShell
    Return ObjInner.GetShell(Name, ShellType, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
  End Function

  Function GetShell(Name As String, ByRef ShellType As Integer, ByRef IncludeDrillingDOF As Boolean, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Bending As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropArea.GetShell_1
    Return ObjInner.GetShell_1(Name, ShellType, IncludeDrillingDOF, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
  End Function

  Function SetShell(Name As String, ShellType As Integer, MatProp As String, MatAng As Double, Thickness As Double, Bending As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetShell
    Return ObjInner.SetShell(Name, ShellType, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
  End Function

  ''' <summary>
  ''' Adds IncludeDrillingDOF after ShellType and maps to SetShell_1 on the interface and on
  ''' ObjInner; the trailing optional defaults match the nine-argument SetShell.
  ''' </summary>
  Function SetShell(Name As String, ShellType As Integer, IncludeDrillingDOF As Boolean, MatProp As String, MatAng As Double, Thickness As Double, Bending As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropArea.SetShell_1
    Return ObjInner.SetShell_1(Name, ShellType, IncludeDrillingDOF, MatProp, MatAng, Thickness, Bending, Color, Notes, GUID)
  End Function

  ''' <summary>
  ''' Passes both arguments unchanged to the cWrapper constructor.
  ''' </summary>
  Public Sub New(ByVal objInner As Object, ByVal version As Double)
    MyBase.New(objInner, version)
  End Sub
End Class
