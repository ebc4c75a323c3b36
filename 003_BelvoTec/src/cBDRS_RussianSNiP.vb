''' <summary>
''' Declares a COM dispatch interface that combines read-only properties, which return concrete box
''' and precast check sub-interfaces, with request-level check type and live load distribution
''' accessors. The box properties take DispIds 1 to 6, the getters 7 and 8, the precast properties 9
''' to 11 and the setters 12 and 13, so dispatch numbers do not group getters and setters together.
''' </summary>
<System.Runtime.InteropServices.Guid("7DC0FFD5-9C9B-4309-B114-7D0D89244679")>
Public Interface cBDRS_RussianSNiP

    <System.Runtime.InteropServices.DispId(1)>
    ReadOnly Property ConcBoxFlexure() As cBDRS_RussianSNiP_CBoxFlexure

    <System.Runtime.InteropServices.DispId(2)>
    ReadOnly Property ConcBoxShear() As cBDRS_RussianSNiP_CBoxShear

    <System.Runtime.InteropServices.DispId(3)>
    ReadOnly Property ConcBoxStress() As cBDRS_RussianSNiP_CBoxStress

    <System.Runtime.InteropServices.DispId(4)>
    ReadOnly Property ConcBox2Flexure() As cBDRS_RussianSNiP_CBox2Flexure

    <System.Runtime.InteropServices.DispId(5)>
    ReadOnly Property ConcBox2Shear() As cBDRS_RussianSNiP_CBox2Shear

    <System.Runtime.InteropServices.DispId(6)>
    ReadOnly Property ConcBox2Stress() As cBDRS_RussianSNiP_CBox2Stress

    ''' <summary>
    ''' The check type is one integer per request name, read through ByRef CheckType, with no item
    ''' argument unlike the live load pair.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)>
    Function GetCheckType( _
        ByVal RequestName As String, _
        ByRef CheckType As Integer) As Integer

    <System.Runtime.InteropServices.DispId(8)>
    Function GetLiveLoadDistrib( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' Each precast property returns its own flexure, shear or stress interface; of the
    ''' sub-interfaces here, only the shear ones add string parameter accessors.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)>
    ReadOnly Property PrecastCompFlexure() As cBDRS_RussianSNiP_PCCompFlexure

    <System.Runtime.InteropServices.DispId(10)>
    ReadOnly Property PrecastCompShear() As cBDRS_RussianSNiP_PCCompShear

    <System.Runtime.InteropServices.DispId(11)>
    ReadOnly Property PrecastCompStress() As cBDRS_RussianSNiP_PCCompStress

    <System.Runtime.InteropServices.DispId(12)>
    Function SetCheckType( _
        ByVal RequestName As String, _
        ByVal CheckType As Integer) As Integer

    <System.Runtime.InteropServices.DispId(13)>
    Function SetLiveLoadDistrib( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

End Interface
