''' <summary>
''' Declares a COM dispatch interface, fixed by its Guid, that reads a numeric capacity parameter
''' into ByRef Value and writes one, both keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("44994E18-B0CB-489C-ACC8-2EF76E623098")>
Public Interface cBDRS_RussianSNiP_CBoxStress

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
