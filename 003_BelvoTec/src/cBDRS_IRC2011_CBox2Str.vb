''' <summary>
''' Declares a COM dispatch interface whose getter fills ByRef Value with a numeric capacity
''' parameter and whose setter stores one, both addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("61427D93-627E-425D-A54F-EAF79BC00E58")>
Public Interface cBDRS_IRC2011_CBox2Str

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
