''' <summary>
''' Declares a COM dispatch interface with numeric and string accessor pairs for capacity
''' parameters, each getter returning its result through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("FED5D031-00CE-4AD7-BBDA-25E69955927D")>
Public Interface cBDRS_IRC2011_CBox2Shr

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' The string pair uses the same RequestName and Item keys as the numeric pair but carries text
    ''' in Value.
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
