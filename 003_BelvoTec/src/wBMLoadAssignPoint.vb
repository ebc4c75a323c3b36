Imports System.Runtime.InteropServices

''' <summary>
''' Adapter for point load assignments. Spacing and Number replace the EndStation used by the area
''' and line adapters.
''' </summary>
Friend Class wBMLoadAssignPoint
    Inherits cWrapper(Of cBMLoadAssignPoint)
    Implements cBMLoadAssignPoint

    '''  Gets the point load information for a given point load object in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the point load object.
    '''  Returns the number of point loads that have load assigned to them.
    '''  Returns the load pattern name.
    '''  Returns the load distribution to use for the point load.
    '''  Returns the start station for the point load.
    '''  Returns the station interval between point loads.
    '''  Returns the number of point loads in this group.
    '''  Returns the transverse location of this point load with respect to the alignment used to define this bridge object..
    '''  Returns a boolean value indicating if the point load assign was automatically assigned by the bridge modeler.
    '''  <para>  12.2 </para>
    Private Function GetAssigns(Name As String, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef LoadDistribution() As String, ByRef StartStation() As Double, ByRef Spacing() As Double, ByRef Number() As Integer, ByRef TransverseVariation() As String, ByRef ProgramGeneratedLoad() As Boolean) As Integer Implements cBMLoadAssignPoint.GetAssigns
        ' Number is an Integer array and Spacing a Double array, both parallel to StartStation.
        ' ProgramGeneratedLoad is returned here but cannot be set through SetAssigns.
        Return ObjInner.GetAssigns(Name, NumberLoads, LoadPat, LoadDistribution, StartStation, Spacing, Number, TransverseVariation, ProgramGeneratedLoad)
    End Function

    '''  Sets the point load information for a given point load object in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the point load.
    '''  The number of point loads that will be added.
    '''  The load pattern name that will be used for the point load.This must be a user defined load pattern name.
    '''  The load distribution to use for the point load.The load distribution must already exist in the model.
    '''  The start station for the point load.
    '''  The station interval between point loads.
    '''  The number of point loads in this group.
    '''  The transverse location of this point load with respect to the alignment used to define this bridge object..
    '''  <para>  12.2 </para>
    Private Function SetAssigns(Name As String, NumberLoads As Integer, ByRef LoadPat() As String, ByRef LoadDistribution() As String, ByRef StartStation() As Double, ByRef Spacing() As Double, ByRef Number() As Integer, ByRef TransverseVariation() As String) As Integer Implements cBMLoadAssignPoint.SetAssigns
        ' NumberLoads is ByVal, while the six arrays are ByRef. No length check is made, so
        ' NumberLoads and the arrays must agree before this call.
        Return ObjInner.SetAssigns(Name, NumberLoads, LoadPat, LoadDistribution, StartStation, Spacing, Number, TransverseVariation)
    End Function

    '''  This function removes all point load assignments for the indicated point load in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the point load.
    '''  <para>  12.2 </para>
    Private Function DeleteAll(Name As String) As Integer Implements cBMLoadAssignPoint.DeleteAll
        Return ObjInner.DeleteAll(Name)
    End Function

    Private Function AddNew(Name As String, LoadPat As String, LoadDistribution As String, StartStation As Double, Spacing As Double, Number As Integer, TransverseVariation As String) As Integer Implements cBMLoadAssignPoint.AddNew
        ' StartStation and Spacing are both Double and adjacent, so a swapped argument compiles
        ' and is forwarded unnoticed.
        Return ObjInner.AddNew(Name, LoadPat, LoadDistribution, StartStation, Spacing, Number, TransverseVariation)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
