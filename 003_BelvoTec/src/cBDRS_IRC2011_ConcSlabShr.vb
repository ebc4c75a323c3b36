''' <summary>
''' Declares a COM dispatch interface with numeric and string accessor pairs for capacity
''' parameters, each getter returning its value through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("D1AA69BD-483E-4F9D-A858-15B605287254")>
Public Interface cBDRS_IRC2011_ConcSlabShr

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' The string getter and setter take the same RequestName and Item keys as the numeric pair,
    ''' passing text instead of a double.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)>
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As String) As Integer


    <System.Runtime.InteropServices.DispId(3)>
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(4)>
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As String) As Integer

End Interface
