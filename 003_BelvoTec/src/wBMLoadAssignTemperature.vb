''' <summary>
''' Adapter for temperature load assignments. Its entries are keyed by SpanName and LoadPat under
''' Name.
''' </summary>
Friend Class wBMLoadAssignTemperature
    Inherits cWrapper(Of cBMLoadAssignTemperature)
    Implements cBMLoadAssignTemperature

    '''  This function gets a list of unique load patterns for all spans. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the temperature load pattern.
    '''  Returns a list of load patterns that have been assigned to superstructure spans.
    '''  <para>  12.2 </para>
    Private Function GetLoadList(Name As String, ByRef NumberLoads As Integer, ByRef SpanName() As String, ByRef LoadPat() As String) As Integer Implements cBMLoadAssignTemperature.GetLoadList
        ' GetLoadList returns only the span and pattern pairs. GetAssigns below returns the same
        ' pairs together with their temperature data.
        Return ObjInner.GetLoadList(Name, NumberLoads, SpanName, LoadPat)
    End Function

    '''  This function gets the temperature assignment(s) for one span. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the temperature load pattern.
    '''  The span designation, or an empty list (“”) for all spans.
    '''  <para>  12.2 </para>
    Private Function GetAssigns(Name As String, ByRef NumberLoads As Integer, ByRef SpanName() As String, ByRef LoadPat() As String, ByRef TemperatureOption() As Integer, ByRef UniformTempChange() As Double, ByRef TempGradientName() As String, ByRef GradientType() As Integer) As Integer Implements cBMLoadAssignTemperature.GetAssigns
        ' TemperatureOption and GradientType are Integer codes and are forwarded without any range
        ' check. Their arrays run parallel to SpanName and LoadPat.
        Return ObjInner.GetAssigns(Name, NumberLoads, SpanName, LoadPat, TemperatureOption, UniformTempChange, TempGradientName, GradientType)
    End Function

    '''  This function sets the temperature assignment(s) for one span. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the temperature load pattern.
    '''  The span designation, or an empty list (“”) for all spans.
    '''  Returns a list of load patterns that have been assigned to superstructure spans. If TempOption() is the same for all spans, then set SpanName to an empty list.
    '''  Returns a list of load patterns that have been assigned to superstructure spans. If TempOption() is the same for all spans, then set SpanName to an empty list.
    '''  Returns a list of load patterns that have been assigned to superstructure spans. If TempOption() is the same for all spans, then set SpanName to an empty list.
    '''  Returns a list of load patterns that have been assigned to superstructure spans. If TempOption() is the same for all spans, then set SpanName to an empty list.
    '''  <para>  12.2 </para>
    Private Function SetAssigns(Name As String, NumberLoads As Integer, ByRef SpanName() As String, ByRef LoadPat() As String, ByRef TemperatureOption() As Integer, ByRef UniformTempChange() As Double, ByRef TempGradientName() As String, ByRef GradientType() As Integer) As Integer Implements cBMLoadAssignTemperature.SetAssigns
        ' NumberLoads is ByVal, and the six arrays are ByRef so that any array the inner call
        ' replaces reaches the caller. Array lengths are not checked here.
        Return ObjInner.SetAssigns(Name, NumberLoads, SpanName, LoadPat, TemperatureOption, UniformTempChange, TempGradientName, GradientType)
    End Function

    '''  This function deletes the temperature assignment to one span, whose spanName matches the user-specified string. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the temperature load.
    '''  <para>  12.2 </para>
    Private Function DeleteLoad(Name As String, ByRef SpanName As String, ByRef LoadPat As String) As Integer Implements cBMLoadAssignTemperature.DeleteLoad
        ' SpanName and LoadPat only identify the entry but are declared ByRef, so any change the
        ' inner call makes to them is written back to the caller's variables.
        Return ObjInner.DeleteLoad(Name, SpanName, LoadPat)
    End Function

    '''  This function deletes all temperature assignments to one span. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.<para/> 
    '''  The user-defined name for the temperature load pattern.
    '''  The span designation.
    '''  <para>  12.2 </para>
    Private Function DeleteAllLoads(Name As String, ByRef SpanName As String) As Integer Implements cBMLoadAssignTemperature.DeleteAllLoads
        ' SpanName is ByRef here too, with the same write-back effect as in DeleteLoad.
        Return ObjInner.DeleteAllLoads(Name, SpanName)
    End Function

    '''  This function gets the all of the temperature assignment(s) for one span and one load pattern. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the temperature load.
    '''  The span designation.
    '''  <para>  12.2 </para>
    Private Function GetOneLoad(Name As String, SpanName As String, LoadPat As String, ByRef TemperatureOption As Integer, ByRef UniformTempChange As Double, ByRef TempGradientName As String, ByRef GradientType As Integer) As Integer Implements cBMLoadAssignTemperature.GetOneLoad
        ' This is the scalar read of one entry keyed by SpanName and LoadPat, returning the same
        ' four values that GetAssigns returns per index.
        Return ObjInner.GetOneLoad(Name, SpanName, LoadPat, TemperatureOption, UniformTempChange, TempGradientName, GradientType)
    End Function

    '''  This function sets the temperature assignment(s) for one span. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the temperature load.
    '''  The span designation.
    '''  <para>  12.2 </para>
    Private Function SetOneLoad(Name As String, SpanName As String, LoadPat As String, TemperatureOption As Integer, UniformTempChange As Double, TempGradientName As String, GradientType As Integer) As Integer Implements cBMLoadAssignTemperature.SetOneLoad
        ' This is the scalar write counterpart of GetOneLoad. All values are passed ByVal, so the
        ' caller's variables are left unchanged.
        Return ObjInner.SetOneLoad(Name, SpanName, LoadPat, TemperatureOption, UniformTempChange, TempGradientName, GradientType)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
