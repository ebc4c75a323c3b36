' Holds how foundation parts are drawn: an extruded flag, one colour each for columns, footings
' and piles, and mesh options. Clone copies all five fields into a new instance. GetColorOf builds
' on GetSystemColorOf, turning the chosen colour into a SharpDX colour.
Imports System
Imports ZENLELIX.NAUtil.Common
Imports System.Drawing
Imports System.Windows.Forms
Imports ZENLELIX.CSIAPI

Public Class DisplayOptions

  Public Extruded As Boolean
  Public Columns As System.Drawing.Color
  Public Footings As System.Drawing.Color
  Public Piles As System.Drawing.Color
  Public MeshOptions As sSAPMeshOptions

  Public Function Clone() As DisplayOptions
    Dim my_clone As New DisplayOptions
    With my_clone
      .Extruded = Me.Extruded
      .Columns = Me.Columns
      .Footings = Me.Footings
      .Piles = Me.Piles
      .MeshOptions = Me.MeshOptions
    End With
    Return my_clone
  End Function

  ''' <summary>
  ''' Each byte channel is divided by 255 to give a 0 to 1 float, so R=255 gives 1.0 and R=128 gives
  ''' about 0.502. Alpha comes straight from the argument, not from the colour.
  ''' </summary>
  Public Function GetColorOf(ByVal inMatUsage As eStandardMatUsage, Optional alpha As Double = 1.0) As SharpDX.Color4
    Dim aColor As Drawing.Color = GetSystemColorOf(inMatUsage, alpha)
    Return New SharpDX.Color4(CSng(aColor.R / 255), CSng(aColor.G / 255), CSng(aColor.B / 255), CSng(alpha))
  End Function

  ''' <summary>
  ''' Only PileCap, Piles and Column have a mapping. Any other usage returns black, and the alpha
  ''' argument is not applied here.
  ''' </summary>
  Public Function GetSystemColorOf(ByVal inMatUsage As eStandardMatUsage, Optional alpha As Double = 1.0) As Drawing.Color
    Dim aColor = Color.Black
    Select Case inMatUsage
      Case eStandardMatUsage.PileCap
        aColor = Me.Footings
      Case eStandardMatUsage.Piles
        aColor = Me.Piles
      Case eStandardMatUsage.Column
        aColor = Me.Columns
    End Select
    Return aColor
  End Function

End Class
