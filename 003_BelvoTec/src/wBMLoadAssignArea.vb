Imports System.Runtime.InteropServices

''' <summary>
''' Adapter for area load assignments. It does no validation, and its methods have no exception
''' handler, so any exception from the inner call propagates to the caller. A nonzero status is
''' returned as is rather than raised.
''' </summary>
Friend Class wBMLoadAssignArea
    Inherits cWrapper(Of cBMLoadAssignArea)
    Implements cBMLoadAssignArea

    '''  Gets the area load information for a given area load object in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the area load object.
    '''  Returns the number of areas that have load assigned to them.
    '''  Returns the load pattern name.
    '''  Returns the load distribution to use for the area load.
    '''  Returns the start station for the area load.
    '''  Returns the end station for the area load.
    '''  Returns the type of variation over the area.
    '''  Returns the type of variation over the area.
    '''  Returns a boolean value indicating if the area load assign was automatically assigned by the bridge modeler.
    '''  <para>  12.2 </para>
    Private Function GetAssigns(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef LoadDistribution() As String, ByRef StartStation() As Double, ByRef EndStation() As Double, ByRef LeftEdgeVariation() As String, ByRef RightEdgeVariation() As String, ByRef ProgramGeneratedLoad() As Boolean) As Integer Implements cBMLoadAssignArea.GetAssigns
        ' All eight arrays are ByRef so that arrays produced by the inner call replace the
        ' caller's. ProgramGeneratedLoad can be read here but has no counterpart in SetAssigns.
        Return ObjInner.GetAssigns(Name, NumberLoads, LoadPat, LoadDistribution, StartStation, EndStation, LeftEdgeVariation, RightEdgeVariation, ProgramGeneratedLoad)
    End Function

    '''  Sets the area load information for a given area load object in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the area load.
    '''  The number of area loads that will be added.
    '''  The load pattern name that will be used for the area load.This must be a user defined load pattern name.
    '''  The load distribution to use for the area load.The load distribution must already exist in the model.
    '''  The start station for the area load.
    '''  The end station for the area load.
    '''  The type of variation over the area.
    '''  The type of variation over the area.
    '''  <para>  12.2 </para>
    Private Function SetAssigns(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadPat() As String, ByRef LoadDistribution() As String, ByRef StartStation() As Double, ByRef EndStation() As Double, ByRef LeftEdgeVariation() As String, ByRef RightEdgeVariation() As String) As Integer Implements cBMLoadAssignArea.SetAssigns
        ' NumberLoads is ByVal and the arrays are ByRef. The wrapper does not compare NumberLoads
        ' with any array length, so a mismatch is passed to the inner call as is.
        Return ObjInner.SetAssigns(Name, NumberLoads, LoadPat, LoadDistribution, StartStation, EndStation, LeftEdgeVariation, RightEdgeVariation)
    End Function

    '''  This function removes all area load assignments for the indicated area load in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the area load.
    '''  <para>  12.2 </para>
    Private Function DeleteAll(ByVal Name As String) As Integer Implements cBMLoadAssignArea.DeleteAll
        ' Only Name selects what is removed; no span or station filter exists at this level.
        Return ObjInner.DeleteAll(Name)
    End Function

    Private Function AddNew(ByVal Name As String, ByVal LoadPat As String, ByVal LoadDistribution As String, ByVal StartStation As Double, EndStation As Double, ByVal LeftEdgeVariation As String, ByVal RightEdgeVariation As String) As Integer Implements cBMLoadAssignArea.AddNew
        ' AddNew takes a single assignment as scalars, while SetAssigns takes parallel arrays.
        ' EndStation has no explicit ByVal, which is the language default.
        Return ObjInner.AddNew(Name, LoadPat, LoadDistribution, StartStation, EndStation, LeftEdgeVariation, RightEdgeVariation)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
