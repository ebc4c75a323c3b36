' Declares a COM-visible interface for editing area objects: changing connectivity, dividing,
' expanding or shrinking, merging, and adding or removing points. Each member returns an Integer.
' The members that create or combine areas report the resulting names through a ByRef count and
' array.
Imports System.Runtime.InteropServices

<Guid("DE0E97F6-392B-4D76-AB22-F0B79F48E3C3")> _
Public Interface cEditArea

    <DispId(1)> Function ChangeConnectivity(ByVal Name As String, ByVal NumberPoints As Integer, ByRef Point() As String) As Integer

    ''' <summary>
    ''' Every parameter after AreaName is Optional, and each default is compiled into the calling
    ''' assembly. Callers usually pass only the options they need by name. Changing a default here
    ''' affects only callers that are rebuilt.
    ''' </summary>
    <DispId(2)> Function Divide(ByVal Name As String, ByVal MeshType As Integer, ByRef NumberAreas As Integer, ByRef AreaName() As String, _
        Optional ByVal N1 As Integer = 2, _
        Optional ByVal N2 As Integer = 2, _
        Optional ByVal MaxSize1 As Double = 0, _
        Optional ByVal MaxSize2 As Double = 0, _
        Optional ByVal PointOnEdgeFromGrid As Boolean = False, _
        Optional ByVal PointOnEdgeFromLine As Boolean = False, _
        Optional ByVal PointOnEdgeFromPoint As Boolean = False, _
        Optional ByVal ExtendCookieCutLines As Boolean = False, _
        Optional ByVal Rotation As Double = 0, _
        Optional ByVal MaxSizeGeneral As Double = 0, _
        Optional ByVal LocalAxesOnEdge As Boolean = False, _
        Optional ByVal LocalAxesOnFace As Boolean = False, _
        Optional ByVal RestraintsOnEdge As Boolean = False, _
        Optional ByVal RestraintsOnFace As Boolean = False) As Integer

    ''' <summary>
    ''' Only the offset type and value are passed, and no object name.
    ''' </summary>
    <DispId(3)> Function ExpandShrink(ByVal OffsetType As Integer, ByVal Offset As Double) As Integer

    <DispId(4)> Function Merge(ByRef NumberAreas As Integer, ByRef AreaName() As String) As Integer

    <DispId(5)> Function PointAdd() As Integer

    <DispId(6)> Function PointRemove() As Integer

End Interface
