' Declares a COM-visible interface for dividing solid objects, which returns the new solids
' through a ByRef count and name array.
Imports System.Runtime.InteropServices

<Guid("A9695BBA-5577-4D72-8669-596E888E0121")> _
Public Interface cEditSolid

    <DispId(1)> Function Divide(ByVal Name As String, ByVal N1 As Integer, ByVal N2 As Integer, ByVal N3 As Integer, ByRef NumberSolids As Integer, ByRef SolidName() As String) As Integer

End Interface
