' Base for piping property tabs, giving them shared category names for general, dimension and
' meshing groups.
Option Explicit On

Imports ZENLELIX.ZenvoTia


Public Class cSubProperyObjectPiping
    Inherits cSubProperyObject

    Protected Const CategoryGeneral As String = "General\4"
    Protected Const CategoryDimensions As String = "Dimensions\2"
    Protected Const CategoryMeshingOptions As String = "Meshing Options\1"

    Public Sub New()
    End Sub

End Class
