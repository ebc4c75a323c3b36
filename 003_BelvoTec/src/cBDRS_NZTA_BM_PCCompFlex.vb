''' <summary>
''' Declares a COM dispatch interface whose two methods read a numeric capacity parameter into ByRef
''' Value and write one, both addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("024E9587-4ECA-425A-9876-5B129E5BB115")>
Public Interface cBDRS_NZTA_BM_PCCompFlex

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
