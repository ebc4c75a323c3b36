' Declares a COM-visible interface for editing frame objects: reconnecting, dividing, extending,
' joining and trimming. The members that split a frame hand the new names back through a ByRef
' NewName array.
Imports System.Runtime.InteropServices

<Guid("CECBFC11-5702-4B07-BE09-FEAABB346DE5")> _
Public Interface cEditFrame

    <DispId(1)> Function ChangeConnectivity(ByVal Name As String, ByVal Point1 As String, ByVal Point2 As String) As Integer

    ''' <summary>
    ''' Unlike DivideAtIntersections, there is no count parameter. The caller reads the number of
    ''' new names from NewName's bounds after the call.
    ''' </summary>
    <DispId(2)> Function DivideAtDistance(ByVal Name As String, ByVal Dist As Double, ByVal IEnd As Boolean, ByRef NewName() As String) As Integer

    <DispId(3)> Function DivideAtIntersections(ByVal Name As String, ByRef Num As Integer, ByRef NewName() As String) As Integer

    <DispId(4)> Function DivideByRatio(ByVal Name As String, ByVal Num As Integer, ByVal Ratio As Double, ByRef NewName() As String) As Integer

    ''' <summary>
    ''' Item2 is Optional, and its default value is compiled into callers. Trim declares it the same
    ''' way.
    ''' </summary>
    <DispId(5)> Function Extend(ByVal Name As String, ByVal IEnd As Boolean, ByVal JEnd As Boolean, ByVal Item1 As String, Optional ByVal Item2 As String = "") As Integer

    <DispId(6)> Function Join(ByVal Name As String, ByVal Item2 As String) As Integer

    <DispId(7)> Function Trim(ByVal Name As String, ByVal IEnd As Boolean, ByVal JEnd As Boolean, ByVal Item1 As String, Optional ByVal Item2 As String = "") As Integer

End Interface
