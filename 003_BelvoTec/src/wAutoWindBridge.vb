''' <summary>
''' Implements cAutoWindBridge by forwarding calls to ObjInner, the inner object kept by the
''' cWrapper base, and returning the inner integer result unchanged. Most methods forward
''' unconditionally. The AASHTO 2020 and IRC 6 2017 getters and setters, and the four-argument auto
''' live load forms, first call CheckVersionMethod; when it returns True they return -99 without
''' touching ObjInner. Getters hand their ByRef parameters straight to the inner call, so the caller
''' sees whatever the inner object writes, while on the -99 path they keep the values the caller
''' passed in. wLoadPatterns.AutoWindBridge creates and caches the instance.
''' </summary>
Friend Class wAutoWindBridge
  Inherits cWrapper(Of cAutoWindBridge)
  Implements cAutoWindBridge

  ''' <summary>
  ''' Reaches ObjInner only when CheckVersionMethod returns False; SetAASHTO2020 passes the same
  ''' five arguments to the same check.
  ''' </summary>
  Function GetAASHTO2020(Name As String, ByRef LimitState As Integer, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef WindSpeed As Double, ByRef ExposureCategory As Integer, ByRef G As Double, ByRef CdSuper As Double, ByRef CdSub As Double) As Integer Implements cAutoWindBridge.GetAASHTO2020
    If Not CheckVersionMethod(2.0, 0, 2.0, 0, 0) Then
      Return ObjInner.GetAASHTO2020(Name, LimitState, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, WindSpeed, ExposureCategory, G, CdSuper, CdSub)
    End If
    ' Reached only when the check returns True: -99 comes from this wrapper, not from ObjInner,
    ' and none of the ByRef outputs are assigned.
    Return -99
  End Function

  ''' <summary>
  ''' Same fifteen parameters as GetAASHTO2020, but with no CheckVersionMethod gate the call always
  ''' reaches ObjInner.
  ''' </summary>
  Function GetAASHTO2018(Name As String, ByRef LimitState As Integer, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef WindSpeed As Double, ByRef ExposureCategory As Integer, ByRef G As Double, ByRef CdSuper As Double, ByRef CdSub As Double) As Integer Implements cAutoWindBridge.GetAASHTO2018
    Return ObjInner.GetAASHTO2018(Name, LimitState, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, WindSpeed, ExposureCategory, G, CdSuper, CdSub)
  End Function

  ''' <summary>
  ''' The three coefficient arrays are ByRef, so if the inner call assigns new arrays the caller's
  ''' variables receive them; NumberAngles comes back separately and is not derived here from any
  ''' array length.
  ''' </summary>
  Function GetAngles(Name As String, ByRef SymmetricTrans As Boolean, ByRef SymmetricLong As Boolean, ByRef UserDefined As Boolean, ByRef NumberAngles As Integer, ByRef Angles() As Double, ByRef TranCoeff() As Double, ByRef LongCoeff() As Double) As Integer Implements cAutoWindBridge.GetAngles
    Return ObjInner.GetAngles(Name, SymmetricTrans, SymmetricLong, UserDefined, NumberAngles, Angles, TranCoeff, LongCoeff)
  End Function

  ''' <summary>
  ''' Three-argument form, ungated; the four-argument overload below adds LLHeight and is the gated
  ''' one.
  ''' </summary>
  Function GetAutoLiveLoad(Name As String, ByRef RefLoadPat As String, ByRef Height As Double) As Integer Implements cAutoWindBridge.GetAutoLiveLoad
    Return ObjInner.GetAutoLiveLoad(Name, RefLoadPat, Height)
  End Function

  ''' <summary>
  ''' VB overload of GetAutoLiveLoad that implements the interface member GetAutoLiveLoad_1 and
  ''' calls ObjInner.GetAutoLiveLoad_1; its CheckVersionMethod arguments match the four-argument
  ''' SetAutoLiveLoad.
  ''' </summary>
  Function GetAutoLiveLoad(Name As String, ByRef RefLoadPat As String, ByRef Height As Double, ByRef LLHeight As Double) As Integer Implements cAutoWindBridge.GetAutoLiveLoad_1
    If Not CheckVersionMethod(1.031, 0, 1.031, 0, 0) Then
      Return ObjInner.GetAutoLiveLoad_1(Name, RefLoadPat, Height, LLHeight)
    End If
    ' Gate refused: RefLoadPat, Height and LLHeight stay as the caller supplied them.
    Return -99
  End Function

  ''' <summary>
  ''' Ungated; unlike the AASHTO, Eurocode and IRC getters it has no SubZProgCalc and SubstructureZ
  ''' pair, only the superstructure height settings.
  ''' </summary>
  Function GetCSAS614(Name As String, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef q As Double, ByRef Cg As Double, ByRef CeProgCalc As Boolean, ByRef Ce As Double, ByRef ChStructure As Double, ByRef ChLiveLoad As Double, ByRef Cv As Double) As Integer Implements cAutoWindBridge.GetCSAS614
    Return ObjInner.GetCSAS614(Name, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, q, Cg, CeProgCalc, Ce, ChStructure, ChLiveLoad, Cv)
  End Function

  ''' <summary>
  ''' Ungated; same Superstructure through SubstructureZ sequence as the AASHTO forms, followed by
  ''' its own set of values ending in Cfx and CfzUp.
  ''' </summary>
  Function GetEurocode12005(Name As String, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef k1 As Double, ByRef Rho As Double, ByRef Cfx As Double, ByRef CfzUp As Double) As Integer Implements cAutoWindBridge.GetEurocode12005
    Return ObjInner.GetEurocode12005(Name, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, WindSpeed, Terrain, Orography, k1, Rho, Cfx, CfzUp)
  End Function

  ''' <summary>
  ''' Gated by the same CheckVersionMethod arguments as SetIRC62017, so -99 from either comes from
  ''' the same check.
  ''' </summary>
  Function GetIRC62017(Name As String, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef vb As Double, ByRef Terrain As Integer, ByRef G As Double, ByRef CDSuper As Double, ByRef CDSub As Double, ByRef CL As Double) As Integer Implements cAutoWindBridge.GetIRC62017
    If Not CheckVersionMethod(1.016, 0, 1.016, 0, 0) Then
      Return ObjInner.GetIRC62017(Name, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, vb, Terrain, G, CDSuper, CDSub, CL)
    End If
    Return -99
  End Function

  ''' <summary>
  ''' All settings are ByVal, so only the integer result flows back; when the gate returns True
  ''' ObjInner.SetAASHTO2020 is never called and -99 is returned.
  ''' </summary>
  Function SetAASHTO2020(Name As String, LimitState As Integer, Superstructure As Boolean, Substructure As Boolean, Vertical As Boolean, GroundElevation As Double, SuperZProgCalc As Boolean, SuperstructureZ As Double, SubZProgCalc As Boolean, SubstructureZ As Double, WindSpeed As Double, ExposureCategory As Integer, G As Double, CdSuper As Double, CdSub As Double) As Integer Implements cAutoWindBridge.SetAASHTO2020
    If Not CheckVersionMethod(2.0, 0, 2.0, 0, 0) Then
      Return ObjInner.SetAASHTO2020(Name, LimitState, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, WindSpeed, ExposureCategory, G, CdSuper, CdSub)
    End If
    Return -99
  End Function

  ''' <summary>
  ''' Ungated counterpart with the same parameter list as SetAASHTO2020.
  ''' </summary>
  Function SetAASHTO2018(Name As String, LimitState As Integer, Superstructure As Boolean, Substructure As Boolean, Vertical As Boolean, GroundElevation As Double, SuperZProgCalc As Boolean, SuperstructureZ As Double, SubZProgCalc As Boolean, SubstructureZ As Double, WindSpeed As Double, ExposureCategory As Integer, G As Double, CdSuper As Double, CdSub As Double) As Integer Implements cAutoWindBridge.SetAASHTO2018
    Return ObjInner.SetAASHTO2018(Name, LimitState, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, WindSpeed, ExposureCategory, G, CdSuper, CdSub)
  End Function

  ''' <summary>
  ''' Scalars are ByVal but the three arrays stay ByRef as the interface declares them, so the
  ''' caller's array variables go to the inner call; NumberAngles is not checked against their
  ''' lengths here.
  ''' </summary>
  Function SetAngles(Name As String, SymmetricTrans As Boolean, SymmetricLong As Boolean, UserDefined As Boolean, NumberAngles As Integer, ByRef Angles() As Double, ByRef TranCoeff() As Double, ByRef LongCoeff() As Double) As Integer Implements cAutoWindBridge.SetAngles
    Return ObjInner.SetAngles(Name, SymmetricTrans, SymmetricLong, UserDefined, NumberAngles, Angles, TranCoeff, LongCoeff)
  End Function

  Function SetAutoLiveLoad(Name As String, RefLoadPat As String, Height As Double) As Integer Implements cAutoWindBridge.SetAutoLiveLoad
    Return ObjInner.SetAutoLiveLoad(Name, RefLoadPat, Height)
  End Function

  ''' <summary>
  ''' Maps to SetAutoLiveLoad_1 on both the interface and ObjInner; gated like its getter, so a
  ''' refused call never reaches ObjInner and returns -99.
  ''' </summary>
  Function SetAutoLiveLoad(Name As String, RefLoadPat As String, Height As Double, LLHeight As Double) As Integer Implements cAutoWindBridge.SetAutoLiveLoad_1
    If Not CheckVersionMethod(1.031, 0, 1.031, 0, 0) Then
      Return ObjInner.SetAutoLiveLoad_1(Name, RefLoadPat, Height, LLHeight)
    End If
    Return -99
  End Function

  Function SetCSAS614(Name As String, Superstructure As Boolean, Substructure As Boolean, Vertical As Boolean, GroundElevation As Double, SuperZProgCalc As Boolean, SuperstructureZ As Double, q As Double, Cg As Double, CeProgCalc As Boolean, Ce As Double, ChStructure As Double, ChLiveLoad As Double, Cv As Double) As Integer Implements cAutoWindBridge.SetCSAS614
    Return ObjInner.SetCSAS614(Name, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, q, Cg, CeProgCalc, Ce, ChStructure, ChLiveLoad, Cv)
  End Function

  Function SetEurocode12005(Name As String, Superstructure As Boolean, Substructure As Boolean, Vertical As Boolean, GroundElevation As Double, SuperZProgCalc As Boolean, SuperstructureZ As Double, SubZProgCalc As Boolean, SubstructureZ As Double, WindSpeed As Double, Terrain As Integer, Orography As Double, k1 As Double, Rho As Double, Cfx As Double, CfzUp As Double) As Integer Implements cAutoWindBridge.SetEurocode12005
    Return ObjInner.SetEurocode12005(Name, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, WindSpeed, Terrain, Orography, k1, Rho, Cfx, CfzUp)
  End Function

  ''' <summary>
  ''' Gated with the same arguments as GetIRC62017.
  ''' </summary>
  Function SetIRC62017(Name As String, Superstructure As Boolean, Substructure As Boolean, Vertical As Boolean, GroundElevation As Double, SuperZProgCalc As Boolean, SuperstructureZ As Double, SubZProgCalc As Boolean, SubstructureZ As Double, vb As Double, Terrain As Integer, G As Double, CDSuper As Double, CDSub As Double, CL As Double) As Integer Implements cAutoWindBridge.SetIRC62017
    If Not CheckVersionMethod(1.016, 0, 1.016, 0, 0) Then
      Return ObjInner.SetIRC62017(Name, Superstructure, Substructure, Vertical, GroundElevation, SuperZProgCalc, SuperstructureZ, SubZProgCalc, SubstructureZ, vb, Terrain, G, CDSuper, CDSub, CL)
    End If
    Return -99
  End Function

  ''' <summary>
  ''' Takes only a name and, unlike the other setters, has no getter partner in this class;
  ''' forwarded without a gate.
  ''' </summary>
  Function SetNoneLiveLoad(Name As String) As Integer Implements cAutoWindBridge.SetNoneLiveLoad
    Return ObjInner.SetNoneLiveLoad(Name)
  End Function

  ''' <summary>
  ''' Passes objInner and version unchanged to cWrapper; wLoadPatterns supplies a SafeProp result
  ''' and OAPIVersionNumberGUI.
  ''' </summary>
  Public Sub New(ByVal objInner As Object, ByVal version As Double)
    MyBase.New(objInner, version)
  End Sub
End Class
