''' <summary>
''' Implements cReleaseFrame by forwarding every call to ObjInner without a gate and returning the
''' inner integer result unchanged; wNamedAssign.ReleaseFrame creates and caches the instance.
''' </summary>
Friend Class wReleaseFrame
  Inherits cWrapper(Of cReleaseFrame)
  Implements cReleaseFrame

  Function ChangeName(Name As String, NewName As String) As Integer Implements cReleaseFrame.ChangeName
    Return ObjInner.ChangeName(Name, NewName)
  End Function

  Function Count() As Integer Implements cReleaseFrame.Count
    Return ObjInner.Count()
  End Function

  Function Delete(Name As String) As Integer Implements cReleaseFrame.Delete
    Return ObjInner.Delete(Name)
  End Function

  Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cReleaseFrame.GetNameList
    Return ObjInner.GetNameList(NumberNames, MyName)
  End Function

  ''' <summary>
  ''' II, JJ, StartValue and EndValue come back through ByRef arrays filled by the inner call.
  ''' </summary>
  Function GetReleases(Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer Implements cReleaseFrame.GetReleases
    Return ObjInner.GetReleases(Name, II, JJ, StartValue, EndValue)
  End Function

  ''' <summary>
  ''' The four arrays stay ByRef in the setter as the interface declares; the wrapper does not check
  ''' that their lengths agree.
  ''' </summary>
  Function SetReleases(Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer Implements cReleaseFrame.SetReleases
    Return ObjInner.SetReleases(Name, II, JJ, StartValue, EndValue)
  End Function

  Public Sub New(ByVal objInner As Object, ByVal version As Double)
    MyBase.New(objInner, version)
  End Sub
End Class
