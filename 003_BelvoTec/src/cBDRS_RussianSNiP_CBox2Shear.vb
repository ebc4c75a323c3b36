''' <summary>
''' Declares a COM dispatch interface with numeric and string accessor pairs for capacity
''' parameters, each getter returning its result through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("38E48490-F63F-4C62-8E2E-BFD4B517B2DD")>
Public Interface cBDRS_RussianSNiP_CBox2Shear

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' The string pair keys on RequestName and Item just like the numeric pair, but its Value is
    ''' text rather than a double.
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
