' Holds named groups tagged with what they represent, plus a plain list type for collecting them.
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPGroup
  Public Name As String
  Public Represents As GroupRepresentations
  Public Sub New()

  End Sub

  Public Sub New(inName As String, inFor As GroupRepresentations)
    Name = inName
    Represents = inFor
  End Sub

End Class

Public Class cSAPGroups
  Inherits List(Of cSAPGroup)
  Public Sub New()
    MyBase.New()
  End Sub

End Class
