''' <summary>
''' Pass-through for cModifierFrame: each call goes straight to ObjInner, ungated, and its integer
''' result is returned as is; wNamedAssign.ModifierFrame builds and caches the instance.
''' </summary>
Friend Class wModifierFrame
  Inherits cWrapper(Of cModifierFrame)
  Implements cModifierFrame

  Function ChangeName(Name As String, NewName As String) As Integer Implements cModifierFrame.ChangeName
    Return ObjInner.ChangeName(Name, NewName)
  End Function

  Function Count() As Integer Implements cModifierFrame.Count
    Return ObjInner.Count()
  End Function

  Function Delete(Name As String) As Integer Implements cModifierFrame.Delete
    Return ObjInner.Delete(Name)
  End Function

  Function GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cModifierFrame.GetModifiers
    Return ObjInner.GetModifiers(Name, Value)
  End Function

  ''' <summary>
  ''' NumberNames and MyName are whatever the inner call leaves in them; no check here keeps the
  ''' count and array length in step.
  ''' </summary>
  Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cModifierFrame.GetNameList
    Return ObjInner.GetNameList(NumberNames, MyName)
  End Function

  Function SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cModifierFrame.SetModifiers
    Return ObjInner.SetModifiers(Name, Value)
  End Function

  Public Sub New(ByVal objInner As Object, ByVal version As Double)
    MyBase.New(objInner, version)
  End Sub
End Class
