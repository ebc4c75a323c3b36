''' <summary>
''' Forwards preference calls keyed by Item and per-name overwrite calls for this steel design
''' interface to the inner object, returning its status code unchanged.
''' </summary>
Friend Class wDStEN1993_1_1_2022
    Inherits cWrapper(Of cDStEN1993_1_1_2022)
    Implements cDStEN1993_1_1_2022


    ''' <summary>
    ''' Value and ProgDet are both filled through ByRef by the inner call.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStEN1993_1_1_2022.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStEN1993_1_1_2022.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Leaving out ItemType passes eItemType.Objects on to the inner object.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStEN1993_1_1_2022.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStEN1993_1_1_2022.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
