' Declares the COM contract for area loads assigned to a named object, each load running from
' StartStation to EndStation with a load pattern, distribution and left and right edge variations.
' GetAssigns returns all loads as parallel arrays of NumberLoads entries. SetAssigns takes the
' same arrays back, except ProgramGeneratedLoad, which is only returned. DeleteAll removes the
' loads, and AddNew adds one.
Imports System.Runtime.InteropServices

<Guid("6ee88596-25e0-4ea4-ba9c-3b21bf38a8b0")> _
Public Interface cBMLoadAssignArea

    <DispId(1)> _
    Function GetAssigns(ByVal Name As String, _
    ByRef NumberLoads As Integer, _
    ByRef LoadPat() As String, _
    ByRef LoadDistribution() As String, _
    ByRef StartStation() As Double, _
    ByRef EndStation() As Double, _
    ByRef LeftEdgeVariation() As String, _
        ByRef RightEdgeVariation() As String, _
        ByRef ProgramGeneratedLoad() As Boolean) _
    As Integer

    <DispId(2)> _
    Function SetAssigns(ByVal Name As String, _
    ByVal NumberLoads As Integer, _
    ByRef LoadPat() As String, _
    ByRef LoadDistribution() As String, _
    ByRef StartStation() As Double, _
    ByRef EndStation() As Double, _
    ByRef LeftEdgeVariation() As String, _
        ByRef RightEdgeVariation() As String) _
    As Integer

    <DispId(3)> _
    Function DeleteAll(ByVal Name As String) _
    As Integer

    ''' <summary>
    ''' AddNew takes a single load as scalar values instead of arrays, in the same order as
    ''' SetAssigns.
    ''' </summary>
    <DispId(4)> _
    Function AddNew(ByVal Name As String, _
    ByVal LoadPat As String, _
    ByVal LoadDistribution As String, _
    ByVal StartStation As Double, _
    ByVal EndStation As Double, _
    ByVal LeftEdgeVariation As String, _
        ByVal RightEdgeVariation As String) _
    As Integer

End Interface
