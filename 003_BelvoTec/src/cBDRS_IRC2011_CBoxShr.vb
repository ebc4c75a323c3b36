''' <summary>
''' Declares a COM dispatch interface exposing both numeric and string capacity parameter accessors,
''' each getter answering through ByRef Value under dispatch numbers one to four.
''' </summary>
<System.Runtime.InteropServices.Guid("B9444AE0-D2BC-4DF0-A257-9B04E833EB69")>
Public Interface cBDRS_IRC2011_CBoxShr

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' Text parameters share the RequestName and Item keys of the numeric ones, differing only in
    ''' the String type of Value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)>
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As String) As Integer


    <System.Runtime.InteropServices.DispId(3)>
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(4)>
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As String) As Integer

End Interface
