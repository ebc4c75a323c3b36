' Holds the ID and caption pairs that cColorScaleSet attaches to its colours, keyed by ID; Add
' keeps the first item for an ID and ignores later duplicates.
Namespace Gr2D
Public Class cColorScaleSetItem
  Public ID As String
  Public Caption As String
  Public Sub New(ByVal inID As String)
    ID = inID
    Caption = inID
  End Sub
  Public Sub New(ByVal inID As String, ByVal inCaption As String)
    ID = inID
    Caption = inCaption
  End Sub
End Class
Public Class cColorScaleSetItems
  Inherits Generic.Dictionary(Of String, cColorScaleSetItem)

  Public Sub New()
  End Sub
  Public Shadows Sub Add(ByVal inColorSet As cColorScaleSetItem)
    If Not Me.ContainsKey(inColorSet.ID) Then MyBase.Add(inColorSet.ID, inColorSet)
  End Sub
End Class
End Namespace
