' Declares the COM-visible interfaces for the IRC2011 bridge design checks. The root interface
' hands out one sub-interface per check as a read-only property, and it has Get/Set pairs for the
' check type and live-load distribution. Each sub-interface reads and writes parameters addressed
' by a RequestName plus an integer Item. Getters pass values back through ByRef arguments because
' each function's own return is a separate Int32. To reach a capacity parameter, a caller first
' reads a property to get the sub-interface and then calls Get or Set on it with matching
' RequestName and Item.
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes the identifier that COM clients bind to. Changing it means clients compiled
''' against this interface can no longer find it.
''' </summary>
<Guid("0EC81907-A65C-4BA9-A2D6-77906FB76747")> _
Public Interface cBDRS_IRC2011

    ''' <summary>
    ''' Late-bound callers dispatch on these DispId numbers. Each member here has a distinct value
    ''' from 1 to 23, so a new member needs an unused number; renumbering an existing one would send
    ''' existing calls to a different member.
    ''' </summary>
    <DispId(1)> _
    ReadOnly Property ConcBoxFlexure() As cBDRS_IRC2011_CBoxFlex

    <DispId(2)> _
    ReadOnly Property ConcBoxShear() As cBDRS_IRC2011_CBoxShr

    <DispId(3)> _
    ReadOnly Property ConcBoxStress() As cBDRS_IRC2011_CBoxStr

    <DispId(4)> _
    ReadOnly Property ConcBox2Flexure() As cBDRS_IRC2011_CBox2Flex

    <DispId(5)> _
    ReadOnly Property ConcBox2Shear() As cBDRS_IRC2011_CBox2Shr

    <DispId(6)> _
    ReadOnly Property ConcBox2Stress() As cBDRS_IRC2011_CBox2Str

    ''' <summary>
    ''' The check type comes back through the ByRef CheckType argument. SetCheckType at DispId 12
    ''' writes the value that this reads for the same RequestName.
    ''' </summary>
    <DispId(7)> _
    Function GetCheckType( _
         ByVal RequestName As String, _
         ByRef CheckType As Int32) _
      As Int32

    ''' <summary>
    ''' Item selects which distribution value under RequestName is read, and Value receives it.
    ''' SetLiveLoadDistrib at DispId 13 takes the same RequestName and Item to write it.
    ''' </summary>
    <DispId(8)> _
    Function GetLiveLoadDistrib( _
         ByVal RequestName As String, _
         ByVal Item As Int32, _
         ByRef Value As Double) _
      As Int32

    ''' <summary>
    ''' The precast composite properties take DispIds 9 to 11, between the live-load getter and the
    ''' check-type setter. The numbers follow member order, not grouping by kind.
    ''' </summary>
    <DispId(9)> _
    ReadOnly Property PrecastCompFlexure() As cBDRS_IRC2011_PCCompFlex

    <DispId(10)> _
    ReadOnly Property PrecastCompShear() As cBDRS_IRC2011_PCCompShr

    <DispId(11)> _
    ReadOnly Property PrecastCompStress() As cBDRS_IRC2011_PCCompStr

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

#Region " The methods below are inherited and renamed from IRC2010 "

    ''' <summary>
    ''' These properties return interfaces typed under cBDRS_IRC2010, so callers use that set's
    ''' members on the returned objects. Their DispIds continue from 14 to 23 after the IRC2011
    ''' members.
    ''' </summary>
    <DispId(14)> _
    ReadOnly Property SteelICompConstruct() As cBDRS_IRC2010_SteelICompConstructibility

    <DispId(15)> _
    ReadOnly Property SteelICompConstructNonStgd() As cBDRS_IRC2010_SteelICompConstructibilityNonStgd

    <DispId(16)> _
    ReadOnly Property SteelICompRebar() As cBDRS_IRC2010_SteelICompRebar

    <DispId(17)> _
    ReadOnly Property SteelICompService() As cBDRS_IRC2010_SteelICompService

    <DispId(18)> _
    ReadOnly Property SteelICompStrength() As cBDRS_IRC2010_SteelICompStrength

    <DispId(19)> _
    ReadOnly Property SteelUCompConstruct() As cBDRS_IRC2010_SteelUCompConstructibility

    <DispId(20)> _
    ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_IRC2010_SteelUCompConstructibilityNonStgd

    <DispId(21)> _
    ReadOnly Property SteelUCompRebar() As cBDRS_IRC2010_SteelUCompRebar

    <DispId(22)> _
    ReadOnly Property SteelUCompService() As cBDRS_IRC2010_SteelUCompService

    <DispId(23)> _
    ReadOnly Property SteelUCompStrength() As cBDRS_IRC2010_SteelUCompStrength

#End Region

End Interface
''' <summary>
''' This is a numeric-only parameter interface. GetCapacityParam returns the value through ByRef
''' Value, and SetCapacityParam takes it ByVal, both keyed by RequestName and Item.
''' </summary>
<Guid("1D4B2AE6-9EC4-48CA-A277-7E4A1D731548")> _
Public Interface cBDRS_IRC2011_CBox2Flex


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
''' The shear interfaces add string variants at DispIds 2 and 4, which pushes SetCapacityParam to 3.
''' A caller using raw DispIds must not assume SetCapacityParam has the same number as in the
''' flexure and stress interfaces, where it is 2.
''' </summary>
<Guid("E1A246A5-68CD-4669-B59A-7B17A846BFC7")> _
Public Interface cBDRS_IRC2011_CBox2Shr


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' This is the string counterpart of GetCapacityParam, for Items whose value is text. The text
    ''' comes back through ByRef Value.
    ''' </summary>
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
''' <summary>
''' Same shape as the flexure interfaces, but it has its own Guid, so clients bind to it separately.
''' </summary>
<Guid("068517C8-B6F0-4292-81A5-495E788A5E42")> _
Public Interface cBDRS_IRC2011_CBox2Str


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
<Guid("67E4C602-8D2D-4929-AC75-CA78B96830E8")> _
Public Interface cBDRS_IRC2011_CBoxFlex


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
''' This is the single-box shear interface, with the same four-member layout and DispId numbering as
''' cBDRS_IRC2011_CBox2Shr.
''' </summary>
<Guid("817EF30B-C0CA-4D58-A8AF-A89D26450029")> _
Public Interface cBDRS_IRC2011_CBoxShr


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
<Guid("DCF85945-9D3D-42D6-BBF4-C8B60DCA7DBC")> _
Public Interface cBDRS_IRC2011_CBoxStr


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
''' The precast composite interfaces repeat the concrete-box shapes. Flexure and stress have two
''' members, shear has four.
''' </summary>
<Guid("65FCB9EA-4833-4557-9B23-D9A4BCEC34B5")> _
Public Interface cBDRS_IRC2011_PCCompFlex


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
''' The string members sit at DispIds 2 and 4 here too, matching the concrete-box shear interfaces.
''' </summary>
<Guid("5B44797E-51F1-43A2-91D2-909FDAE032A6")> _
Public Interface cBDRS_IRC2011_PCCompShr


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
''' <summary>
''' The Get/Set pair here is keyed by RequestName and Item, like every other capacity interface in
''' this file.
''' </summary>
<Guid("4199CFD5-12A9-4DA9-8DD7-77F4E1AC72CD")> _
Public Interface cBDRS_IRC2011_PCCompStr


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
