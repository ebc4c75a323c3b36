''' <summary>
''' Declares a COM dispatch interface, fixed by its Guid, that reads a numeric capacity parameter
''' into ByRef Value and writes one, each selected by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("483FE5AA-6533-4339-8982-364AAF5D3F8C")>
Public Interface cBDRS_IRC2011_ConcTBeamFlex

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer


    <System.Runtime.InteropServices.DispId(2)>
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

End Interface
