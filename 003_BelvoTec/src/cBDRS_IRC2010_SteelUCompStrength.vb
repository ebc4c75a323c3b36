''' <summary>
''' Declares a COM dispatch interface with one getter and one setter for numeric capacity
''' parameters, both selected by request name and integer item, the getter answering through ByRef
''' Value.
''' </summary>
<System.Runtime.InteropServices.Guid("A111F261-59B0-4946-B28E-EB56B8F14E27")>
Public Interface cBDRS_IRC2010_SteelUCompStrength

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
