Imports System.Runtime.InteropServices

''' <summary>
''' This interface has only the four box children and the check type pair, with no live load
''' distribution members. GetCheckType and SetCheckType are at DispIds 5 and 6 here, but at 14 and
''' 22 in the LRFD interface, so dispatch numbers cannot be shared between the two.
''' </summary>
<Guid("5FF18BF2-08C3-4FF5-A414-92E0AB0A1D4C")>
Public Interface cBDRS_AASHTO_STD_2002

    '<Summary>Return the interface to the CBoxFlex object </Summary>
    <DispId(1)>
    ReadOnly Property ConcBoxFlexure() As cBDRS_AA_S_02_CBoxFlex

    '<Summary>Return the interface to the CBoxPrin object </Summary>
    <DispId(2)>
    ReadOnly Property ConcBoxPrincipal() As cBDRS_AA_S_02_CBoxPrin

    '<Summary>Return the interface to the CBoxShear object </Summary>
    <DispId(3)>
    ReadOnly Property ConcBoxShear() As cBDRS_AA_S_02_CBoxShear

    '<Summary>Return the interface to the CBoxStress object </Summary>
    <DispId(4)>
    ReadOnly Property ConcBoxStress() As cBDRS_AA_S_02_CBoxStress

    '<Summary>Return the check type used in capacity ratio calculations in the Bridge superstructure design model object</Summary>
    <DispId(5)>
    Function GetCheckType(
        ByVal RequestName As String,
        ByRef CheckType As Integer
    ) As Integer

    '<Summary>Modifies the check type used in capacity ratio calculations  in the Bridge superstructure design model object</Summary>
    <DispId(6)>
    Function SetCheckType(
        ByVal RequestName As String,
        ByVal CheckType As Integer
    ) As Integer

End Interface
