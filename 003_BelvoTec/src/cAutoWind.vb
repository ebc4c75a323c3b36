' Declares the COM contract for reading and writing automatic wind-load settings on an item
' identified by Name, with one pair of functions per loading method. Each Set function takes its
' settings by value, and the matching Get function returns the same settings through ByRef
' parameters in nearly the same positions, so a caller can read values, change some, and write
' them back. Every function returns an Integer. Exposure data and user loads are written one
' diaphragm at a time but read back as arrays. The Guid and DispId attributes fix the identity of
' the interface and of each member for COM clients.
Imports System.Runtime.InteropServices

''' <summary>
''' This Guid is the interface identifier COM clients bind to. If it changes, existing clients see a
''' different interface, so it must stay fixed while the member list keeps its meaning.
''' </summary>
<Guid("DDDF77E1-E348-49D1-88F9-D8B77BDF4380")> _
Public Interface cAutoWind

    ''' <summary>
    ''' DispIds are not assigned in declaration order; later additions use higher numbers such as 50
    ''' to 73. Each number must stay unique within the interface and unchanged, because late-bound
    ''' callers invoke members by number. All results come back through the ByRef parameters.
    ''' </summary>
    <DispId(1)> _
  Function GetAPI4F2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double) As Integer

    ''' <summary>
    ''' This variant has the same parameters as GetAPI4F2008 plus ShieldingFactor at the end. It has
    ''' its own DispId, so callers of the older signature keep working unchanged.
    ''' </summary>
    <DispId(2)> _
     Function GetAPI4F2008_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double, ByRef ShieldingFactor As Double) As Integer

    ''' <summary>
    ''' On this getter SolidGrossRatio and UserExposure are required ByRef parameters, while on
    ''' SetASCE702 they are optional. A caller must therefore supply variables for them here.
    ''' </summary>
    <DispId(3)> _
    Function GetASCE702(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Its parameter list matches GetASCE702 position for position; only the DispId differs.
    ''' </summary>
    <DispId(4)> _
   Function GetASCE705(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Same parameter shape as GetASCE702 and GetASCE705.
    ''' </summary>
    <DispId(5)> _
    Function GetASCE710(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Unlike the other ASCE getters that carry ASCECase, this one has no ImportanceFactor between
    ''' ExposureType and Kzt. Callers adapted from GetASCE710 must drop that argument, or every
    ''' later positional argument shifts by one. Its DispId, 68, is out of sequence with its
    ''' neighbours.
    ''' </summary>
    <DispId(68)> _
    Function GetASCE716(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' This shorter ASCE shape has no ASCECase, ASCEe1, ASCEe2, Kzt, Kd or SolidGrossRatio.
    ''' GustFactor follows ImportanceFactor directly.
    ''' </summary>
    <DispId(6)> _
   Function GetASCE788(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Compared with GetASCE788, Kzt is inserted between ImportanceFactor and GustFactor, so the
    ''' two signatures are not interchangeable by position.
    ''' </summary>
    <DispId(7)> _
   Function GetASCE795(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Ka, Kc, Kl and Kp come after the two pressure coefficients. Cat is an Integer, and
    ''' CycloneRegion is a Boolean in the slot before Md.
    ''' </summary>
    <DispId(8)> _
   Function GetASNZS117022002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef CycloneRegion As Boolean, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' The slot that holds CycloneRegion As Boolean in the 2002 form holds ASCECase As Integer
    ''' here. Arguments copied from the 2002 call therefore do not carry over for that position.
    ''' </summary>
    <DispId(50)> _
    Function GetASNZS117022011(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef ASCECase As Integer, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' In this getter UserGust comes before GustFactor. SetBOCA96 takes GustFactor first and
    ''' UserGust as an optional argument after it, so the getter's positions cannot be reused for
    ''' the setter.
    ''' </summary>
    <DispId(9)> _
   Function GetBOCA96(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserGust As Boolean, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Ve, Ca and Cr replace the wind speed, exposure type and importance arguments used by the
    ''' other methods.
    ''' </summary>
    <DispId(10)> _
   Function GetBS639995(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Ve As Double, ByRef Ca As Double, ByRef Cr As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' BuildingWidth and Us take the place of Cpw and Cpl. Rt, PhiZOpt and T1Opt are Integer
    ''' options, while UserT and DampRatio are Doubles.
    ''' </summary>
    <DispId(11)> _
   Function GetChinese2002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' UniformTaper and BHoverB0 are inserted after Us rather than appended. Every later argument
    ''' sits two positions further along than in GetChinese2002.
    ''' </summary>
    <DispId(12)> _
  Function GetChinese2002_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Same parameter shape as GetChinese2002_1; only the DispId differs.
    ''' </summary>
    <DispId(13)> _
 Function GetChinese2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Terrain is an Integer, and Orography, K1 and CsCd are Doubles. They follow WindSpeed.
    ''' </summary>
    <DispId(14)> _
 Function GetEurocode12005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Identical to GetEurocode12005 except that Rho is added just before UserExposure.
    ''' </summary>
    <DispId(15)> _
Function GetEurocode12005_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef Rho As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Returns the exposure entries through ByRef arrays, so the callee may supply or replace the
    ''' caller's arrays. Num comes back as a count alongside them. Each array is read together with
    ''' Diaph for the matching diaphragm name.
    ''' </summary>
    <DispId(16)> _
Function GetExposure(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef Height() As Double) As Integer

    ''' <summary>
    ''' Adds the MyDepth array between MyWidth and Height. This mirrors how SetExposure_1 adds
    ''' Depth.
    ''' </summary>
    <DispId(54)> _
    Function GetExposure_1(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef MyDepth() As Double, ByRef Height() As Double) As Integer

    ''' <summary>
    ''' Class is a reserved word in Visual Basic, so the parameter name is written in brackets to be
    ''' used as an identifier.
    ''' </summary>
    <DispId(17)> _
Function GetIS8751987(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef [Class] As Integer, ByRef K1 As Double, ByRef K3 As Double, ByRef UserExposure As Boolean) As Integer

	''' <summary>
	''' ImportanceFactor is declared Integer here, where most other methods use Double. Only whole
	''' values pass through this slot.
	''' </summary>
	<DispId(62)> _
	Function GetIS8752015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef TerrainCategory As Integer, ByRef ImportanceFactor As Integer, ByRef k1 As Double, ByRef k3 As Double, ByRef UserExposure As Boolean) As Integer


    ''' <summary>
    ''' This method carries the fewest method-specific settings: only WindSpeed follows the common
    ''' height arguments.
    ''' </summary>
    <DispId(18)> _
    Function GetMexican(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Q takes the place of a wind speed. It is followed by GustFactor and ImportanceFactor.
    ''' </summary>
    <DispId(19)> _
Function GetNBCC2005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Same parameter shape as GetNBCC2005.
    ''' </summary>
    <DispId(20)> _
Function GetNBCC2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer

	''' <summary>
	''' Extends the GetNBCC2010 list by appending TerrainType, CeWindward and CeLeeward before
	''' UserExposure.
	''' </summary>
	<DispId(58)> _
	Function GetNBCC2010_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer

	''' <summary>
	''' NBCCCase, e1 and e2 are inserted after Cpl, and TopographicFactor sits between GustFactor
	''' and ImportanceFactor. Positions differ from GetNBCC2010_1 from the sixth argument onward.
	''' </summary>
	<DispId(59)> _
	Function GetNBCC2015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef NBCCCase As Integer, ByRef e1 As Double, ByRef e2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef TopographicFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' This NBCC form has no ImportanceFactor; GustFactor is followed directly by UserExposure.
    ''' </summary>
    <DispId(21)> _
   Function GetNBCC95(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Vb, ExposureCategory, ct, cd and cp follow the common height arguments.
    ''' </summary>
    <DispId(56)> _
    Function GetNTC2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' This is not a superset of GetNTC2008. Vb is replaced by vr and cp is dropped, so the
    ''' argument counts differ.
    ''' </summary>
    <DispId(70)> _
   Function GetNTC2008_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef vr As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef UserExposure As Boolean) As Integer

	''' <summary>
	''' Same parameter shape as GetNTC2008.
	''' </summary>
	<DispId(64)> _
	Function GetNTC2018(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer

	''' <summary>
	''' Same parameter shape as GetNTC2008_1.
	''' </summary>
	<DispId(71)> _
	Function GetNTC2018_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef vr As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef UserExposure As Boolean) As Integer

	''' <summary>
	''' LoadingType comes before ExposureFrom, unlike every other getter here. There is a single Cp
	''' rather than Cpw and Cpl, and ModalCase is returned as a String.
	''' </summary>
	<DispId(66)> _
 Function GetSP20133302016(ByVal Name As String, ByRef LoadingType As Integer, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef StructureType As Integer, ByRef LogDecrement As Integer, ByRef BuildingWidth As Double, ByRef BuildingDepth As Double, ByRef Zeq As Double, ByRef WindDistrict As Integer, ByRef WindPressure As Double, ByRef TerrainType As Integer, ByRef LimitFreq As Double, ByRef ModalCase As String, ByRef FirstValMode As Integer, ByRef UserExposure As Boolean) As Integer


	''' <summary>
	''' UBC94 and UBC97 share this shape, ending with ExposureType and ImportanceFactor.
	''' </summary>
	<DispId(22)> _
   Function GetUBC94(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer

    <DispId(23)> _
Function GetUBC97(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer

    ''' <summary>
    ''' Returns user-defined loads as arrays paired with Diaph: forces FX and FY, moment MZ, and
    ''' positions X and Y. Num gives the count.
    ''' </summary>
    <DispId(24)> _
    Function GetUserLoad(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef FX() As Double, ByRef FY() As Double, ByRef MZ() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer

    ''' <summary>
    ''' The setters start here and take every value ByVal. Each one mirrors the parameter list of
    ''' its getter, apart from the differences noted below.
    ''' </summary>
    <DispId(25)> _
       Function SetAPI4F2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double) As Integer

    ''' <summary>
    ''' Like the getter pair, the _1 form appends ShieldingFactor and uses its own DispId.
    ''' </summary>
    <DispId(26)> _
   Function SetAPI4F2008_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double, ByVal ShieldingFactor As Double) As Integer

    ''' <summary>
    ''' SolidGrossRatio and UserExposure are optional. A caller that omits them gets 0.2 and False,
    ''' and because both are optional they must stay last.
    ''' </summary>
    <DispId(27)> _
   Function SetASCE702(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(28)> _
   Function SetASCE705(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(29)> _
   Function SetASCE710(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer

	''' <summary>
	''' Like GetASCE716, this has no ImportanceFactor, and it takes the out-of-sequence DispId 69.
	''' </summary>
	<DispId(69)> _
	Function SetASCE716(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer


    ''' <summary>
    ''' From here on, most setters end with an optional UserExposure that defaults to False.
    ''' </summary>
    <DispId(30)> _
Function SetASCE788(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(31)> _
   Function SetASCE795(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(32)> _
   Function SetASNZS117022002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal CycloneRegion As Boolean, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(51)> _
    Function SetASNZS117022011(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal ASCECase As Integer, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' GustFactor is required, and UserGust and UserExposure are both optional, each defaulting to
    ''' False. Note the ordering difference from GetBOCA96.
    ''' </summary>
    <DispId(33)> _
   Function SetBOCA96(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserGust As Boolean = False, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' Takes Ve, Ca and Cr, matching GetBS639995.
    ''' </summary>
    <DispId(34)> _
   Function SetBS639995(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Ve As Double, ByVal Ca As Double, ByVal Cr As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' The optional UserExposure follows DampRatio.
    ''' </summary>
    <DispId(35)> _
   Function SetChinese2002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' UniformTaper and BHoverB0 sit after Us, as in the getter.
    ''' </summary>
    <DispId(36)> _
Function SetChinese2002_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(37)> _
Function SetChinese2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' Matches GetEurocode12005, with UserExposure optional.
    ''' </summary>
    <DispId(38)> _
Function SetEurocode12005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' Rho is required and precedes the optional UserExposure.
    ''' </summary>
    <DispId(39)> _
Function SetEurocode12005_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, ByVal Rho As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' Takes one diaphragm's values as scalars, while GetExposure returns them as arrays. Width and
    ''' Height here correspond to MyWidth and Height there. Position matters for callers, not the
    ''' differing names.
    ''' </summary>
    <DispId(40)> _
Function SetExposure(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Height As Double) As Integer

    ''' <summary>
    ''' Adds Depth between Width and Height, matching the extra MyDepth array in GetExposure_1.
    ''' </summary>
    <DispId(55)> _
Function SetExposure_1(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Depth As Double, ByVal Height As Double) As Integer

    ''' <summary>
    ''' The bracketed [Class] is required for the same reserved-word reason as in the getter.
    ''' </summary>
    <DispId(41)> _
Function SetIS8751987(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal [Class] As Integer, ByVal K1 As Double, ByVal K3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer

	''' <summary>
	''' ImportanceFactor is Integer here as well, consistent with GetIS8752015.
	''' </summary>
	<DispId(63)> _
	Function SetIS8752015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal TerrainCategory As Integer, ByVal ImportanceFactor As Integer, ByVal k1 As Double, ByVal k3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' Only WindSpeed and the optional UserExposure follow the common height arguments.
    ''' </summary>
    <DispId(42)> _
 Function SetMexican(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(43)> _
Function SetNBCC2005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(44)> _
Function SetNBCC2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer

	''' <summary>
	''' TerrainType, CeWindward and CeLeeward are required and precede the optional UserExposure.
	''' </summary>
	<DispId(60)> _
	Function SetNBCC2010_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer

	''' <summary>
	''' Matches the argument order of GetNBCC2015, including NBCCCase, e1, e2 and TopographicFactor.
	''' </summary>
	<DispId(61)> _
	Function SetNBCC2015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal NBCCCase As Integer, ByVal e1 As Double, ByVal e2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal TopographicFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(45)> _
Function SetNBCC95(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer


	''' <summary>
	''' Takes only Name, and there is no matching getter.
	''' </summary>
	<DispId(46)> _
Function SetNone(ByVal Name As String) As Integer

    <DispId(57)> _
Function SetNTC2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' Takes vr and no cp, mirroring GetNTC2008_1.
    ''' </summary>
    <DispId(72)> _
Function SetNTC2008_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal vr As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(65)> _
   Function SetNTC2018(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(73)> _
  Function SetNTC2018_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal vr As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, Optional ByVal UserExposure As Boolean = False) As Integer

	''' <summary>
	''' LoadingType is the second argument, and ModalCase is passed as a String, as in
	''' GetSP20133302016.
	''' </summary>
	<DispId(67)> _
 Function SetSP20133302016(ByVal Name As String, ByVal LoadingType As Integer, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal StructureType As Integer, ByVal LogDecrement As Integer, ByVal BuildingWidth As Double, ByVal BuildingDepth As Double, ByVal Zeq As Double, ByVal WindDistrict As Integer, ByVal WindPressure As Double, ByVal TerrainType As Integer, ByVal LimitFreq As Double, ByVal ModalCase As String, ByVal FirstValMode As Integer, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(47)> _
Function SetUBC94(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    <DispId(48)> _
Function SetUBC97(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer

    ''' <summary>
    ''' Takes one diaphragm's FX, FY, MZ, X and Y as scalars. GetUserLoad returns these same values
    ''' as arrays.
    ''' </summary>
    <DispId(49)> _
    Function SetUserLoad(ByVal Name As String, ByVal Diaph As String, ByVal FX As Double, ByVal FY As Double, ByVal MZ As Double, ByVal X As Double, ByVal Y As Double) As Integer

End Interface
