''' <summary>
''' Forwards preference calls keyed by Item and per-name overwrite calls to the inner object,
''' returning its status code and, on reads, its ByRef outputs.
''' </summary>
Friend Class wDConcShellACI350_20
    Inherits cWrapper(Of cDConcShellACI350_20)
    Implements cDConcShellACI350_20


    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDConcShellACI350_20.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDConcShellACI350_20.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' ProgDet comes back with Value from the same inner call.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDConcShellACI350_20.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    ''' <summary>
    ''' Omitting ItemType sends eItemType.Objects; any other value is passed through as given.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDConcShellACI350_20.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
