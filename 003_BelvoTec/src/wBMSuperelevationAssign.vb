''' <summary>
''' Forwards each superelevation call unchanged to the inner object held by the cWrapper base and
''' returns that object's integer result, adding no logic of its own.
''' </summary>
Friend Class wBMSuperelevationAssign
    Inherits cWrapper(Of cBMSuperelevationAssign)
    Implements cBMSuperelevationAssign

    Private Function GetOption(Name As String, ByRef SuperelevationOption As Integer) As Integer Implements cBMSuperelevationAssign.GetOption
        Return ObjInner.GetOption(Name, SuperelevationOption)
    End Function

    Private Function GetConstant(Name As String, ByRef Value As Double) As Integer Implements cBMSuperelevationAssign.GetConstant
        Return ObjInner.GetConstant(Name, Value)
    End Function

    Private Function SetConstant(Name As String, Value As Double) As Integer Implements cBMSuperelevationAssign.SetConstant
        Return ObjInner.SetConstant(Name, Value)
    End Function

    ''' <summary>
    ''' GetUser fills NumberValues and the Station and Value arrays through ByRef. SetUser takes the
    ''' count ByVal but still passes both arrays ByRef.
    ''' </summary>
    Private Function GetUser(Name As String, ByRef NumberValues As Integer, ByRef Station() As Double, ByRef Value() As Double) As Integer Implements cBMSuperelevationAssign.GetUser
        Return ObjInner.GetUser(Name, NumberValues, Station, Value)
    End Function

    Private Function SetUser(Name As String, NumberValues As Integer, ByRef Station() As Double, ByRef Value() As Double) As Integer Implements cBMSuperelevationAssign.SetUser
        Return ObjInner.SetUser(Name, NumberValues, Station, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
