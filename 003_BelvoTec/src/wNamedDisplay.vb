''' <summary>
''' Passes each cNamedDisplay call on to the program's named displays unchanged.
''' </summary>
Friend Class wNamedDisplay
    Inherits cWrapper(Of cNamedDisplay)
    Implements cNamedDisplay

    ''' <summary>
    ''' Passes both values to cWrapper unchanged; the class adds no state of its own.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cNamedDisplay.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    Private Function Count() As Integer Implements cNamedDisplay.Count
        Return ObjInner.Count()
    End Function

    Private Function Delete(Name As String) As Integer Implements cNamedDisplay.Delete
        Return ObjInner.Delete(Name)
    End Function

    ''' <summary>
    ''' NumberNames and MyName are ByRef and are filled by the inner call.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cNamedDisplay.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' Filepath goes to the inner object unchanged; no path check or file handling happens here.
    ''' </summary>
    Private Function SaveToFile(Name As String, Filepath As String) As Integer Implements cNamedDisplay.SaveToFile
        Return ObjInner.SaveToFile(Name, Filepath)
    End Function
End Class
