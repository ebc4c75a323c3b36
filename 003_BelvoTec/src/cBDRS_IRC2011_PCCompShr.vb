''' <summary>
''' Declares a COM dispatch interface with both numeric and string accessor pairs for capacity
''' parameters, each getter returning its result through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("7DC99E4F-C7BB-4EEA-8E51-D62F1EFF1371")>
Public Interface cBDRS_IRC2011_PCCompShr

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' The string pair keys on RequestName and Item just as the numeric pair does, but its Value is
    ''' text.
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
