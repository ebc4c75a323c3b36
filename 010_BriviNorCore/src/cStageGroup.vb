''' <summary>
''' Names a stage group; Order is not set by the constructor and starts at 0.
''' </summary>
Public Class cStageGroup
    Public Name As String
    Public Order As Integer


    Public Sub New(ByVal inName As String)
        Name = inName
    End Sub

End Class
