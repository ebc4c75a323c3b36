''' <summary>
''' Passes each cDesignForces call on to the program's design forces unchanged.
''' </summary>
Friend Class wDesignForces
    Inherits cWrapper(Of cDesignForces)
    Implements cDesignForces

    ''' <summary>
    ''' Takes the inner object as a plain Object and hands it and the version to cWrapper unchanged.
    ''' Nothing is checked or stored in this class itself.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Private, so it is reached only as cDesignForces.BeamDesignForces. VB binds an optional
    ''' default at the call site, so such calls use the interface's ItemType default rather than the
    ''' one written here. All ten ByRef outputs go straight to the inner call, and its Integer
    ''' result comes back as is.
    ''' </summary>
    Private Function BeamDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignForces.BeamDesignForces
        Return ObjInner.BeamDesignForces(Name, NumberResults, FrameName, ComboName, Station, P, V2, V3, T, M2, M3, ItemType)
    End Function

    ''' <summary>
    ''' Has the same shape as BeamDesignForces, with every argument forwarded in the same order. No
    ''' count or array is sized, checked or copied here, so the caller gets whatever the inner call
    ''' leaves in them.
    ''' </summary>
    Private Function BraceDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignForces.BraceDesignForces
        Return ObjInner.BraceDesignForces(Name, NumberResults, FrameName, ComboName, Station, P, V2, V3, T, M2, M3, ItemType)
    End Function

    ''' <summary>
    ''' Follows the same pass-through pattern for columns. The Integer status is neither read nor
    ''' translated before it is returned.
    ''' </summary>
    Private Function ColumnDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignForces.ColumnDesignForces
        Return ObjInner.ColumnDesignForces(Name, NumberResults, FrameName, ComboName, Station, P, V2, V3, T, M2, M3, ItemType)
    End Function
End Class
