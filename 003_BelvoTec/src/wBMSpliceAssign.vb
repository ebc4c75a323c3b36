Imports System.Runtime.InteropServices

''' <summary>
''' Adapter for girder splices. A splice is addressed by Name, SpanName, SpliceDistance and an
''' Integer Location option.
''' </summary>
Friend Class wBMSpliceAssign
    Inherits cWrapper(Of cBMSpliceAssign)
    Implements cBMSpliceAssign

    '''  5  This function obtains the number and distances of splices along the girder of a given span in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.   
    '''  The user defined name for the superstructure.
    '''  Returns the number of splices along the girder of the span specified by the structure indexer.
    '''  Returns the span name for sorting the results. This span name is constant for the given span. Some of the other data may be irregular if they have been specified to overwrite the default values.
    '''  Returns the distance along the girder to the splice. The distance is in location units
    '''  <para>  12.2 </para>
    Private Function Count(Name As String, ByRef NumberSplices As Integer, ByRef SpanName() As String, ByRef SpliceDistance() As Double) As Integer Implements cBMSpliceAssign.Count
        ' SpanName and SpliceDistance come back as parallel arrays with NumberSplices entries.
        Return ObjInner.Count(Name, NumberSplices, SpanName, SpliceDistance)
    End Function

    '''  5  This function adds new splice object in the bridge model. The user only provides the location, splice property name and indicates at which bearing to add the splice. The bridge object adds the rest of the splice in accordance with the program bridge modeler.  
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the superstructure.
    '''  Span name that contains the splice
    '''  Distance in location units from the base bearing of the span to the splice.
    '''  The user specified splice property for the new splice
    '''  Flag indicating the splice will be added at   
    '''  The name of the bearing at which the splice will be added at. This value is ignored if the Location flag is 1.
    '''  Error message
    '''  <para>  12.2 </para>
    Private Function AddNew(Name As String, SpanName As String, SpliceDistance As Double, SpliceProperty As String, Location As Integer, Bearing As String, ByRef ErrorMessage As String) As Integer Implements cBMSpliceAssign.AddNew
        ' The status code and ErrorMessage both come back from the inner call. The wrapper neither
        ' reads nor clears ErrorMessage, so the caller must check both.
        Return ObjInner.AddNew(Name, SpanName, SpliceDistance, SpliceProperty, Location, Bearing, ErrorMessage)
    End Function

    '''  5  This function deletes splices along the girder of a given span in the bridge model.  
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.<para/> 
    '''  The user defined name for the superstructure.
    '''  The span name that contains the splice.
    '''  Distance in location units from the base bearing of the span to the splice.
    '''  The option that identifies which splices will be deleted.
    '''  <para>  12.2 </para>
    Private Function Delete(Name As String, SpanName As String, SpliceDistance As Double, Location As Integer) As Integer Implements cBMSpliceAssign.Delete
        ' Location is forwarded as an Integer option without a range check; it decides how many
        ' splices the inner call removes.
        Return ObjInner.Delete(Name, SpanName, SpliceDistance, Location)
    End Function

    Private Function DeleteAll(Name As String, SpanName As String) As Integer Implements cBMSpliceAssign.DeleteAll
        ' This works at span level only; SpanName limits the removal to one span of the
        ' superstructure.
        Return ObjInner.DeleteAll(Name, SpanName)
    End Function

    '''  5  This function moves the location of one or more splices along the girder of a given span in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the superstructure.
    '''  The span name that contains the splice.
    '''  Distance in location units from the base bearing of the span to the splice.
    '''  The option that identifies which splices will be moved.
    '''  The new distance in location units from the base bearing of the span to the splice.
    '''  Returns the error message
    '''  <para>  12.2 </para>
    Private Function Move(Name As String, SpanName As String, SpliceDistance As Double, Location As Integer, NewSpliceDistance As Double, ByRef ErrorMessage As String) As Integer Implements cBMSpliceAssign.Move
        ' SpliceDistance and NewSpliceDistance are both Double and sit on either side of Location,
        ' so swapping them still compiles and moves the wrong splice.
        Return ObjInner.Move(Name, SpanName, SpliceDistance, Location, NewSpliceDistance, ErrorMessage)
    End Function

    '''  5  This function obtains the data of one splice along the girder of a given span in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.  
    '''  The user defined name for the superstructure.
    '''  The span name that contains the splice.
    '''  Distance in location units from the base bearing of the span to the splice.
    '''  The option that identifies the splice.
    '''  Returns the name of the splice property
    '''  Returns the name of the bearing at which the splice is located.
    '''  <para>  12.2 </para>
    Private Function GetOneSplice(Name As String, SpanName As String, SpliceDistance As Double, Location As Integer, ByRef SpliceProperty As String, ByRef Bearing As String) As Integer Implements cBMSpliceAssign.GetOneSplice
        ' SpliceProperty and Bearing come back ByRef, and the status must be checked before they
        ' are used.
        Return ObjInner.GetOneSplice(Name, SpanName, SpliceDistance, Location, SpliceProperty, Bearing)
    End Function

    '''  5  This function sets the data of one splice along the girder of a given span in the bridge model.  
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.  
    '''  The user defined name for the superstructure.
    '''  The span name that contains the splice.
    '''  Distance in location units from the base bearing of the span to the splice.
    '''  The option that identifies the splice.
    '''  The name of the splice property
    '''  The name of the bearing at which the splice is located.
    '''  <para>  12.2 </para>
    Private Function SetOneSplice(Name As String, SpanName As String, SpliceDistance As Double, Location As Integer, SpliceProperty As String, Bearing As String) As Integer Implements cBMSpliceAssign.SetOneSplice
        ' This takes the same four keys as GetOneSplice, followed by the two values passed ByVal.
        Return ObjInner.SetOneSplice(Name, SpanName, SpliceDistance, Location, SpliceProperty, Bearing)
    End Function

    '''  5  This function obtains the data of all splices of the superstructure in the bridge model.  
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the superstructure.
    '''  <para>  12.2 </para>
    Private Function GetAllSplices(Name As String, ByRef NumberSplices As Integer, ByRef SpanName() As String, ByRef SpliceDistance() As Double, ByRef Location() As Integer, ByRef SpliceProperty() As String, ByRef Bearing() As String) As Integer Implements cBMSpliceAssign.GetAllSplices
        ' The five arrays are parallel, with NumberSplices entries each, and all of them are ByRef
        ' so that arrays built by the inner call reach the caller.
        Return ObjInner.GetAllSplices(Name, NumberSplices, SpanName, SpliceDistance, Location, SpliceProperty, Bearing)
    End Function

    ''' <summary>
    ''' objInner is held by cWrapper for the forwarded calls, and version is passed on unchanged.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
