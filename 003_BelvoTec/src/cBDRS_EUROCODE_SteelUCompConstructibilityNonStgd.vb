''' <summary>
''' Declares a COM dispatch interface with two pairs of accessors, one for numeric capacity
''' parameters and one for numeric demand parameters, each getter returning its result through ByRef
''' Value.
''' </summary>
<System.Runtime.InteropServices.Guid("7D051BE5-1935-48E0-AE1C-24F0D67FF519")>
Public Interface cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' The demand pair adds a DemandName key beside RequestName and Item, so a caller must supply
    ''' all three to reach a value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)>
    Function GetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(3)>
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(4)>
    Function SetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

End Interface
