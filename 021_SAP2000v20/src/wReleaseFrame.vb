' Relays frame-release calls to the inner object from cWrapper and returns its Integer result
' unchanged. No state is kept beyond the base, and both constructors only pass their argument to
' it.
Option Strict Off
Option Explicit On

Friend Class wReleaseFrame
    Inherits cWrapper(Of cReleaseFrame)
    Implements cReleaseFrame

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

    Private Function Count() As Integer Implements cReleaseFrame.Count
        Return ObjInner.Count()
    End Function

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cReleaseFrame.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' GetReleases and SetReleases share one argument list: four ByRef arrays after Name, in the
    ''' order II, JJ, StartValue, EndValue. The wrapper neither sizes nor checks them, so any length
    ''' rule is left to the inner object.
    ''' </summary>
    Private Function GetReleases(Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer Implements cReleaseFrame.GetReleases
        Return ObjInner.GetReleases(Name, II, JJ, StartValue, EndValue)
    End Function

    ''' <summary>
    ''' The arrays are ByRef even in the setter, so the inner call could replace the caller's
    ''' arrays.
    ''' </summary>
    Private Function SetReleases(Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer Implements cReleaseFrame.SetReleases
        Return ObjInner.SetReleases(Name, II, JJ, StartValue, EndValue)
    End Function

    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cReleaseFrame.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    Private Function Delete(Name As String) As Integer Implements cReleaseFrame.Delete
        Return ObjInner.Delete(Name)
    End Function


End Class
