''' <summary>
''' Passes auto-seastate queries and settings through to an inner object held by the cWrapper base.
''' Each member takes the same arguments as cAutoSeastate, calls the matching member of ObjInner and
''' returns its integer result unchanged.
''' </summary>
Friend Class wAutoSeastate
    Inherits cWrapper(Of cAutoSeastate)
    Implements cAutoSeastate

    ''' <summary>
    ''' Private yet implementing the interface, so callers reach this and every other member only
    ''' through a cAutoSeastate reference.
    ''' </summary>
    Private Function SetNone(Name As String) As Integer Implements cAutoSeastate.SetNone
        Return ObjInner.SetNone(Name)
    End Function

    ''' <summary>
    ''' Every output is ByRef both here and in the forwarded call, so whatever the inner call
    ''' writes, including new CenterRotation and Parameters arrays, lands in the caller's own
    ''' variables.
    ''' </summary>
    Private Function GetAuto(Name As String, ByRef LoadMethod As Integer, ByRef CSys As String, ByRef AdjustGravityLat As Boolean, ByRef AdjustGravityLatFactor As Double, ByRef AdjustGravityVert As Boolean, ByRef AdjustGravityVertFactor As Double, ByRef CenterRotation() As Double, ByRef Parameters() As Double, ByRef IgnorePhase As Boolean) As Integer Implements cAutoSeastate.GetAuto
        Return ObjInner.GetAuto(Name, LoadMethod, CSys, AdjustGravityLat, AdjustGravityLatFactor, AdjustGravityVert, AdjustGravityVertFactor, CenterRotation, Parameters, IgnorePhase)
    End Function

    Private Function SetAuto(Name As String, LoadMethod As Integer, CSys As String, AdjustGravityLat As Boolean, AdjustGravityLatFactor As Double, AdjustGravityVert As Boolean, AdjustGravityVertFactor As Double, CenterRotation() As Double, Parameters() As Double, IgnorePhase As Boolean) As Integer Implements cAutoSeastate.SetAuto
        Return ObjInner.SetAuto(Name, LoadMethod, CSys, AdjustGravityLat, AdjustGravityLatFactor, AdjustGravityVert, AdjustGravityVertFactor, CenterRotation, Parameters, IgnorePhase)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
