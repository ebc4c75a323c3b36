' Exposes the load-pattern interface by handing each call to an inner object kept by the cWrapper
' base and returning that object's Integer result unchanged, with no checks or translation of its
' own. Three child wrappers, for auto seismic, auto wind and auto seastate, are built once in a
' constructor and then returned by read-only properties, so every later read gets the same
' instance. The two constructors differ only in where the children come from: the matching
' properties of the wrapped object, or the same channel name this wrapper was given. All members
' are Private and bound by Implements, so code reaches them only through a cLoadPatterns
' reference.
Option Strict Off
Option Explicit On

Friend Class wLoadPatterns
    Inherits cWrapper(Of cLoadPatterns)
    Implements cLoadPatterns

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
        ' VB names ignore case, so the parameter objInner shadows the base ObjInner member here.
        ' These child lookups therefore run late-bound on the Object argument, which Option Strict
        ' Off allows, and a missing property fails at run time rather than at compile time.
        m_AutoSeismic = New wAutoSeismic(ObjInner.AutoSeismic)
        m_AutoWind = New wAutoWind(ObjInner.AutoWind)
        m_AutoSeastate = New wAutoSeastate(ObjInner.AutoSeastate)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
        ' Each child gets this wrapper's channel name, not a sub-object, so all four talk over one
        ' channel.
        m_AutoSeismic = New wAutoSeismic(channelName)
        m_AutoWind = New wAutoWind(channelName)
        m_AutoSeastate = New wAutoSeastate(channelName)
    End Sub

    Private m_AutoSeismic As wAutoSeismic
    Private ReadOnly Property AutoSeismic() As cAutoSeismic Implements cLoadPatterns.AutoSeismic
        Get
            Return m_AutoSeismic
        End Get
    End Property

    Private m_AutoWind As wAutoWind
    Private ReadOnly Property AutoWind() As cAutoWind Implements cLoadPatterns.AutoWind
        Get
            Return m_AutoWind
        End Get
    End Property


    ''' <summary>
    ''' A call made through cLoadPatterns takes its optional defaults from the interface, not from
    ''' this declaration. Whatever values arrive are forwarded by position, so this argument order
    ''' must match the inner Add.
    ''' </summary>
    Private Function Add(Name As String, MyType As eLoadPatternType, Optional SelfWTMultiplier As Double = 0, Optional AddAnalysisCase As Boolean = True) As Integer Implements cLoadPatterns.Add
        Return ObjInner.Add(Name, MyType, SelfWTMultiplier, AddAnalysisCase)
    End Function

    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cLoadPatterns.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    Private Function Count() As Integer Implements cLoadPatterns.Count
        Return ObjInner.Count()
    End Function

    Private Function Delete(Name As String) As Integer Implements cLoadPatterns.Delete
        Return ObjInner.Delete(Name)
    End Function

    Private Function GetAutoSeismicCode(Name As String, ByRef CodeName As String) As Integer Implements cLoadPatterns.GetAutoSeismicCode
        Return ObjInner.GetAutoSeismicCode(Name, CodeName)
    End Function

    Private Function GetAutoWindCode(Name As String, ByRef CodeName As String) As Integer Implements cLoadPatterns.GetAutoWindCode
        Return ObjInner.GetAutoWindCode(Name, CodeName)
    End Function

    Private Function GetLoadType(Name As String, ByRef MyType As eLoadPatternType) As Integer Implements cLoadPatterns.GetLoadType
        Return ObjInner.GetLoadType(Name, MyType)
    End Function

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cLoadPatterns.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Private Function GetSelfWTMultiplier(Name As String, ByRef SelfWTMultiplier As Double) As Integer Implements cLoadPatterns.GetSelfWTMultiplier
        Return ObjInner.GetSelfWTMultiplier(Name, SelfWTMultiplier)
    End Function

    Private Function SetLoadType(Name As String, MyType As eLoadPatternType) As Integer Implements cLoadPatterns.SetLoadType
        Return ObjInner.SetLoadType(Name, MyType)
    End Function

    Private Function SetSelfWTMultiplier(Name As String, SelfWTMultiplier As Double) As Integer Implements cLoadPatterns.SetSelfWTMultiplier
        Return ObjInner.SetSelfWTMultiplier(Name, SelfWTMultiplier)
    End Function

    Private m_AutoSeastate As wAutoSeastate
    Private ReadOnly Property AutoSeastate() As cAutoSeastate Implements cLoadPatterns.AutoSeastate
        Get
            Return m_AutoSeastate
        End Get
    End Property

    Private Function GetAutoWaveCode(Name As String, ByRef CodeName As String) As Integer Implements cLoadPatterns.GetAutoWaveCode
        Return ObjInner.GetAutoWaveCode(Name, CodeName)
    End Function

End Class
