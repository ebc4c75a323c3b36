' Declares the COM contract for point loads assigned to a named object, as parallel arrays of
' NumberLoads entries read by GetAssigns and written by SetAssigns. ProgramGeneratedLoad is
' returned but not set. DeleteAll removes the loads, and AddNew adds one as scalar values.
Imports System.Runtime.InteropServices

<Guid("7563aac7-863b-4675-86f3-2e6bed7e22d6")> _
Public Interface cBMLoadAssignPoint

    ''' <summary>
    ''' Spacing and Number take the place of the EndStation used by the line and area load
    ''' interfaces.
    ''' </summary>
    <DispId(1)> _
    Function GetAssigns(ByVal Name As String, _
    ByRef NumberLoads As Integer, _
    ByRef LoadPat() As String, _
    ByRef LoadDistribution() As String, _
    ByRef StartStation() As Double, _
    ByRef Spacing() As Double, _
    ByRef Number() As Integer, _
    ByRef TransverseVariation() As String, _
    ByRef ProgramGeneratedLoad() As Boolean) _
    As Integer

    <DispId(2)> _
    Function SetAssigns(ByVal Name As String, _
    ByVal NumberLoads As Integer, _
    ByRef LoadPat() As String, _
    ByRef LoadDistribution() As String, _
    ByRef StartStation() As Double, _
    ByRef Spacing() As Double, _
    ByRef Number() As Integer, _
    ByRef TransverseVariation() As String) _
    As Integer

    <DispId(3)> _
    Function DeleteAll(ByVal Name As String) _
    As Integer

    <DispId(4)> _
    Function AddNew(ByVal Name As String, _
    ByVal LoadPat As String, _
    ByVal LoadDistribution As String, _
    ByVal StartStation As Double, _
    ByVal Spacing As Double, _
    ByVal Number As Integer, _
    ByVal TransverseVariation As String) _
    As Integer

End Interface
