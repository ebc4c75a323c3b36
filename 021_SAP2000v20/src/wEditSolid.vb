''' <summary>
''' Adapts an object to cEditSolid; its one wrapped member, Divide, forwards Name, N1, N2, N3 and
''' the ByRef NumberSolids and SolidName to ObjInner and returns its integer.
''' </summary>
Friend Class wEditSolid
    Inherits cWrapper(Of cEditSolid)
    Implements cEditSolid

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cEditSolid Wrapper"

    Private Function Divide(ByVal Name As String, ByVal N1 As Integer, ByVal N2 As Integer, _
            ByVal N3 As Integer, ByRef NumberSolids As Integer, ByRef SolidName() As String) As Integer _
            Implements cEditSolid.Divide

        Return ObjInner.Divide(Name, N1, N2, N3, NumberSolids, SolidName)
    End Function

#End Region

End Class
