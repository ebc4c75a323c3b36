''' <summary>
''' Declares a COM dispatch interface with one getter and one setter for numeric capacity
''' parameters, each keyed by request name and integer item, the getter answering through ByRef
''' Value.
''' </summary>
<System.Runtime.InteropServices.Guid("D5BD212B-8AD6-4964-A5A4-37968C7ADD86")>
Public Interface cBDRS_RussianSNiP_CBox2Stress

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
