''' <summary>
''' Declares a COM dispatch interface that combines request-level settings with read-only properties
''' handing back per-check sub-interfaces. The concrete box, slab, T-beam, precast and steel
''' properties each return an interface with its own capacity parameter accessors, while the methods
''' here get and set a check type and live load distribution values keyed by request name. The steel
''' properties return the IRC2010 steel interfaces, so those types are part of this contract too.
''' DispId attributes fix each member's dispatch number regardless of its position in the source.
''' </summary>
<System.Runtime.InteropServices.Guid("BCF3C463-5A75-48A5-9E58-9147C7BDE77B")>
Public Interface cBDRS_IRC2011

    <System.Runtime.InteropServices.DispId(1)>
    ReadOnly Property ConcBoxFlexure() As cBDRS_IRC2011_CBoxFlex

    <System.Runtime.InteropServices.DispId(2)>
    ReadOnly Property ConcBoxShear() As cBDRS_IRC2011_CBoxShr

    <System.Runtime.InteropServices.DispId(3)>
    ReadOnly Property ConcBoxStress() As cBDRS_IRC2011_CBoxStr

    <System.Runtime.InteropServices.DispId(4)>
    ReadOnly Property ConcBox2Flexure() As cBDRS_IRC2011_CBox2Flex

    <System.Runtime.InteropServices.DispId(5)>
    ReadOnly Property ConcBox2Shear() As cBDRS_IRC2011_CBox2Shr

    <System.Runtime.InteropServices.DispId(6)>
    ReadOnly Property ConcBox2Stress() As cBDRS_IRC2011_CBox2Str

    ''' <summary>
    ''' The check type is one integer per request, read through ByRef CheckType; unlike the live
    ''' load pair, no item argument is taken.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)>
    Function GetCheckType( _
        ByVal RequestName As String, _
        ByRef CheckType As Integer) As Integer

    ''' <summary>
    ''' Live load distribution values are doubles addressed by request name and integer item, the
    ''' same key shape the capacity interfaces use.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)>
    Function GetLiveLoadDistrib( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(9)>
    ReadOnly Property PrecastCompFlexure() As cBDRS_IRC2011_PCCompFlex

    <System.Runtime.InteropServices.DispId(10)>
    ReadOnly Property PrecastCompShear() As cBDRS_IRC2011_PCCompShr

    <System.Runtime.InteropServices.DispId(11)>
    ReadOnly Property PrecastCompStress() As cBDRS_IRC2011_PCCompStr

    <System.Runtime.InteropServices.DispId(12)>
    Function SetCheckType( _
        ByVal RequestName As String, _
        ByVal CheckType As Integer) As Integer

    <System.Runtime.InteropServices.DispId(13)>
    Function SetLiveLoadDistrib( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(14)>
    ReadOnly Property SteelICompConstruct() As cBDRS_IRC2010_SteelICompConstructibility

    <System.Runtime.InteropServices.DispId(15)>
    ReadOnly Property SteelICompConstructNonStgd() As cBDRS_IRC2010_SteelICompConstructibilityNonStgd

    <System.Runtime.InteropServices.DispId(16)>
    ReadOnly Property SteelICompRebar() As cBDRS_IRC2010_SteelICompRebar

    <System.Runtime.InteropServices.DispId(17)>
    ReadOnly Property SteelICompService() As cBDRS_IRC2010_SteelICompService

    <System.Runtime.InteropServices.DispId(18)>
    ReadOnly Property SteelICompStrength() As cBDRS_IRC2010_SteelICompStrength

    <System.Runtime.InteropServices.DispId(19)>
    ReadOnly Property SteelUCompConstruct() As cBDRS_IRC2010_SteelUCompConstructibility

    <System.Runtime.InteropServices.DispId(20)>
    ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_IRC2010_SteelUCompConstructibilityNonStgd

    <System.Runtime.InteropServices.DispId(21)>
    ReadOnly Property SteelUCompRebar() As cBDRS_IRC2010_SteelUCompRebar

    <System.Runtime.InteropServices.DispId(22)>
    ReadOnly Property SteelUCompService() As cBDRS_IRC2010_SteelUCompService

    <System.Runtime.InteropServices.DispId(23)>
    ReadOnly Property SteelUCompStrength() As cBDRS_IRC2010_SteelUCompStrength

    ''' <summary>
    ''' Slab and T-beam properties take DispIds 24 to 29, after the steel ones, so any new member
    ''' needs a number above 29 to keep existing dispatch numbers intact.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(24)>
    ReadOnly Property ConcSlabFlexure() As cBDRS_IRC2011_ConcSlabFlex

    <System.Runtime.InteropServices.DispId(25)>
    ReadOnly Property ConcSlabShear() As cBDRS_IRC2011_ConcSlabShr

    <System.Runtime.InteropServices.DispId(26)>
    ReadOnly Property ConcSlabStress() As cBDRS_IRC2011_ConcSlabStr

    <System.Runtime.InteropServices.DispId(27)>
    ReadOnly Property ConcTBeamFlexure() As cBDRS_IRC2011_ConcTBeamFlex

    <System.Runtime.InteropServices.DispId(28)>
    ReadOnly Property ConcTBeamShear() As cBDRS_IRC2011_ConcTBeamShr

    <System.Runtime.InteropServices.DispId(29)>
    ReadOnly Property ConcTBeamStress() As cBDRS_IRC2011_ConcTBeamStr

End Interface
