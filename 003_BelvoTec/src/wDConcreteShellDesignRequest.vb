''' <summary>
''' Forwards management of named concrete shell design requests to the inner object: adding,
''' renaming and deleting them, listing them, and reading and setting their groups, combinations and
''' auto-combination case lists. Results and ByRef outputs come straight from the inner call.
''' </summary>
Friend Class wDConcreteShellDesignRequest
    Inherits cWrapper(Of cDConcreteShellDesignRequest)
    Implements cDConcreteShellDesignRequest

    ''' <summary>
    ''' Group, combination and auto-combination lists are passed as arrays together with the
    ''' AutoCombo flag in one call.
    ''' </summary>
    Private Function Add(ByVal RequestName As String, ByVal GroupList() As String, ByVal ComboList() As String, ByVal AutoCombo As Boolean, ByVal AutoComboCaseList() As String) As Integer Implements cDConcreteShellDesignRequest.Add
        Return ObjInner.Add(RequestName, GroupList, ComboList, AutoCombo, AutoComboCaseList)
    End Function

    ''' <summary>
    ''' Renames from RequestName to NewRequestName; duplicate or missing names are handled, if at
    ''' all, by the inner object.
    ''' </summary>
    Private Function ChangeName(ByVal RequestName As String, ByVal NewRequestName As String) As Integer Implements cDConcreteShellDesignRequest.ChangeName
        Return ObjInner.ChangeName(RequestName, NewRequestName)
    End Function

    Private Function Delete(ByVal RequestName As String) As Integer Implements cDConcreteShellDesignRequest.Delete
        Return ObjInner.Delete(RequestName)
    End Function

    ''' <summary>
    ''' The count and the array both return through ByRef from the inner call.
    ''' </summary>
    Private Function GetRequestList(ByRef NumberRequest As Integer, ByRef RequestList() As String) As Integer Implements cDConcreteShellDesignRequest.GetRequestList
        Return ObjInner.GetRequestList(NumberRequest, RequestList)
    End Function

    Private Function GetGroupList(ByVal RequestName As String, ByRef NumberGroup As Integer, ByRef GroupList() As String) As Integer Implements cDConcreteShellDesignRequest.GetGroupList
        Return ObjInner.GetGroupList(RequestName, NumberGroup, GroupList)
    End Function

    ''' <summary>
    ''' SetGroup, SetCombo and SetAutoCombo each pass one whole array for the named request, with no
    ''' merging here.
    ''' </summary>
    Private Function SetGroup(ByVal RequestName As String, ByVal GroupList() As String) As Integer Implements cDConcreteShellDesignRequest.SetGroup
        Return ObjInner.SetGroup(RequestName, GroupList)
    End Function

    Private Function GetComboList(ByVal RequestName As String, ByRef NumberCombo As Integer, ByRef ComboList() As String) As Integer Implements cDConcreteShellDesignRequest.GetComboList
        Return ObjInner.GetComboList(RequestName, NumberCombo, ComboList)
    End Function

    Private Function SetCombo(ByVal RequestName As String, ByVal ComboList() As String) As Integer Implements cDConcreteShellDesignRequest.SetCombo
        Return ObjInner.SetCombo(RequestName, ComboList)
    End Function

    Private Function SetAutoCombo(ByVal RequestName As String, ByVal AutoComboCaseList() As String) As Integer Implements cDConcreteShellDesignRequest.SetAutoCombo
        Return ObjInner.SetAutoCombo(RequestName, AutoComboCaseList)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
