Imports System.Runtime.InteropServices

''' <summary>
''' Adapter for line load assignments. It has the same shape as the area adapter but with one
''' TransverseVariation array in place of the left and right edge variations.
''' </summary>
Friend Class wBMLoadAssignLine
    Inherits cWrapper(Of cBMLoadAssignLine)
    Implements cBMLoadAssignLine

    '''  Gets the line load information for a given line load object in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the line load object.
    '''  Returns the number of lines that have load assigned to them.
    '''  Returns the load pattern name.
    '''  Returns the load distribution to use for the line load.
    '''  Returns the start station for the line load.
    '''  Returns the end station for the line load.
    '''  Returns the type of variation along the centerline of the line.
    '''  Returns a boolean value indicating if the line load assign was automatically assigned by the bridge modeler.
    '''  <para>  12.2 </para>
    Private Function GetAssigns(Name As String, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef LoadDistribution() As String, ByRef StartStation() As Double, ByRef EndStation() As Double, ByRef TransverseVariation() As String, ByRef ProgramGeneratedLoad() As Boolean) As Integer Implements cBMLoadAssignLine.GetAssigns
        ' The arrays are ByRef so that replacements allocated by the inner call reach the caller.
        ' The ProgramGeneratedLoad flag is read-only through this adapter, since SetAssigns has no
        ' such array.
        Return ObjInner.GetAssigns(Name, NumberLoads, LoadPat, LoadDistribution, StartStation, EndStation, TransverseVariation, ProgramGeneratedLoad)
    End Function

    '''  Sets the line load information for a given line load object in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the line load.
    '''  The number of line loads that will be added.
    '''  The load pattern name that will be used for the line load.This must be a user defined load pattern name.
    '''  The load distribution to use for the line load.The load distribution must already exist in the model.
    '''  The start station for the line load.
    '''  The end station for the line load.
    '''  The type of variation along the centerline of the line.
    '''  <para>  12.2 </para>
    Private Function SetAssigns(Name As String, NumberLoads As Integer, ByRef LoadPat() As String, ByRef LoadDistribution() As String, ByRef StartStation() As Double, ByRef EndStation() As Double, ByRef TransverseVariation() As String) As Integer Implements cBMLoadAssignLine.SetAssigns
        ' The wrapper does not check NumberLoads against the length of any array. Index i of every
        ' array is forwarded together as one entry.
        Return ObjInner.SetAssigns(Name, NumberLoads, LoadPat, LoadDistribution, StartStation, EndStation, TransverseVariation)
    End Function

    '''  This function removes all line load assignments for the indicated line load in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the line load.
    '''  <para>  12.2 </para>
    Private Function DeleteAll(Name As String) As Integer Implements cBMLoadAssignLine.DeleteAll
        Return ObjInner.DeleteAll(Name)
    End Function

    Private Function AddNew(Name As String, LoadPat As String, LoadDistribution As String, StartStation As Double, EndStation As Double, TransverseVariation As String) As Integer Implements cBMLoadAssignLine.AddNew
        ' This is the scalar form of one entry. The argument order matches SetAssigns minus
        ' NumberLoads, and StartStation and EndStation are both Double, so swapping them still
        ' compiles.
        Return ObjInner.AddNew(Name, LoadPat, LoadDistribution, StartStation, EndStation, TransverseVariation)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
