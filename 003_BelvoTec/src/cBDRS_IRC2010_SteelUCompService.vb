''' <summary>
''' Declares a COM dispatch interface whose getter returns a numeric capacity parameter through
''' ByRef Value and whose setter stores one, each addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("EDED9F39-D7E6-4756-B971-F09B1059FBBA")>
Public Interface cBDRS_IRC2010_SteelUCompService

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
