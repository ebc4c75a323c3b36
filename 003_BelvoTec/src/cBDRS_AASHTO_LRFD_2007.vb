Imports System.Runtime.InteropServices

''' <summary>
''' The Guid and DispIds form the COM contract for the LRFD 2007 design members. The interface is
''' named cBDRS_AASHTO_LRFD_2007, while every child type uses the cBDRS_AA_L_07_ prefix. DispIds run
''' from 1 to 58 with no gaps. A new member must take the next free number, because reusing or
''' shifting an ID sends late-bound calls to the wrong member. GetLiveLoadDistrib and
''' SetLiveLoadDistrib, like the capacity parameter members, pick the value by Item and exchange it
''' as a Double. Most properties come in capacity and rating pairs, and each returns its own
''' interface with a separate Guid. Code that walks these children must follow the actual DispId
''' rather than the member order, because the fatigue, slab and T-beam entries sit after the Steel U
''' block.
''' </summary>
<Guid("6CEFB89D-455A-4154-AA33-03BBA0214F12")>
Public Interface cBDRS_AASHTO_LRFD_2007

    '<Summary>Return the interface to the CBoxFlex object </Summary>
    <DispId(1)>
    ReadOnly Property ConcBoxFlexure() As cBDRS_AA_L_07_CBoxFlex

    '<Summary>Return the interface to the CBoxFlexRt object </Summary>
    <DispId(2)>
    ReadOnly Property ConcBoxFlexureRating() As cBDRS_AA_L_07_CBoxFlexRt

    '<Summary>Return the interface to the CBoxMinBarRt object </Summary>
    <DispId(3)>
    ReadOnly Property ConcBoxMinBarRating() As cBDRS_AA_L_07_CBoxMinBarRt

    '<Summary>Return the interface to the CBoxPrin object </Summary>
    <DispId(4)>
    ReadOnly Property ConcBoxPrincipal() As cBDRS_AA_L_07_CBoxPrin

    '<Summary>Return the interface to the CBoxShear object </Summary>
    <DispId(5)>
    ReadOnly Property ConcBoxShear() As cBDRS_AA_L_07_CBoxShear

    '<Summary>Return the interface to the CBoxShearRt object </Summary>
    <DispId(6)>
    ReadOnly Property ConcBoxShearRating() As cBDRS_AA_L_07_CBoxShearRt

    '<Summary>Return the interface to the CBoxStress object </Summary>
    <DispId(7)>
    ReadOnly Property ConcBoxStress() As cBDRS_AA_L_07_CBoxStress

    '<Summary>Return the interface to the CBox2Flex object </Summary>
    <DispId(8)>
    ReadOnly Property ConcBox2Flexure() As cBDRS_AA_L_07_CBox2Flex

    '<Summary>Return the interface to the CBox2FlexRt object </Summary>
    <DispId(9)>
    ReadOnly Property ConcBox2FlexureRating() As cBDRS_AA_L_07_CBox2FlexRt

    '<Summary>Return the interface to the CBox2MinBarRt object </Summary>
    <DispId(10)>
    ReadOnly Property ConcBox2MinBarRating() As cBDRS_AA_L_07_CBox2MinBarRt

    '<Summary>Return the interface to the CBox2Shear object </Summary>
    <DispId(11)>
    ReadOnly Property ConcBox2Shear() As cBDRS_AA_L_07_CBox2Shear

    '<Summary>Return the interface to the CBox2ShearRt object </Summary>
    <DispId(12)>
    ReadOnly Property ConcBox2ShearRating() As cBDRS_AA_L_07_CBox2ShearRt

    '<Summary>Return the interface to the CBox2Stress object </Summary>
    <DispId(13)>
    ReadOnly Property ConcBox2Stress() As cBDRS_AA_L_07_CBox2Stress

    '<Summary>Return the check type used in capacity ratio calculations in the Bridge superstructure design model object</Summary>
    <DispId(14)>
    Function GetCheckType(
        ByVal RequestName As String,
        ByRef CheckType As Integer
    ) As Integer

    '<Summary>Get the bridge live load distribution factor</Summary>
    <DispId(15)>
    Function GetLiveLoadDistrib(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Return the interface to the PCCompFlex object </Summary>
    <DispId(16)>
    ReadOnly Property PrecastCompFlexure() As cBDRS_AA_L_07_PCCompFlex

    '<Summary>Return the interface to the PCCFlexRt object </Summary>
    <DispId(17)>
    ReadOnly Property PrecastCompFlexureRating() As cBDRS_AA_L_07_PCCFlexRt

    '<Summary>Return the interface to the PCCMinBarRt object </Summary>
    <DispId(18)>
    ReadOnly Property PrecastCompMinBarRating() As cBDRS_AA_L_07_PCCMinBarRt

    '<Summary>Return the interface to the PCCompShear object </Summary>
    <DispId(19)>
    ReadOnly Property PrecastCompShear() As cBDRS_AA_L_07_PCCompShear

    '<Summary>Return the interface to the PCCShearRt object </Summary>
    <DispId(20)>
    ReadOnly Property PrecastCompShearRating() As cBDRS_AA_L_07_PCCShearRt

    '<Summary>Return the interface to the PCCompStress object </Summary>
    <DispId(21)>
    ReadOnly Property PrecastCompStress() As cBDRS_AA_L_07_PCCompStress

    '<Summary>Modifies the check type used in capacity ratio calculations  in the Bridge superstructure design model object</Summary>
    <DispId(22)>
    Function SetCheckType(
        ByVal RequestName As String,
        ByVal CheckType As Integer
    ) As Integer

    '<Summary>Modifies the live load distribution factor</Summary>
    <DispId(23)>
    Function SetLiveLoadDistrib(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Return the interface to the SICompConstr object </Summary>
    <DispId(24)>
    ReadOnly Property SteelICompConstruct() As cBDRS_AA_L_07_SICompConstr

    '<Summary>Return the interface to the SICompConstNS object </Summary>
    <DispId(25)>
    ReadOnly Property SteelICompConstructNonStgd() As cBDRS_AA_L_07_SICompConstNS

    '<Summary>Return the interface to the SICompServ object </Summary>
    <DispId(26)>
    ReadOnly Property SteelICompService() As cBDRS_AA_L_07_SICompServ

    '<Summary>Return the interface to the SICompServRt object </Summary>
    <DispId(27)>
    ReadOnly Property SteelICompServiceRating() As cBDRS_AA_L_07_SICompServRt

    '<Summary>Return the interface to the SICompStr object </Summary>
    <DispId(28)>
    ReadOnly Property SteelICompStrength() As cBDRS_AA_L_07_SICompStr

    '<Summary>Return the interface to the SICompStrRt object </Summary>
    <DispId(29)>
    ReadOnly Property SteelICompStrengthRating() As cBDRS_AA_L_07_SICompStrRt

    '<Summary>Return the interface to the SINCompServRt object </Summary>
    <DispId(30)>
    ReadOnly Property SteelINonCompServiceRating() As cBDRS_AA_L_07_SINCompServRt

    '<Summary>Return the interface to the SINCompStrRt object </Summary>
    <DispId(31)>
    ReadOnly Property SteelINonCompStrengthRating() As cBDRS_AA_L_07_SINCompStrRt

    '<Summary> Return the interface to the SUCompConstr object </Summary>
    <DispId(32)>
    ReadOnly Property SteelUCompConstruct() As cBDRS_AA_L_07_SUCompConstr

    '<Summary>Return the interface to the SUCompConstNS object </Summary>
    <DispId(33)>
    ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_AA_L_07_SUCompConstNS

    '<Summary>Return the interface to the SUCompServ object </Summary>
    <DispId(34)>
    ReadOnly Property SteelUCompService() As cBDRS_AA_L_07_SUCompServ

    '<Summary>Return the interface to the SUCompStr object </Summary>
    <DispId(35)>
    ReadOnly Property SteelUCompStrength() As cBDRS_AA_L_07_SUCompStr

    '<Summary>Return the interface to the SICompFatig object </Summary>
    <DispId(36)>
    ReadOnly Property SteelICompFatigue() As cBDRS_AA_L_07_SICompFatig

    '<Summary>Return the interface to the CSlabStress object </Summary>
    <DispId(37)>
    ReadOnly Property ConcSlabStress() As cBDRS_AA_L_07_CSlabStress

    '<Summary>Return the interface to the CSlabShear object </Summary>
    <DispId(38)>
    ReadOnly Property ConcSlabShear() As cBDRS_AA_L_07_CSlabShear

    '<Summary>Return the interface to the CSlabFlex object </Summary>
    <DispId(39)>
    ReadOnly Property ConcSlabFlexure() As cBDRS_AA_L_07_CSlabFlex

    '<Summary>Return the interface to the SUCompStrRt object </Summary>
    <DispId(40)>
    ReadOnly Property SteelUCompStrengthRating() As cBDRS_AA_L_07_SUCompStrRt

    '<Summary>Return the interface to the SUCompServRt object </Summary>
    <DispId(41)>
    ReadOnly Property SteelUCompServiceRating() As cBDRS_AA_L_07_SUCompServRt

    '<Summary>Return the interface to the CSlabServiceRt object </Summary>
    <DispId(42)>
    ReadOnly Property ConcSlabServiceRating() As cBDRS_AA_L_07_CSlabServiceRt

    '<Summary>Return the interface to the CBoxServiceRt object </Summary>
    <DispId(43)>
    ReadOnly Property ConcBoxServiceRating() As cBDRS_AA_L_07_CBoxServiceRt

    '<Summary>Return the interface to the CBox2ServiceRt object </Summary>
    <DispId(44)>
    ReadOnly Property ConcBox2ServiceRating() As cBDRS_AA_L_07_CBox2ServiceRt

    '<Summary>Return the interface to the PCCServiceRt object </Summary>
    <DispId(45)>
    ReadOnly Property PrecastCompServiceRating() As cBDRS_AA_L_07_PCCServiceRt

    '<Summary>Return the interface to the PCCompPrincipal object </Summary>
    <DispId(46)>
    ReadOnly Property PrecastCompPrincipal() As cBDRS_AA_L_07_PCCompPrincipal

    ''' <summary>
    ''' This returns the tendon prestress capacity object for box sections. No matching rating
    ''' property appears in this interface.
    ''' </summary>
    <DispId(47)>
    ReadOnly Property ConcBoxTendon() As cBDRS_AA_L_07_CBoxTendon

    '<Summary>Return the interface to the CTBeamStress object </Summary>
    <DispId(48)>
    ReadOnly Property ConcTBeamStress() As cBDRS_AA_L_07_CTBeamStress

    '<Summary> Return the interface to the CTBeamShear object </Summary>
    <DispId(49)>
    ReadOnly Property ConcTBeamShear() As cBDRS_AA_L_07_CTBeamShear

    '<Summary> Return the interface to the CTBeamFlex object </Summary>
    <DispId(50)>
    ReadOnly Property ConcTBeamFlexure() As cBDRS_AA_L_07_CTBeamFlex

    '<Summary>Return the interface to the CTBeamFlexRt object </Summary>
    <DispId(51)>
    ReadOnly Property ConcTBeamFlexureRating() As cBDRS_AA_L_07_CTBeamFlexRt

    '<Summary>Return the interface to the CTBeamMinBarRt object </Summary>
    <DispId(52)>
    ReadOnly Property ConcTBeamMinBarRating() As cBDRS_AA_L_07_CTBeamMinBarRt

    '<Summary>Return the interface to the CTBeamShearRt object </Summary>
    <DispId(53)>
    ReadOnly Property ConcTBeamShearRating() As cBDRS_AA_L_07_CTBeamShearRt

    '<Summary>Return the interface to the CTBeamServiceRt object </Summary>
    <DispId(54)>
    ReadOnly Property ConcTBeamServiceRating() As cBDRS_AA_L_07_CTBeamServiceRt

    <DispId(55)>
    ReadOnly Property SteelUCompFatigue() As cBDRS_AA_L_07_SUCompFatig

    <DispId(56)>
    ReadOnly Property SteelICompASMRating() As cBDRS_AA_L_07_SICompASMRt

    '<Summary>Return the interface to the SICompLFMStrRt object </Summary>
    <DispId(57)>
    ReadOnly Property SteelICompLFMStrengthRating() As cBDRS_AA_L_07_SICompLFMStrRt

    ''' <summary>
    ''' This is the highest DispId in use. The next member added here takes 59.
    ''' </summary>
    <DispId(58)>
    ReadOnly Property SteelICompLFMServiceRating() As cBDRS_AA_L_07_SICompLFMServiceRt
End Interface
