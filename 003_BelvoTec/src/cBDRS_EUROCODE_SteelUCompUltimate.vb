''' <summary>
''' Declares a COM dispatch interface with one getter and one setter for numeric capacity
''' parameters, each addressed by request name and integer item, the getter answering through ByRef
''' Value.
''' </summary>
<System.Runtime.InteropServices.Guid("58E652D4-B725-412E-B3C8-DCE9A25FCAB6")>
Public Interface cBDRS_EUROCODE_SteelUCompUltimate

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
