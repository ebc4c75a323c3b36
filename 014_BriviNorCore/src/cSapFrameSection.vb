' Holds a named section with a shape, a material usage, a total depth and a total width. The
' constructor always sets the shape to rectangular.
Option Explicit On

Public Class cSAPFrameSection
  Implements System.Collections.IComparer
  Public Name As String
  Public Shape As eFrameSectionTypes
  Public MaterialType As eStandardMatUsage
  Public TotalD As Double
  Public TotalB As Double
  Public Sub New()

  End Sub

  Public Sub New(inName As String, inMat As eStandardMatUsage, inTotalD As Double, inTotalB As Double)
    Name = inName
    Shape = eFrameSectionTypes.Rectanglular
    MaterialType = inMat
    TotalD = inTotalD
    TotalB = inTotalB
  End Sub

  ''' <summary>
  ''' Returns -1 for any pair of arguments, without reading either.
  ''' </summary>
  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare

    Return -1

  End Function

End Class
