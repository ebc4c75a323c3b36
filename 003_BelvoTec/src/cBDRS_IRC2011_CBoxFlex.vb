''' <summary>
''' Declares a COM dispatch interface with a getter and a setter for numeric capacity parameters,
''' each selected by request name and integer item, the getter answering through ByRef Value.
''' </summary>
<System.Runtime.InteropServices.Guid("F375DBFC-C565-443D-80FA-6D5CC0C08986")>
Public Interface cBDRS_IRC2011_CBoxFlex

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
