''' <summary>
''' Solids as point sets with a material property ID and group names, plus their list.
''' </summary>
Public Class cSAPSolids : Inherits List(Of cSAPSolid)

End Class
Public Class cSAPSolid

    Public Points As cSAPPoints
    Public MatPropID As String
    Public Groups As List(Of String)


End Class
