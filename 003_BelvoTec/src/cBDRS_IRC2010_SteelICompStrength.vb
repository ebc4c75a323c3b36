''' <summary>
''' Declares a COM dispatch interface with a getter and a setter for numeric capacity parameters,
''' both keyed by request name and integer item, the getter answering through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("74F00D2F-8C23-42A2-A4FC-602FC6825133")>
Public Interface cBDRS_IRC2010_SteelICompStrength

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
