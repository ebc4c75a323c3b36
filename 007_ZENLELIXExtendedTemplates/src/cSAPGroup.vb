''' <summary>
''' Holds a group's Name, typed as Double, together with its GroupRepresentations value.
''' </summary>
Public Class cSAPGroup

    Public Name As Double
    Public Represents As GroupRepresentations

    Public Sub New()

    End Sub

    Public Sub New(inName As String, inFor As GroupRepresentations)
    End Sub

End Class
