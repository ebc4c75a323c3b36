' Keeps an axis-aligned bounding box as six extreme coordinates plus cached widths, and offers
' growing, scaling, padding, export and comparison. A box is usually started empty with the
' one-argument constructor and then grown through UpdateFromValue or Update. These change only the
' extremes, so ComputeSize must run before WidthX, WidthY, HeightZ, AverageSize or DiagonalLength
' are read. Scale and ExpandShrink refresh the widths themselves.
Imports ZENLELIX.NAUtil.Common
Imports xApp = ZENLELIX.NAUtil.Common.xApp
Imports xMath = ZENLELIX.NAUtil.Common.xMath
Imports System.Math
Namespace Gr3D
  Public Structure sBounds3D
    Implements IComparable
    Public MinX As Double
    Public MinY As Double
    Public MinZ As Double
    Public MaxX As Double
    Public MaxY As Double
    Public MaxZ As Double
    Public WidthX As Double
    Public WidthY As Double
    Public HeightZ As Double
    Public Params As sParameterInTextSet
#Region " Constructors"
    ''' <summary>
    ''' The argument is ignored. Minima start at Single.MaxValue and maxima at its negative, so the
    ''' first UpdateFromValue replaces both: after a point (2, 5, -1), MinX = MaxX = 2.
    ''' </summary>
    Public Sub New(inDummy As Double)
      MinX = Single.MaxValue
      MinY = Single.MaxValue
      MinZ = Single.MaxValue
      MaxX = -Single.MaxValue
      MaxY = -Single.MaxValue
      MaxZ = -Single.MaxValue
      WidthX = 0
      WidthY = 0
      HeightZ = 0
    End Sub
    Public Sub New(inX1 As Double, inY1 As Double, inZ1 As Double, inX2 As Double, inY2 As Double, inZ2 As Double)
      MinX = inX1
      MinY = inY1
      MinZ = inZ1
      MaxX = inX2
      MaxY = inY2
      MaxZ = inZ2
      ComputeSize()
    End Sub
    ''' <summary>
    ''' Reads indices 1 to 6 and ignores index 0; with an upper bound of 3, only MinX, MinY and MinZ
    ''' are taken and the rest keep zero. Widths stay zero until ComputeSize runs.
    ''' </summary>
    Public Sub New(inVars As Double())
      Dim m As Double = inVars.GetUpperBound(0)
      If m > 0 Then MinX = inVars(1)
      If m > 1 Then MinY = inVars(2)
      If m > 2 Then MinZ = inVars(3)
      If m > 3 Then MaxX = inVars(4)
      If m > 4 Then MaxY = inVars(5)
      If m > 5 Then MaxZ = inVars(6)
    End Sub
#End Region
#Region "Methods"
    Public Sub UpdateFromValue(inX As Double, inY As Double, inZ As Double)
      MinX = Min(MinX, inX)
      MaxX = Max(MaxX, inX)

      MinY = Min(MinY, inY)
      MaxY = Max(MaxY, inY)

      MinZ = Min(MinZ, inZ)
      MaxZ = Max(MaxZ, inZ)

    End Sub
    ''' <summary>
    ''' Merges another box into this one; merging an empty box made by the one-argument constructor
    ''' changes nothing. Widths are not refreshed.
    ''' </summary>
    Public Sub Update(inBound As sBounds3D)
      MinX = Min(MinX, inBound.MinX)
      MinY = Min(MinY, inBound.MinY)
      MinZ = Min(MinZ, inBound.MinZ)
      MaxX = Max(MaxX, inBound.MaxX)
      MaxY = Max(MaxY, inBound.MaxY)
      MaxZ = Max(MaxZ, inBound.MaxZ)
    End Sub
    Public Function MidX() As Double
      MidX = (MaxX + MinX) / 2
    End Function
    Public Function MidY() As Double
      MidY = (MaxY + MinY) / 2
    End Function
    Public Function MidZ() As Double
      MidZ = (MaxZ + MinZ) / 2
    End Function

    ''' <summary>
    ''' Scales about the origin, not about the box centre: X from 1 to 3 with inSx = 2 becomes 2 to
    ''' 6.
    ''' </summary>
    Public Sub Scale(inSx As Double, inSy As Double, inSz As Double)
      MinX *= inSx
      MaxX *= inSx
      MinY *= inSy
      MaxY *= inSy
      MinZ *= inSz
      MaxZ *= inSz
      ComputeSize()
    End Sub
    Public Sub ComputeSize()
      Me.WidthX = Abs(MaxX - MinX)
      Me.WidthY = Abs(MaxY - MinY)
      Me.HeightZ = Abs(MaxZ - MinZ)
    End Sub
    Function AverageSize() As Double
      AverageSize = (WidthX + WidthY + HeightZ) / 3
    End Function
    Public Function DiagonalLength() As Double
      DiagonalLength = Math.Sqrt(Math.Pow(WidthX, 2) + Math.Pow(WidthY, 2) + Math.Pow(HeightZ, 2))
    End Function
#Region "Tolerances"
    ''' <summary>
    ''' With Absolute, each side moves out by the given amount, so width 10 and inDx 1 give 12.
    ''' Otherwise the amount is a fraction of the current width per side, so inDx 0.1 on width 10
    ''' also gives 12. Negative values shrink the box. ComputeSize runs first in the relative case
    ''' so the fraction uses current widths.
    ''' </summary>
    Public Sub ExpandShrink(inDx As Double, inDy As Double, inDz As Double, Optional Absolute As Boolean = True)
      If Absolute Then
        MinX -= inDx
        MaxX += inDx
        MinY -= inDy
        MaxY += inDy
        MinZ -= inDz
        MaxZ += inDz
      Else
        ComputeSize()
        MinX -= inDx * WidthX
        MaxX += inDx * WidthX
        MinY -= inDy * WidthY
        MaxY += inDy * WidthY
        MinZ -= inDz * HeightZ
        MaxZ += inDz * HeightZ
      End If
      ComputeSize()

    End Sub
#End Region
    ''' <summary>
    ''' Drops the Z extremes.
    ''' </summary>
    Function ToBounds2D() As ZENLELIX.NAUtil.Gr2D.sBounds2D
      Return New ZENLELIX.NAUtil.Gr2D.sBounds2D With {.MinX = MinX, .MaxX = MaxX, .MinY = MinY, .MaxY = MaxY}
    End Function
    ''' <summary>
    ''' Format:
    ''' <Element MinX="xxx" MinY=.../> 
    ''' </summary>
    ''' <param name="inFile"></param>
    ''' <param name="inTabs"></param>
    ''' <param name="inTag">The tag name in the XML file</param>
    ''' <returns></returns>

    Function WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer, inTag As String) As Boolean
      ' All six extremes go into one element; widths are not written, and the method always
      ' returns True.
      inFile.WriteAttributeLine(inTag, inTabs, "MinX", DblToStr(MinX), "MinY", DblToStr(MinY), "MinZ", DblToStr(MinZ),
                                "MaxX", DblToStr(MaxX), "MaxY", DblToStr(MaxY), "MaxZ", DblToStr(MaxZ))
      Return True
    End Function
#End Region
    ''' <summary>
    ''' Returns ExactMatch only when all six extremes pass IsEqual; widths are not compared.
    ''' Anything else returns None, including an obj that is not an sBounds3D and makes the cast
    ''' throw. The result therefore signals equality, not ordering.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
      Dim ToRet As ObjectCompareResults = ObjectCompareResults.None
      Try
        Dim m2 As sBounds3D = CType(obj, sBounds3D)
        Dim T As Double = App.Tol
        If IsEqual(MinX, m2.MinX) AndAlso IsEqual(MaxX, m2.MaxX) AndAlso
          IsEqual(MinY, m2.MinY) AndAlso IsEqual(MaxY, m2.MaxY) AndAlso
          IsEqual(MinZ, m2.MinZ) AndAlso IsEqual(MaxZ, m2.MaxZ) Then
          ToRet = ObjectCompareResults.ExactMatch
        End If
      Catch ex As Exception
      End Try
      Return ToRet
    End Function
  End Structure
End Namespace
