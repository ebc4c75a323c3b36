Imports System.Runtime.InteropServices

''' <summary>
''' Adapter for wind load assignments. Static wind patterns and wind live-load patterns are carried
''' as two separate count-and-array pairs.
''' </summary>
Friend Class wBMLoadAssignWind
    Inherits cWrapper(Of cBMLoadAssignWind)
    Implements cBMLoadAssignWind

    '''  Gets the wind load information for a given wind load object in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the wind load.
    '''  Returns the number of static wind load patterns.
    '''  Returns the static wind load pattern name.
    '''  Returns the number of wind live load patterns.
    '''  Returns the wind live load pattern name.
    '''  Returns the name of the object that start location of the wind
    '''  Returns the location on the object that start location of the wind
    '''  Returns the name of the object that end location of the wind
    '''  Returns the location on the object that end location of the wind
    '''  <para>  12.2 </para>
    Private Function GetAssigns(Name As String, ByRef NumberWindPatterns As Integer, ByRef WindPattern() As String, ByRef NumberWindLLPatterns As Integer, ByRef WindLLPattern() As String, ByRef ChordDirectionType As Integer, ByRef FromBridgeObject As String, ByRef FromLocation As Integer, ByRef ToBridgeObject As String, ByRef ToLocation As Integer, ByRef Bearing As String) As Integer Implements cBMLoadAssignWind.GetAssigns
        ' ChordDirectionType, FromLocation and ToLocation are Integer codes, and the object names
        ' and Bearing are Strings. All of them come back ByRef from the inner call.
        Return ObjInner.GetAssigns(Name, NumberWindPatterns, WindPattern, NumberWindLLPatterns, WindLLPattern, ChordDirectionType, FromBridgeObject, FromLocation, ToBridgeObject, ToLocation, Bearing)
    End Function

    '''  Sets the wind load information for a given wind load in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the wind load.
    '''  The number of static wind load patterns.
    '''  The static wind load pattern name.
    '''  The number of wind live load patterns.
    '''  The wind live load pattern name.
    '''  The name of the object that start location of the wind
    '''  The location on the object that start location of the wind
    '''  The name of the object that end location of the wind
    '''  The location on the object that end location of the wind
    '''  <para>  12.2 </para>
    Private Function SetAssigns(Name As String, NumberWindPatterns As Integer, ByRef WindPattern() As String, NumberWindLLPatterns As Integer, ByRef WindLLPattern() As String, ChordDirectionType As Integer, FromBridgeObject As String, FromLocation As Integer, ToBridgeObject As String, ToLocation As Integer, Bearing As String) As Integer Implements cBMLoadAssignWind.SetAssigns
        ' Each count is forwarded with its own array and is not checked against that array's
        ' length. Only the two pattern arrays are ByRef; the remaining arguments are ByVal.
        Return ObjInner.SetAssigns(Name, NumberWindPatterns, WindPattern, NumberWindLLPatterns, WindLLPattern, ChordDirectionType, FromBridgeObject, FromLocation, ToBridgeObject, ToLocation, Bearing)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
