''' <summary>
''' Declares a COM dispatch interface, fixed by its Guid, that gets a numeric capacity parameter
''' into ByRef Value and sets one, each selected by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("CDB363C6-7092-4583-8810-C93174D119D7")>
Public Interface cBDRS_NZTA_BM_PCSuperTFlex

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
