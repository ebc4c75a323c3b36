' Declares the root COM interface for the JTG_D62_2004 checks. Eight read-only properties hand out
' concrete-box check objects typed as cBDRS_CJ_D62_04 interfaces, covering crack, flexure,
' principal, shear, stress and tendon-stress checks. A Get/Set pair reads and writes the check
' type per RequestName, with the value returned through a ByRef argument. Unlike the other root
' interfaces, it has no live-load distribution members.
Imports System.Runtime.InteropServices

<Guid("332DA441-9C45-48BC-A01E-0A8E50078D6A")> _
Public Interface cBDRS_JTG_D62_2004

    <DispId(1)> _
    ReadOnly Property ConcBoxCrackPrincipal() As cBDRS_CJ_D62_04_CBoxCrkPrin

    <DispId(2)> _
    ReadOnly Property ConcBoxCrackStress() As cBDRS_CJ_D62_04_CBoxCrkStr

    <DispId(3)> _
    ReadOnly Property ConcBoxCrackWidth() As cBDRS_CJ_D62_04_CBoxCrkWth

    <DispId(4)> _
    ReadOnly Property ConcBoxFlexure() As cBDRS_CJ_D62_04_CBoxFlex

    <DispId(5)> _
    ReadOnly Property ConcBoxPrincipal() As cBDRS_CJ_D62_04_CBoxPrin

    <DispId(6)> _
    ReadOnly Property ConcBoxShear() As cBDRS_CJ_D62_04_CBoxShear

    <DispId(7)> _
    ReadOnly Property ConcBoxStress() As cBDRS_CJ_D62_04_CBoxStress

    <DispId(8)> _
    ReadOnly Property ConcBoxTendonStress() As cBDRS_CJ_D62_04_CBoxTdnStr

    <DispId(9)> _
    Function GetCheckType( _
         ByVal RequestName As String, _
         ByRef CheckType As Int32) _
      As Int32

    <DispId(10)> _
    Function SetCheckType( _
         ByVal RequestName As String, _
         ByVal CheckType As Int32) _
      As Int32

End Interface
