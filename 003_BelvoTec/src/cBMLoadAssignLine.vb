' Declares the COM contract for line loads assigned to a named object, each running from
' StartStation to EndStation with a load pattern, distribution and one transverse variation.
' GetAssigns returns all loads as parallel arrays of NumberLoads entries, including
' ProgramGeneratedLoad, which SetAssigns does not accept. DeleteAll removes the loads, and AddNew
' adds one.
Imports System.Runtime.InteropServices
<Guid("ce2be031-9278-4558-a9b2-56e1bca9d115")> _
Public Interface cBMLoadAssignLine

    <DispId(1)> _
    Function GetAssigns(ByVal Name As String, _
        ByRef NumberLoads As Integer, _
        ByRef LoadPat() As String, _
    ByRef LoadDistribution() As String, _
    ByRef StartStation() As Double, _
    ByRef EndStation() As Double, _
        ByRef TransverseVariation() As String, _
    ByRef ProgramGeneratedLoad() As Boolean) _
    As Integer

    <DispId(2)> _
    Function SetAssigns(ByVal Name As String, _
    ByVal NumberLoads As Integer, _
    ByRef LoadPat() As String, _
    ByRef LoadDistribution() As String, _
    ByRef StartStation() As Double, _
    ByRef EndStation() As Double, _
    ByRef TransverseVariation() As String) _
    As Integer

    <DispId(3)> _
    Function DeleteAll(ByVal Name As String) _
    As Integer

    ''' <summary>
    ''' AddNew takes a single load as scalar values in the same order as SetAssigns.
    ''' </summary>
    <DispId(4)> _
    Function AddNew(ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal LoadDistribution As String, _
        ByVal StartStation As Double, _
        ByVal EndStation As Double, _
        ByVal TransverseVariation As String) _
    As Integer

End Interface
