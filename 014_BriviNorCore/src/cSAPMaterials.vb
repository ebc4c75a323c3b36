' Holds material records (name, region, standard, grade, usage and material type) and a plain list
' type for collecting them; the classes add no lookup or validation.
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPMaterial
  Public Name As String
  Public Region As String
  Public Grade As String 'G/O_A36/50 For now
  Public Stndard As String
  Public Usage As eStandardMatUsage
  Public MatType As eMaterialTypes
  ''' <summary>
  ''' The arguments come in a different order from the fields, with usage and type before region,
  ''' standard and grade, so callers must match this order.
  ''' </summary>
  Public Sub New(inName As String, inUsage As eStandardMatUsage, inType As eMaterialTypes, inRegion As String, inStd As String, inGrade As String)
    Name = inName
    Region = inRegion
    Grade = inGrade
    Stndard = inStd
    Usage = inUsage
    MatType = inType
  End Sub

End Class

Public Class cSAPMaterials
  Inherits List(Of cSAPMaterial)
  Public Sub New()
    MyBase.New()
  End Sub
End Class
