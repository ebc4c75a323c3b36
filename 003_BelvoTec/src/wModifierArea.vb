''' <summary>
''' Implements cModifierArea by forwarding every call to ObjInner without a gate and returning the
''' inner integer result unchanged; wNamedAssign.ModifierArea creates and caches the instance.
''' </summary>
Friend Class wModifierArea
  Inherits cWrapper(Of cModifierArea)
  Implements cModifierArea

  Function ChangeName(Name As String, NewName As String) As Integer Implements cModifierArea.ChangeName
    Return ObjInner.ChangeName(Name, NewName)
  End Function

  Function Count() As Integer Implements cModifierArea.Count
    Return ObjInner.Count()
  End Function

  Function Delete(Name As String) As Integer Implements cModifierArea.Delete
    Return ObjInner.Delete(Name)
  End Function

  Function GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cModifierArea.GetModifiers
    Return ObjInner.GetModifiers(Name, Value)
  End Function

  Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cModifierArea.GetNameList
    Return ObjInner.GetNameList(NumberNames, MyName)
  End Function

  ''' <summary>
  ''' Value stays ByRef even in the setter, as the interface declares, so the caller's array goes to
  ''' the inner call; its length is not checked here.
  ''' </summary>
  Function SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cModifierArea.SetModifiers
    Return ObjInner.SetModifiers(Name, Value)
  End Function

  Public Sub New(ByVal objInner As Object, ByVal version As Double)
    MyBase.New(objInner, version)
  End Sub
End Class
