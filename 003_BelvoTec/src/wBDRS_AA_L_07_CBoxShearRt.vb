' Implements cBDRS_AA_L_07_CBoxShearRt by delegation. Numeric and string capacity parameters are
' read and written on the inner object that cWrapper holds, and results are returned unchanged.
Option Explicit On

Friend Class wBDRS_AA_L_07_CBoxShearRt
    Inherits cWrapper(Of cBDRS_AA_L_07_CBoxShearRt)
    Implements cBDRS_AA_L_07_CBoxShearRt
#Region " Automatic Wrapper Class Code"
    ''' <summary>
    ''' All set-up happens in the cWrapper constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

#End Region

    ''' <summary>
    ''' Value is ByRef, so the caller's variable receives what the inner call stores in it.
    ''' </summary>
    Private Function cBDRS_AA_L_07_CBoxShearRt_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.GetCapacityParam
        Return Me.ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' The String variant works the same way, returning text through Value.
    ''' </summary>
    Private Function cBDRS_AA_L_07_CBoxShearRt_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.GetCapacityParamString
        Return Me.ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function


    Private Function cBDRS_AA_L_07_CBoxShearRt_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.SetCapacityParam
        Return Me.ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' RequestName and Item are passed exactly as given.
    ''' </summary>
    Private Function cBDRS_AA_L_07_CBoxShearRt_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_L_07_CBoxShearRt.SetCapacityParamString
        Return Me.ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

End Class
