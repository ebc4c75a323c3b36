' Relays each frame-modifier call to the inner object from cWrapper without altering arguments or
' results. The Integer returned is exactly what the inner member returned, and no state is kept
' beyond the base.
Option Strict Off
Option Explicit On

Friend Class wModifierFrame
    Inherits cWrapper(Of cModifierFrame)
    Implements cModifierFrame

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

    Private Function Count() As Integer Implements cModifierFrame.Count
        Return ObjInner.Count()
    End Function

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cModifierFrame.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Private Function SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cModifierFrame.SetModifiers
        Return ObjInner.SetModifiers(Name, Value)
    End Function

    Private Function GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cModifierFrame.GetModifiers
        Return ObjInner.GetModifiers(Name, Value)
    End Function

    ''' <summary>
    ''' Both names pass through untouched. What happens when NewName clashes with an existing name,
    ''' or Name is absent, is decided by the inner object and shows only in the returned Integer.
    ''' </summary>
    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cModifierFrame.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    Private Function Delete(Name As String) As Integer Implements cModifierFrame.Delete
        Return ObjInner.Delete(Name)
    End Function


End Class
