' Holds grid lines as a distance along an axis direction, plus a plain list type for collecting
' them.
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPGrid
  Private mDist As Double
  Private mDirection As eAxisDirections
  Public Sub New()

  End Sub

  Public Sub New(inDist As Double, inDir As eAxisDirections)
    mDist = inDist
    mDirection = inDir
  End Sub

  Public Property Dist() As Double 'cSAPGrid
    Get
      Dist = mDist
    End Get
    Set(value As Double)
      mDist = value
    End Set
  End Property

  Public Property Direction() As eAxisDirections
    Get
      Direction = mDirection
    End Get
    Set(value As eAxisDirections)
      mDirection = value
    End Set
  End Property

  ''' <summary>
  ''' Gives the enum member's name as text, or its number if the value matches no member.
  ''' </summary>
  Public Function GetDirection() As String
    GetDirection = mDirection.ToString
  End Function

End Class

Public Class cSAPGrids
  Inherits List(Of cSAPGrid)
  Public Sub New()
    MyBase.New
  End Sub

End Class
