' Adapts the inner object to cBDRS_AA_L_07_PCCompShear. Each member forwards to ObjInner, so
' reading and writing numeric or string capacity parameters happens entirely there.
Option Explicit On

Friend Class wBDRS_AA_L_07_PCCompShear
    Inherits cWrapper(Of cBDRS_AA_L_07_PCCompShear)
    Implements cBDRS_AA_L_07_PCCompShear
#Region " Automatic Wrapper Class Code"
    ''' <summary>
    ''' The base class gets the inner object and version.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

#End Region

    ''' <summary>
    ''' Callable only through the interface. The ByRef Value receives whatever the inner call
    ''' writes.
    ''' </summary>
    Private Function cBDRS_AA_L_07_PCCompShear_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompShear.GetCapacityParam
        Return Me.ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' Same read for a String value.
    ''' </summary>
    Private Function cBDRS_AA_L_07_PCCompShear_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_PCCompShear.GetCapacityParamString
        Return Me.ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' Values are sent by value, so the caller's copy stays as it was.
    ''' </summary>
    Private Function cBDRS_AA_L_07_PCCompShear_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_PCCompShear.SetCapacityParam
        Return Me.ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' Text write, forwarded unchanged.
    ''' </summary>
    Private Function cBDRS_AA_L_07_PCCompShear_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_PCCompShear.SetCapacityParamString
        Return Me.ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

End Class
