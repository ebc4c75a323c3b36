Namespace Common
''' <summary>
''' Plain holder; nothing checks that Value agrees with VarType_Renamed.
''' </summary>
Public Class CVariable
    Public Name As String
    Public VarType_Renamed As VariantType
    Public Value As Object

    Public Sub New()

    End Sub
End Class
End Namespace
