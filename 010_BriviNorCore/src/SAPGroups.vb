''' <summary>
''' Names a group and what it represents; cSAPGroups is a plain list that permits duplicate names.
''' </summary>
Public Class cSAPGroup
    Public Name As String
    Public Represents As GroupRepresentations

    Public Sub New()

    End Sub

    Public Sub New(inName As String, inFor As GroupRepresentations)
        Name = inName
        Represents = inFor
    End Sub
End Class

Public Class cSAPGroups
    Inherits List(Of cSAPGroup)
End Class
