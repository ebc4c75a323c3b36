''' <summary>
''' Typed list of cSAPAreaProp with only base list behaviour.
''' </summary>
Public Class cSAPAreaProps
    Inherits List(Of cSAPAreaProp)

    Public Sub New()


    End Sub


End Class
