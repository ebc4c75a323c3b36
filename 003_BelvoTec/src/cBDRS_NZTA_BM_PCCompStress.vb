''' <summary>
''' Declares a COM dispatch interface with a getter and a setter for numeric capacity parameters,
''' each keyed by request name and integer item, the getter answering through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("47C4695F-34F0-4B87-998E-D9371D32D36D")>
Public Interface cBDRS_NZTA_BM_PCCompStress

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
