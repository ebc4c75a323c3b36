''' <summary>
''' Declares a COM dispatch interface with a getter and a setter for numeric capacity parameters,
''' each addressed by request name and integer item, the getter answering through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("28E082D9-0FE2-460E-984B-A8BB3D3277AD")>
Public Interface cBDRS_IRC2011_PCCompFlex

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
