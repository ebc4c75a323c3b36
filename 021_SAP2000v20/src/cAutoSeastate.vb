' Declares the COM contract for automatic seastate settings, each addressed by Name. SetNone takes
' only the name, while GetAuto and SetAuto exchange the same nine settings in the same order,
' GetAuto returning them ByRef and SetAuto receiving them by value.
Option Strict On
Option Explicit On

<System.Runtime.InteropServices.GuidAttribute("475d1951-cdbb-4133-8601-5fc82a0812b6")> _
Public Interface cAutoSeastate

    <System.Runtime.InteropServices.DispIdAttribute(1)> _
    Function SetNone( _
        ByVal Name As String) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(2)> _
    Function GetAuto( _
        ByVal Name As String, _
        ByRef LoadMethod As Integer, _
        ByRef CSys As String, _
        ByRef AdjustGravityLat As Boolean, _
        ByRef AdjustGravityLatFactor As Double, _
        ByRef AdjustGravityVert As Boolean, _
        ByRef AdjustGravityVertFactor As Double, _
        ByRef CenterRotation As Double(), _
        ByRef Parameters As Double(), _
        ByRef IgnorePhase As Boolean) _
        As Integer

    ''' <summary>
    ''' CenterRotation and Parameters arrive ByVal, so the implementation can change their elements
    ''' but cannot replace the caller's array reference.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)> _
    Function SetAuto( _
        ByVal Name As String, _
        ByVal LoadMethod As Integer, _
        ByVal CSys As String, _
        ByVal AdjustGravityLat As Boolean, _
        ByVal AdjustGravityLatFactor As Double, _
        ByVal AdjustGravityVert As Boolean, _
        ByVal AdjustGravityVertFactor As Double, _
        ByVal CenterRotation As Double(), _
        ByVal Parameters As Double(), _
        ByVal IgnorePhase As Boolean) _
        As Integer

End Interface
