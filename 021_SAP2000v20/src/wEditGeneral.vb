''' <summary>
''' Adapts an object to cEditGeneral, covering moving, extruding points, frames and areas, and
''' replicating objects. Each private member forwards its arguments in order to ObjInner and returns
''' the inner integer. The constructors hand an object or a channel name to cWrapper. All name
''' arrays are ByRef so the inner call can fill them, while some counts are ByVal inputs and others
''' ByRef outputs.
''' </summary>
Friend Class wEditGeneral
    Inherits cWrapper(Of cEditGeneral)
    Implements cEditGeneral

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cEditGeneral Wrapper"

    ''' <summary>
    ''' Move takes only offsets and no name, so the inner object decides which objects move.
    ''' </summary>
    Private Function Move(ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double) As Integer _
            Implements cEditGeneral.Move

        Return ObjInner.Move(DX, DY, DZ)
    End Function

    ''' <summary>
    ''' NumberAreas is ByVal here while AreaName is ByRef; Remove defaults to False and is always
    ''' forwarded.
    ''' </summary>
    Private Function ExtrudeFrameToAreaLinear(ByVal Name As String, ByVal PropName As String, _
            ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal NumberAreas As Integer, _
            ByRef AreaName() As String, Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ExtrudeFrameToAreaLinear

        Return ObjInner.ExtrudeFrameToAreaLinear(Name, PropName, DX, DY, DZ, NumberAreas, AreaName, Remove)
    End Function

    ''' <summary>
    ''' The radial variants add RotateAxis, a point X, Y, Z, IncrementAng and TotalRise, passed on
    ''' in exactly this order; IncrementAng and TotalRise are both Double, so swapping them in the
    ''' inner call would still compile.
    ''' </summary>
    Private Function ExtrudeFrameToAreaRadial(ByVal Name As String, ByVal PropName As String, _
            ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, _
            ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal NumberAreas As Integer, _
            ByRef AreaName() As String, Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ExtrudeFrameToAreaRadial

        Return ObjInner.ExtrudeFrameToAreaRadial(Name, PropName, RotateAxis, X, Y, Z, IncrementAng, _
            TotalRise, NumberAreas, AreaName, Remove)
    End Function

    ''' <summary>
    ''' There is no Remove flag here, unlike the frame-to-area extrusions.
    ''' </summary>
    Private Function ExtrudePointToFrameLinear(ByVal Name As String, ByVal PropName As String, _
            ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal NumberFrames As Integer, _
            ByRef FrameName() As String) As Integer _
            Implements cEditGeneral.ExtrudePointToFrameLinear

        Return ObjInner.ExtrudePointToFrameLinear(Name, PropName, DX, DY, DZ, NumberFrames, FrameName)
    End Function

    Private Function ExtrudePointToFrameRadial(ByVal Name As String, ByVal PropName As String, _
            ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, _
            ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal NumberFrames As Integer, _
            ByRef FrameName() As String) As Integer _
            Implements cEditGeneral.ExtrudePointToFrameRadial

        Return ObjInner.ExtrudePointToFrameRadial(Name, PropName, RotateAxis, X, Y, Z, IncrementAng, _
            TotalRise, NumberFrames, FrameName)
    End Function

    ''' <summary>
    ''' NPlus3 and NMinus3 are Integers and TPlus3 and TMinus3 are Doubles, alternating in the list;
    ''' NumberSolids is ByRef, unlike NumberAreas in the frame extrusions.
    ''' </summary>
    Private Function ExtrudeAreaToSolidLinearNormal(ByVal Name As String, ByVal PropName As String, _
            ByVal NPlus3 As Integer, ByVal TPlus3 As Double, ByVal NMinus3 As Integer, _
            ByVal TMinus3 As Double, ByRef NumberSolids As Integer, ByRef SolidName() As String, _
            Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ExtrudeAreaToSolidLinearNormal

        Return ObjInner.ExtrudeAreaToSolidLinearNormal(Name, PropName, NPlus3, TPlus3, NMinus3, TMinus3, _
            NumberSolids, SolidName, Remove)
    End Function

    ''' <summary>
    ''' Number is an input and NumberSolids is a separate ByRef output; the two are distinct
    ''' parameters and not interchangeable.
    ''' </summary>
    Private Function ExtrudeAreaToSolidLinearUser(ByVal Name As String, ByVal PropName As String, _
            ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal Number As Integer, _
            ByRef NumberSolids As Integer, ByRef SolidName() As String, _
            Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ExtrudeAreaToSolidLinearUser

        Return ObjInner.ExtrudeAreaToSolidLinearUser(Name, PropName, DX, DY, DZ, Number, NumberSolids, _
            SolidName, Remove)
    End Function

    Private Function ExtrudeAreaToSolidRadial(ByVal Name As String, ByVal PropName As String, _
            ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, _
            ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal Number As Integer, _
            ByRef NumberSolids As Integer, ByRef SolidName() As String, _
            Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ExtrudeAreaToSolidRadial

        Return ObjInner.ExtrudeAreaToSolidRadial(Name, PropName, RotateAxis, X, Y, Z, IncrementAng, _
            TotalRise, Number, NumberSolids, SolidName, Remove)
    End Function

    ''' <summary>
    ''' ObjectName and ObjectType are two separate ByRef arrays, returned alongside the single
    ''' NumberObjects count.
    ''' </summary>
    Private Function ReplicateLinear(ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, _
            ByVal Number As Integer, ByRef NumberObjects As Integer, ByRef ObjectName() As String, _
            ByRef ObjectType() As Integer, Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ReplicateLinear

        Return ObjInner.ReplicateLinear(DX, DY, DZ, Number, NumberObjects, ObjectName, ObjectType, Remove)
    End Function

    ''' <summary>
    ''' Plane is followed by three points X1 to Z3, forwarded as nine Doubles in order; because they
    ''' share one type, a misplaced coordinate would compile unnoticed.
    ''' </summary>
    Private Function ReplicateMirror(ByVal Plane As Integer, ByVal X1 As Double, ByVal Y1 As Double, _
            ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, _
            ByVal X3 As Double, ByVal Y3 As Double, ByVal Z3 As Double, ByRef NumberObjects As Integer, _
            ByRef ObjectName() As String, ByRef ObjectType() As Integer, _
            Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ReplicateMirror

        Return ObjInner.ReplicateMirror(Plane, X1, Y1, Z1, X2, Y2, Z2, X3, Y3, Z3, NumberObjects, _
            ObjectName, ObjectType, Remove)
    End Function

    ''' <summary>
    ''' Two points X1 to Z2 are followed by Number and Ang, and the outputs are the same three as in
    ''' the other replicate calls.
    ''' </summary>
    Private Function ReplicateRadial(ByVal RotateAxis As Integer, ByVal X1 As Double, ByVal Y1 As Double, _
            ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, _
            ByVal Number As Integer, ByVal Ang As Double, ByRef NumberObjects As Integer, _
            ByRef ObjectName() As String, ByRef ObjectType() As Integer, _
            Optional ByVal Remove As Boolean = False) As Integer _
            Implements cEditGeneral.ReplicateRadial

        Return ObjInner.ReplicateRadial(RotateAxis, X1, Y1, Z1, X2, Y2, Z2, Number, Ang, NumberObjects, _
            ObjectName, ObjectType, Remove)
    End Function

#End Region

End Class
