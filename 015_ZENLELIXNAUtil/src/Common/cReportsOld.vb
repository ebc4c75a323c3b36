Namespace Common
Public Class cReportsOld
    Inherits cBaseObjectCollection

    ''' <summary>
    ''' Stores the report through the base Add, which drops Nothing. inKey has no effect.
    ''' </summary>
    Public Overloads Sub Add(ByVal inObj As cReportOld, Optional ByVal inKey As String = "")
        MyBase.Add(inObj)
    End Sub
    ''' <summary>
    ''' Out-of-range indexes are ignored instead of raising an error.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Index As Integer)
        If Index > Count() - 1 Or Index < 0 Then Exit Sub
        RemoveAt(Index)
    End Sub
    Public Overloads ReadOnly Property Item(ByVal Index As Integer) As cReportOld
        Get
            Item = MyBase.Item(Index)
        End Get
    End Property
End Class
End Namespace
