Imports System.Runtime.InteropServices

''' <summary>
''' Steel I-section composite construction checks for IRC2010. cBDRS_IRC2011 returns these IRC2010
''' interfaces directly, so any change here also changes what IRC2011 clients see.
''' </summary>
<Guid("69FDB181-27A9-48D6-90C9-0576213A38BA")> _
Public Interface cBDRS_IRC2010_SteelICompConstructibility


    ''' <summary>
    ''' Item is a 32-bit Int32 here as in the Eurocode set, and Value is a Double passed ByRef, so
    ''' the result is written into the caller's variable.
    ''' </summary>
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
''' Only the NonStgd interfaces in this file carry demand parameters. They follow the capacity get
''' 1, demand get 2, capacity set 3, demand set 4 DispId layout.
''' </summary>
<Guid("638CBB21-6810-469C-AC54-085DD4DB6D11")> _
Public Interface cBDRS_IRC2010_SteelICompConstructibilityNonStgd


    ''' <summary>
    ''' The capacity getter stays at DispId 1 alongside the demand members.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' DemandName names the demand inside the request, and Item picks the value within it.
    ''' </summary>
    <DispId(2)> _
    Function GetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' Declared third, so it sits in the third method slot here but the second slot in the
    ''' capacity-only interfaces. Early-bound clients must bind to the right interface type.
    ''' </summary>
    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    ''' <summary>
    ''' Takes four arguments, one more than SetCapacityParam, because DemandName comes before Item.
    ''' A late-bound call with only three arguments does not match it.
    ''' </summary>
    <DispId(4)> _
    Function SetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' The I-section and U-section sets mirror each other: construction, non-staged construction,
''' rebar, service and strength. A member added to one set is not present in the other.
''' </summary>
<Guid("C372ABFE-CE2A-424D-90BD-41BB2C9B6A9D")> _
Public Interface cBDRS_IRC2010_SteelICompRebar


    ''' <summary>
    ''' The rebar interface is capacity-only, with the getter at DispId 1 and the setter at 2.
    ''' </summary>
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
<Guid("906780AB-995E-4156-ADD1-35A0BD55352B")> _
Public Interface cBDRS_IRC2010_SteelICompService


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
<Guid("14D6FAB4-D47D-44E7-A742-71767E9FAFA0")> _
Public Interface cBDRS_IRC2010_SteelICompStrength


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
<Guid("202812A0-C2C2-4FA2-94BE-AEBD52DC9F7A")> _
Public Interface cBDRS_IRC2010_SteelUCompConstructibility


    ''' <summary>
    ''' The U-section construction counterpart of SteelICompConstructibility, with the same members
    ''' but its own Guid, so a client must request each IID separately.
    ''' </summary>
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
<Guid("D2865CCD-FFA2-4DE5-9B77-5BED44CB8567")> _
Public Interface cBDRS_IRC2010_SteelUCompConstructibilityNonStgd


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' Same DispId and argument order as GetDemandParam in the I-section NonStgd interface, so one
    ''' late-bound routine can read demands from either.
    ''' </summary>
    <DispId(2)> _
    Function GetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    ''' <summary>
    ''' Value is ByVal, so a demand value only goes in, and the Int32 return is the only result.
    ''' </summary>
    <DispId(4)> _
    Function SetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("C305BC53-8FD0-42C3-915E-B13A38D8251E")> _
Public Interface cBDRS_IRC2010_SteelUCompRebar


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
<Guid("90AD2D9A-9E65-465A-A6A1-DFB03B8F16A9")> _
Public Interface cBDRS_IRC2010_SteelUCompService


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
<Guid("86C46864-E882-4195-AD72-E8D824BDB780")> _
Public Interface cBDRS_IRC2010_SteelUCompStrength


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' The last interface of the U-section set. Like the I-section strength interface, it has only
    ''' the numeric capacity getter and setter.
    ''' </summary>
    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
