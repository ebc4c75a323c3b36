Imports System.Windows.Forms

' Stand-in for the docking windows the maker's library supplies (a docking-panel control):
' a dockable window here is a plain form; DockAreas and ShowHint are kept as set.

''' <summary>Where a dockable window may be docked.</summary>
<Flags>
Public Enum DockAreas
    Float = 1
    DockLeft = 2
    DockRight = 4
    DockTop = 8
    DockBottom = 16
    Document = 32
End Enum

''' <summary>How a dockable window is shown.</summary>
Public Enum DockState
    Unknown = 0
    Document = 6
End Enum

''' <summary>A dockable window (shown as a plain form).</summary>
Partial Public Class DockContent
    Inherits Form

    Public Property DockAreas As DockAreas = DockAreas.Float Or DockAreas.DockLeft Or DockAreas.DockRight Or DockAreas.DockTop Or DockAreas.DockBottom Or DockAreas.Document
    Public Property ShowHint As DockState = DockState.Unknown
End Class
