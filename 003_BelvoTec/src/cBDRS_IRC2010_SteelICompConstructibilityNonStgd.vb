''' <summary>
''' Declares a COM dispatch interface holding numeric capacity and demand accessor pairs, where each
''' getter answers through ByRef Value and the dispatch numbers run from one to four.
''' </summary>
<System.Runtime.InteropServices.Guid("A73BF44C-CD9F-4409-8BCD-B6032A9CC5EC")>
Public Interface cBDRS_IRC2010_SteelICompConstructibilityNonStgd

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' Demand values need a DemandName as well as RequestName and Item, so the demand calls take
    ''' one more key than the capacity calls.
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
