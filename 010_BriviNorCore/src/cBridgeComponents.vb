' Keeps a list of bridge components and adds helpers to count members of one exact runtime type,
' to test whether a name is taken, and to deep-copy the list by cloning every member.
Imports System.Drawing.Design

Public Class cBridgeComponents
    Inherits List(Of cBridgeComponent)
    Public Sub New()
    End Sub

    ''' <summary>
    ''' finds the count of objects of one type (obj)   
    ''' </summary>
    ''' <param name="inObj"></param>
    ''' <returns></returns>
    Public Function GetObjectCount(ByVal inObj As cBridgeComponent) As Integer
        Dim Res = 0
        For i As Integer = 0 To Me.Count - 1
            ' Matches the exact runtime type, so a subclass of inObj's type is not counted; inObj
            ' itself only supplies the type and does not have to be in the list.
            If Me(i).GetType() Is inObj.GetType() Then
                Res = Res + 1
            End If
        Next
        Return Res
    End Function

    Public Function NameExists(ByVal inName As String) As Boolean
        For i As Integer = 0 To Me.Count - 1
            ' Uses ordinary string equality, so the check is case-sensitive.
            If Me(i).Name = inName Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function Clone() As cBridgeComponents
        Dim res As New cBridgeComponents
        For i As Integer = 0 To Me.Count - 1
            ' Each member's own Clone builds the copy, so the new list shares no component objects
            ' with this one; DirectCast throws if a Clone returns something that is not a
            ' cBridgeComponent.
            res.Add(DirectCast(Me(i).Clone(), cBridgeComponent))
        Next
        Return res

    End Function

End Class
