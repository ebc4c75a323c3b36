''' <summary>
''' Presents the cAutoSeastate interface over an inner object. Each interface call goes, with its
''' arguments in the same order, to the same-named member of ObjInner, and that member's Integer
''' result comes back unchanged. The class holds no state of its own beyond its cWrapper base.
''' </summary>
Friend Class wAutoSeastate
    Inherits cWrapper(Of cAutoSeastate)
    Implements cAutoSeastate

    ''' <summary>
    ''' objInner and version go straight to the cWrapper base, which supplies the ObjInner that
    ''' every method below calls.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
    Private Function cAutoSeastate_SetNone(Name As String) As Integer Implements cAutoSeastate.SetNone
        Return ObjInner.SetNone(Name)
    End Function
    ''' <summary>
    ''' Every output parameter is ByRef here and is passed on as is, so values the inner GetAuto
    ''' writes reach the caller, including the two arrays.
    ''' </summary>
    Private Function cAutoSeastate_GetAuto(Name As String, ByRef LoadMethod As Integer, ByRef CSys As String, ByRef AdjustGravityLat As Boolean, ByRef AdjustGravityLatFactor As Double, ByRef AdjustGravityVert As Boolean, ByRef AdjustGravityVertFactor As Double, ByRef CenterRotation() As Double, ByRef Parameters() As Double, ByRef IgnorePhase As Boolean) As Integer Implements cAutoSeastate.GetAuto
        Return ObjInner.GetAuto(Name, LoadMethod, CSys, AdjustGravityLat, AdjustGravityLatFactor, AdjustGravityVert, AdjustGravityVertFactor, CenterRotation, Parameters, IgnorePhase)
    End Function
    ''' <summary>
    ''' No argument is checked or changed here, so any validation and the meaning of the status code
    ''' come from the inner SetAuto.
    ''' </summary>
    Private Function cAutoSeastate_SetAuto(Name As String, LoadMethod As Integer, CSys As String, AdjustGravityLat As Boolean, AdjustGravityLatFactor As Double, AdjustGravityVert As Boolean, AdjustGravityVertFactor As Double, CenterRotation() As Double, Parameters() As Double, IgnorePhase As Boolean) As Integer Implements cAutoSeastate.SetAuto
        Return ObjInner.SetAuto(Name, LoadMethod, CSys, AdjustGravityLat, AdjustGravityLatFactor, AdjustGravityVert, AdjustGravityVertFactor, CenterRotation, Parameters, IgnorePhase)
    End Function
End Class
