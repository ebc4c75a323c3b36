''' <summary>
''' Holds a list type for cSAPMaterial and the material record itself, whose constructor copies its
''' six arguments into public fields. The argument order is name, usage, type, region, standard,
''' grade. The list adds nothing beyond the base List.
''' </summary>
Public Class cSAPMaterials : Inherits List(Of cSAPMaterial)

    Public Sub New()

        MyBase.New
    End Sub

End Class
'https://wiki.dlubal.com/index.php?title=3-1-1.1_Country_Specificities
'https://wiki.dlubal.com/index.php?title=1-150.12_Hot_rolled_steels_acc._to_stated_std._%28RSTAB%29

Public Class cSAPMaterial

    Public Name As String
    Public Region As String
    Public Grade As String
    Public Stndard As String
    Public Usage As eStandardMatUsage
    Public MatType As eMaterialTypes

    Public Sub New(ByVal inName As String, ByVal inUsage As eStandardMatUsage, ByVal inType As eMaterialTypes, ByVal inRegion As String, ByVal inStd As String, ByVal inGrade As String)

        Name = inName
        Region = inRegion
        Grade = inGrade
        Stndard = inStd
        Usage = inUsage
        MatType = inType

    End Sub

End Class
