' Declares COM interfaces for the RussianSNiP checks, using the same layout and DispId numbering
' as the IRC2011 root, minus its steel members. The root hands out concrete-box and precast
' composite check objects as properties and has Get/Set pairs for the check type and for live-load
' distribution values keyed by RequestName and Item. The sub-interfaces read capacity parameters
' through ByRef arguments and write them ByVal. The shear interfaces also carry string variants.
Imports System.Runtime.InteropServices

<Guid("6F7C0AF6-7E19-4A5F-84FB-FDE6C9964E50")> _
Public Interface cBDRS_RussianSNiP

    <DispId(1)> _
    ReadOnly Property ConcBoxFlexure() As cBDRS_RussianSNiP_CBoxFlexure

    <DispId(2)> _
    ReadOnly Property ConcBoxShear() As cBDRS_RussianSNiP_CBoxShear

    <DispId(3)> _
    ReadOnly Property ConcBoxStress() As cBDRS_RussianSNiP_CBoxStress

    <DispId(4)> _
    ReadOnly Property ConcBox2Flexure() As cBDRS_RussianSNiP_CBox2Flexure

    <DispId(5)> _
    ReadOnly Property ConcBox2Shear() As cBDRS_RussianSNiP_CBox2Shear

    <DispId(6)> _
    ReadOnly Property ConcBox2Stress() As cBDRS_RussianSNiP_CBox2Stress

    ''' <summary>
    ''' GetCheckType returns its value through ByRef CheckType, and SetCheckType at DispId 12 writes
    ''' it. The numbering matches the IRC2011 root, so callers using raw DispIds get the same member
    ''' at each number on both interfaces.
    ''' </summary>
    <DispId(7)> _
    Function GetCheckType( _
         ByVal RequestName As String, _
         ByRef CheckType As Int32) _
      As Int32

    <DispId(8)> _
    Function GetLiveLoadDistrib( _
         ByVal RequestName As String, _
         ByVal Item As Int32, _
         ByRef Value As Double) _
      As Int32

    <DispId(9)> _
    ReadOnly Property PrecastCompFlexure() As cBDRS_RussianSNiP_PCCompFlexure

    <DispId(10)> _
    ReadOnly Property PrecastCompShear() As cBDRS_RussianSNiP_PCCompShear

    <DispId(11)> _
    ReadOnly Property PrecastCompStress() As cBDRS_RussianSNiP_PCCompStress

    <DispId(12)> _
    Function SetCheckType( _
         ByVal RequestName As String, _
         ByVal CheckType As Int32) _
      As Int32

    <DispId(13)> _
    Function SetLiveLoadDistrib( _
         ByVal RequestName As String, _
         ByVal Item As Int32, _
         ByVal Value As Double) _
      As Int32

End Interface
''' <summary>
''' This is the numeric-only capacity interface, with Get at DispId 1 and Set at DispId 2, both
''' keyed by RequestName and Item.
''' </summary>
<Guid("10005DE1-4165-43D6-AD0E-0F2646BD1544")> _
Public Interface cBDRS_RussianSNiP_CBox2Flexure


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' The string members take DispIds 2 and 4, so SetCapacityParam is 3 here rather than 2 as in the
''' flexure interface. A caller dispatching by number must use this interface's own values.
''' </summary>
<Guid("BE3C2A6E-031F-4671-B6EE-2B4C34B79B65")> _
Public Interface cBDRS_RussianSNiP_CBox2Shear


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As String) As Int32

    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    <DispId(4)> _
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As String) As Int32

End Interface
