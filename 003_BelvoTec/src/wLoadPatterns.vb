''' <summary>
''' Implements cLoadPatterns by forwarding load pattern calls to ObjInner with results returned
''' unchanged, and exposes four sub-objects as wrapper instances. Each sub-object property builds
''' its wrapper on first read, from SafeProp applied to a lambda that reads the same property on the
''' inner object, with OAPIVersionNumberGUI as version. It keeps that wrapper in a private field so
''' later reads return the same instance. No call here goes through CheckVersionMethod.
''' </summary>
Friend Class wLoadPatterns
  Inherits cWrapper(Of cLoadPatterns)
  Implements cLoadPatterns

  ''' <summary>
  ''' Defaults for SelfWTMultiplier (0) and AddAnalysisCase (True) are filled in here, so the inner
  ''' Add always receives all four arguments.
  ''' </summary>
  Function Add(Name As String, MyType As eLoadPatternType, Optional SelfWTMultiplier As Double = 0, Optional AddAnalysisCase As Boolean = True) As Integer Implements cLoadPatterns.Add
    Return ObjInner.Add(Name, MyType, SelfWTMultiplier, AddAnalysisCase)
  End Function

  ''' <summary>
  ''' Nothing until AutoSeismic is first read; after that it is never cleared in this class, so the
  ''' inner property is not consulted again.
  ''' </summary>
  Private m_AutoSeismic As wAutoSeismic
  ReadOnly Property AutoSeismic As cAutoSeismic Implements cLoadPatterns.AutoSeismic
    Get
      If m_AutoSeismic Is Nothing Then
        ' The lambda is typed on cLoadPatterns so SafeProp can read AutoSeismic from the inner
        ' object; its result becomes the new wrapper's inner object.
        m_AutoSeismic = New wAutoSeismic(SafeProp(Function(t As cLoadPatterns) t.AutoSeismic), OAPIVersionNumberGUI)
      End If
      Return m_AutoSeismic
    End Get
  End Property

  Private m_AutoWind As wAutoWind
  ReadOnly Property AutoWind As cAutoWind Implements cLoadPatterns.AutoWind
    Get
      If m_AutoWind Is Nothing Then
        m_AutoWind = New wAutoWind(SafeProp(Function(t As cLoadPatterns) t.AutoWind), OAPIVersionNumberGUI)
      End If
      Return m_AutoWind
    End Get
  End Property

  Function ChangeName(Name As String, NewName As String) As Integer Implements cLoadPatterns.ChangeName
    Return ObjInner.ChangeName(Name, NewName)
  End Function

  Function Count() As Integer Implements cLoadPatterns.Count
    Return ObjInner.Count()
  End Function

  Function Delete(Name As String) As Integer Implements cLoadPatterns.Delete
    Return ObjInner.Delete(Name)
  End Function

  Function GetAutoSeismicCode(Name As String, ByRef CodeName As String) As Integer Implements cLoadPatterns.GetAutoSeismicCode
    Return ObjInner.GetAutoSeismicCode(Name, CodeName)
  End Function

  Function GetAutoWindCode(Name As String, ByRef CodeName As String) As Integer Implements cLoadPatterns.GetAutoWindCode
    Return ObjInner.GetAutoWindCode(Name, CodeName)
  End Function

  Function GetLoadType(Name As String, ByRef MyType As eLoadPatternType) As Integer Implements cLoadPatterns.GetLoadType
    Return ObjInner.GetLoadType(Name, MyType)
  End Function

  ''' <summary>
  ''' The inner call fills NumberNames and MyName; the wrapper neither sizes the array nor compares
  ''' it with the count.
  ''' </summary>
  Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cLoadPatterns.GetNameList
    Return ObjInner.GetNameList(NumberNames, MyName)
  End Function

  Function GetSelfWTMultiplier(Name As String, ByRef SelfWTMultiplier As Double) As Integer Implements cLoadPatterns.GetSelfWTMultiplier
    Return ObjInner.GetSelfWTMultiplier(Name, SelfWTMultiplier)
  End Function

  Function SetLoadType(Name As String, MyType As eLoadPatternType) As Integer Implements cLoadPatterns.SetLoadType
    Return ObjInner.SetLoadType(Name, MyType)
  End Function

  Function SetSelfWTMultiplier(Name As String, SelfWTMultiplier As Double) As Integer Implements cLoadPatterns.SetSelfWTMultiplier
    Return ObjInner.SetSelfWTMultiplier(Name, SelfWTMultiplier)
  End Function

  Private m_AutoSeastate As wAutoSeastate
  ReadOnly Property AutoSeastate As cAutoSeastate Implements cLoadPatterns.AutoSeastate
    Get
      If m_AutoSeastate Is Nothing Then
        m_AutoSeastate = New wAutoSeastate(SafeProp(Function(t As cLoadPatterns) t.AutoSeastate), OAPIVersionNumberGUI)
      End If
      Return m_AutoSeastate
    End Get
  End Property

  Function GetAutoWaveCode(Name As String, ByRef CodeName As String) As Integer Implements cLoadPatterns.GetAutoWaveCode
    Return ObjInner.GetAutoWaveCode(Name, CodeName)
  End Function

  ''' <summary>
  ''' Cache for the wrapper that carries the gated bridge wind methods; built with
  ''' OAPIVersionNumberGUI as its version like the other three.
  ''' </summary>
  Private m_AutoWindBridge As wAutoWindBridge
  ReadOnly Property AutoWindBridge As cAutoWindBridge Implements cLoadPatterns.AutoWindBridge
    Get
      If m_AutoWindBridge Is Nothing Then
        m_AutoWindBridge = New wAutoWindBridge(SafeProp(Function(t As cLoadPatterns) t.AutoWindBridge), OAPIVersionNumberGUI)
      End If
      Return m_AutoWindBridge
    End Get
  End Property

  Public Sub New(ByVal objInner As Object, ByVal version As Double)
    MyBase.New(objInner, version)
  End Sub
End Class
