''' <summary>
''' Declares a COM dispatch interface, fixed by its Guid, that gets a numeric capacity parameter
''' through ByRef Value and sets one, each selected by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("74219C91-1866-4D32-A7B6-80E51C34E385")>
Public Interface cBDRS_EUROCODE_SICompUlt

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
