''' <summary>
''' Declares a COM dispatch interface that pairs request-level settings with six read-only
''' properties returning precast check sub-interfaces. The check type and live load distribution
''' methods take DispIds 1 to 4 and the properties follow at 5 to 10.
''' </summary>
<System.Runtime.InteropServices.Guid("874E7A5E-AA78-4C57-A443-286C0804F305")>
Public Interface cBDRS_NZTA_BM

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCheckType( _
        ByVal RequestName As String, _
        ByRef CheckType As Integer) As Integer

    ''' <summary>
    ''' Live load distribution values are doubles keyed by request name and integer item, read
    ''' through ByRef Value and written by SetLiveLoadDistrib.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)>
    Function GetLiveLoadDistrib( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer


    <System.Runtime.InteropServices.DispId(3)>
    Function SetCheckType( _
        ByVal RequestName As String, _
        ByVal CheckType As Integer) As Integer

    <System.Runtime.InteropServices.DispId(4)>
    Function SetLiveLoadDistrib( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

    ''' <summary>
    ''' The SuperT and Comp groups each return separate flexure, shear and stress interfaces, and of
    ''' these only the two shear ones add string parameter accessors.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)>
    ReadOnly Property PrecastSuperTFlexure() As cBDRS_NZTA_BM_PCSuperTFlex

    <System.Runtime.InteropServices.DispId(6)>
    ReadOnly Property PrecastSuperTShear() As cBDRS_NZTA_BM_PCSuperTShear

    <System.Runtime.InteropServices.DispId(7)>
    ReadOnly Property PrecastSuperTStress() As cBDRS_NZTA_BM_PCSuperTStress

    <System.Runtime.InteropServices.DispId(8)>
    ReadOnly Property PrecastCompFlexure() As cBDRS_NZTA_BM_PCCompFlex

    <System.Runtime.InteropServices.DispId(9)>
    ReadOnly Property PrecastCompShear() As cBDRS_NZTA_BM_PCCompShear

    <System.Runtime.InteropServices.DispId(10)>
    ReadOnly Property PrecastCompStress() As cBDRS_NZTA_BM_PCCompStress

End Interface
