''' <summary>
''' Declares a COM dispatch interface that exposes eight read-only sub-objects for concrete box
''' checks, covering crack, flexure, principal, shear, stress and tendon stress, plus a
''' request-level check type getter and setter placed after them at DispIds 9 and 10.
''' </summary>
<System.Runtime.InteropServices.Guid("C571540A-F700-4366-9A39-EE95D90B21B2")>
Public Interface cBDRS_JTG_D62_2004

    <System.Runtime.InteropServices.DispId(1)>
    ReadOnly Property ConcBoxCrackPrincipal() As cBDRS_CJ_D62_04_CBoxCrkPrin

    <System.Runtime.InteropServices.DispId(2)>
    ReadOnly Property ConcBoxCrackStress() As cBDRS_CJ_D62_04_CBoxCrkStr

    <System.Runtime.InteropServices.DispId(3)>
    ReadOnly Property ConcBoxCrackWidth() As cBDRS_CJ_D62_04_CBoxCrkWth

    <System.Runtime.InteropServices.DispId(4)>
    ReadOnly Property ConcBoxFlexure() As cBDRS_CJ_D62_04_CBoxFlex

    <System.Runtime.InteropServices.DispId(5)>
    ReadOnly Property ConcBoxPrincipal() As cBDRS_CJ_D62_04_CBoxPrin

    <System.Runtime.InteropServices.DispId(6)>
    ReadOnly Property ConcBoxShear() As cBDRS_CJ_D62_04_CBoxShear

    <System.Runtime.InteropServices.DispId(7)>
    ReadOnly Property ConcBoxStress() As cBDRS_CJ_D62_04_CBoxStress

    <System.Runtime.InteropServices.DispId(8)>
    ReadOnly Property ConcBoxTendonStress() As cBDRS_CJ_D62_04_CBoxTdnStr

    ''' <summary>
    ''' The check type is a single integer per request name, returned through ByRef CheckType and
    ''' written back by SetCheckType, with no item argument.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)>
    Function GetCheckType( _
        ByVal RequestName As String, _
        ByRef CheckType As Integer) As Integer

    <System.Runtime.InteropServices.DispId(10)>
    Function SetCheckType( _
        ByVal RequestName As String, _
        ByVal CheckType As Integer) As Integer

End Interface
