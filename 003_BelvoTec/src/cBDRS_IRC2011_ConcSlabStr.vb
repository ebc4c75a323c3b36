''' <summary>
''' Declares a COM dispatch interface with one getter and one setter for numeric capacity
''' parameters, both keyed by request name and integer item, the getter answering through ByRef
''' Value.
''' </summary>
<System.Runtime.InteropServices.Guid("BB1337A2-5183-4FE3-B4A2-AE96B21ED088")>
Public Interface cBDRS_IRC2011_ConcSlabStr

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
